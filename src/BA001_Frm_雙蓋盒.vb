''' <summary>
''' Builds the die-cut drawing for a box with a closing lid at each end of its body. 計算A turns the
''' millimetre text boxes into centimetre sizes, derives the glue tab, ear, grip and per-piece
''' sizes, and works out the sheet size and sheet count. 開始繪製 runs 計算A, sizes the page, calls
''' TwoLidBOX雙蓋盒 to draw one master outline plus its crease lines as the named group
''' "Dstr_BoxGroup", then tiles it with 拼版 or, when the sheet was turned, 拼版轉向. The drawing routines
''' share the point arrays Ax/Ay, and the slots KLineX/KLINEY copied out of Kline_X/Kline_Y after
''' each helper call, so each outline routine must run before its K_Line routine reads them. When
''' side swap is checked, 雙插盒換邊 draws a second variant, "Dstr_BoxGroup2", which the tiling uses on
''' even rows and deletes afterwards.
''' </summary>
Public Class BA001_Frm_雙蓋盒

    ''' <summary>
    ''' Set by 計算A when the laid-out height exceeds the width; width and height are then swapped,
    ''' and 開始繪製 tiles with 拼版轉向 instead of 拼版.
    ''' </summary>
    Dim TurnTo_Flage As Boolean

    Dim Pg, Layer, collPages, col, lr1 As Object
    ''' <summary>
    ''' Final page width in cm, including margins. 開始繪製 passes it to MasterPage.SetSize.
    ''' </summary>
    Dim Wid_Size As Single
    ''' <summary>
    ''' Final page height in cm, including the margin and the grip strip.
    ''' </summary>
    Dim Heig_size As Single

    ''' <summary>
    ''' Set from 取得糊邊尺寸(SH) in 計算A. The point tables use it as the glue tab width and as the tuck
    ''' offset above and below the lids.
    ''' </summary>
    Dim InsertSize As Single                      '插底
    ''' <summary>
    ''' Derived from SH in 計算A in depth bands, then capped by half of SW and, for the male/female
    ''' option, by (SH + InsertSize) / 2.
    ''' </summary>
    Dim EarSize As Single                            '耳翼
    ''' <summary>
    ''' TonWD is read from TxtTonHd and TonHe from TxtTonWd. Both are zero when the tongue option is
    ''' off, so the tongue-dependent sums below drop out.
    ''' </summary>
    Dim TonWD As Single                          '上蓋扣
    Dim TonHe As Single

    '外框各點座標
    Dim Ax(50), Ay(50) As Single
    ''' <summary>
    ''' Two-point scratch arrays, filled just before each LineGO1 call that draws a single segment.
    ''' </summary>
    Dim BX(5), BY(5) As Single
    ''' <summary>
    ''' Crease line end points, rebuilt from Ax/Ay on every call of K_Line or K_Line1.
    ''' </summary>
    Dim CX(30), CY(30) As Single
    ''' <summary>
    ''' 雙插盒換邊 declares its own local DX/DY, which hides this field inside that method.
    ''' </summary>
    Dim DX(50), DY(50) As Single
    ''' <summary>
    ''' Half of A_Size. It insets the ear crease lines and the glue edge ends so they stop short of
    ''' the outline.
    ''' </summary>
    Dim Yb As Single


    Dim Startindex As Boolean
    ''' <summary>
    ''' Fixed slots for points returned by the ear, lid and tongue helpers: 0–7 for the four ears,
    ''' 11–18 for the two lids, 20–27 for the two tongues. The K_Line routines draw the crease lines
    ''' from these slots.
    ''' </summary>
    Dim KLineX(30), KLINEY(30) As Single
    ''' <summary>
    ''' Spacing between copies across and down, in cm (text value / 10).
    ''' </summary>
    Dim Gap_W, Gap_H As Single
    ''' <summary>
    ''' Copies across and down the sheet. 計算A returns their product.
    ''' </summary>
    Dim Model_W, Model_H As Integer
    ''' <summary>
    ''' Margin around the layout in cm. It is added on both sides horizontally but only once
    ''' vertically.
    ''' </summary>
    Dim Paper_Gap As Single
    Dim Grip_Size As Single
    ''' <summary>
    ''' Origin offsets, both negative. TwoLidBOX雙蓋盒 and 雙插盒換邊 negate them so the first point lands
    ''' inside the margin. Note that Ax(1) uses MoveY and Ay(1) uses MoveX.
    ''' </summary>
    Dim MoveX, MoveY As Single
    ''' <summary>
    ''' Number of boxes ordered, used only for the sheet count.
    ''' </summary>
    Dim AppraiseNumber As Long
    Dim CoveMoveSize As Single                    '上蓋移動
    Dim TonMoveSize As Single                      '上蓋扣移動
    ''' <summary>
    ''' Vertical overlap between rows. It is subtracted once per row gap from both the page height
    ''' and the row pitch in the tiling.
    ''' </summary>
    Dim UseCommon_distance As Single        '公用尺寸
    ''' <summary>
    ''' Horizontal shift applied to even rows. It is also added once to the page width so the
    ''' shifted rows still fit.
    ''' </summary>
    Dim UseCommon_distanceX As Single
    ''' <summary>
    ''' Size of one flat piece: two depths, two widths and the glue tab across; two lid depths with
    ''' tucks plus the body length down.
    ''' </summary>
    Dim singModel_Hd, singModel_Wd As Single
    Dim PrintWdSize, PrintHdSize As Single

    Dim modl As Integer
    Dim ModpW(230), ModpH(230) As Single
    Dim Modw(230), ModH(230) As Integer
    Dim Totalmod As Integer = 0
    ''' <summary>
    ''' Receive the 500-sheet count and remainder from 計算A when 開始繪製 calls it. The ByRef parameters
    ''' of the same names in 計算A hide these fields inside that function.
    ''' </summary>
    Dim Lin1, Paper1 As Single
    Dim Lin2(230), Paper2(230) As Single

    ''' <summary>
    ''' The UI culture must be set before InitializeComponent so the form's localized resources load
    ''' in the chosen language.
    ''' </summary>
    Sub New()
        If LanguageID <> "" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(LanguageID)
        End If
        InitializeComponent()

    End Sub

    Private Sub BA001_Frm_雙蓋盒_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fixed placement for the ear style group and height for GroupBox6, applied on every load.
        GroupBoxEarStyle.Left = 15
        GroupBoxEarStyle.Top = 133
        GroupBox6.Height = 119

        ' RadioButton5 selects the "lids on different sides" pictures and RadioButton6 the "same
        ' side" ones (see ShowPicture). This title makes same-side the default and exposes the
        ' side swap option, already checked.
        Select Case SoftTitle
            Case My.Resources.雙蓋盒1

                RadioButton6.Checked = True : CheckBoxChangeSide.Visible = True : CheckBoxChangeSide.Checked = True
            Case Else
                RadioButton5.Checked = True : CheckBoxChangeSide.Visible = False : CheckBoxChangeSide.Checked = False
        End Select
        ' Values 1 to 4 fall through with no action. Only 0 shows the expiry message, and End then
        ' terminates the whole application.
        Select Case SoftFunction
            Case Is = 4
            Case Is = 3
            Case Is = 2
            Case Is = 1
            Case Is = 0
                MsgBox("體驗版到期")
                End
        End Select

        ' 計算A exits at once while InitFlage is False, so the flag must be set before 分析 runs.
        InitFlage = True
        ShowPicture() '開表單時的圖在選項依標題設好之前就換了,這裡再換一次

        分析()
    End Sub
    ''' <summary>
    ''' Picks the preview from three choices: glue side (left or right), lid arrangement
    ''' (RadioButton5 means different sides, otherwise same side) and whether a tongue is added. If
    ''' neither glue option is checked, the current image stays.
    ''' </summary>
    Public Overrides Sub ShowPicture()
        If PastLeft_Check.Checked Then
            If RadioButton5.Checked Then
                If TongBuckChkBox.Checked Then
                    PictureBox1.Image = My.Resources.雙蓋盒蓋子不同邊左糊加舌扣平面圖
                Else
                    PictureBox1.Image = My.Resources.雙蓋盒蓋子不同邊左糊不加舌扣平面圖
                End If
            Else
                If TongBuckChkBox.Checked Then
                    PictureBox1.Image = My.Resources.雙蓋盒蓋子同邊左糊加舌扣平面圖
                Else
                    PictureBox1.Image = My.Resources.雙蓋盒蓋子同邊左糊不加舌扣平面圖
                End If
            End If
        ElseIf PastRight_Check.Checked Then
            If RadioButton5.Checked Then
                If TongBuckChkBox.Checked Then
                    PictureBox1.Image = My.Resources.雙蓋盒蓋子不同邊右糊舌扣平面圖
                Else
                    PictureBox1.Image = My.Resources.雙蓋盒蓋子不同邊右糊無舌扣平面圖
                End If
            Else
                If TongBuckChkBox.Checked Then
                    PictureBox1.Image = My.Resources.雙蓋盒蓋子同邊右糊舌扣平面圖
                Else
                    PictureBox1.Image = My.Resources.雙蓋盒蓋子同邊右糊無舌扣平面圖
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the form, fills every geometry field the drawing routines use, and returns copies per
    ''' sheet (Model_W * Model_H). It returns 0 without touching anything when InitFlage is False.
    ''' The ByRef outputs pmw, pmh, LIN1 and PAPER1 are written only when isPicture is False.
    ''' </summary>
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer
        If InitFlage = False Then Exit Function
        ' The size boxes hold millimetres. Dividing by 10 gives centimetres, which the description
        ' text in 開始繪製 turns back into mm by multiplying by 10. Val returns 0 for non-numeric
        ' text.
        SL = Val(txt_SizeHieght.Text) / 10#
        SW = Val(txt_SizeRL.Text) / 10#
        SH = Val(txt_SizeDep.Text) / 10#

        Gap_W = Val(txtGap_W.Text) / 10#
        Gap_H = Val(txtGap_H.Text) / 10#
        Model_W = Model_W1
        Model_H = Model_H1
        Paper_Gap = Val(txtPaper_Gap.Text) / 10.0#

        AppraiseNumber = Val(txtAppraiseNumber.Text)
        If TongBuckChkBox.Checked = True Then
            TonWD = Val(TxtTonHd.Text) / 10.0#
            TonHe = Val(TxtTonWd.Text) / 10.0#
        Else
            TonWD = 0 : TonHe = 0
        End If

        ' A_Size and B_Size are the edge allowances subtracted in the point tables, for example
        ' Ax(6) = Ax(1) + (SH - A_Size). If no option is checked, they keep their previous values.
        If RadioButton1.Checked = True Then
            A_Size = 0
            B_Size = 0.1
        ElseIf RadioButton2.Checked = True Then
            A_Size = 0.15
            B_Size = 0.15
        ElseIf RadioButton3.Checked = True Then
            A_Size = 0.2
            B_Size = 0.2
        ElseIf RadioButton4.Checked = True Then
            A_Size = Val(TxtUserDefPaperDep.Text) / 10.0#
            B_Size = Val(TxtUserDefPaperDep.Text) / 10.0#
        End If
        ' Half the allowance. It insets crease ends and glue edge ends.
        Yb = A_Size / 2

        '糊邊長度 
        InsertSize = 取得糊邊尺寸(SH)

        ' Unlike the other inputs, the grip is typed in the current print unit and converted to
        ' cm. If the unit matches none of the cases, Grip_Size keeps its old value.
        Select Case (bLabPrintUnit)
            Case My.Resources.公分
                Grip_Size = Val(txtGrip_Size.Text)
            Case My.Resources.吋
                Grip_Size = 英吋轉公分(Val(txtGrip_Size.Text), 3)
            Case My.Resources.寸
                Grip_Size = 台寸轉公分(Val(txtGrip_Size.Text), 3)
        End Select
        '舌扣連下排
        If ChkTonToGrp.Checked = True Then
            ' Tongue joined to the grip strip. Example: grip 1.5 and tab 1.0 give 1.5 - (1.0 -
            ' 0.5) = 1.0. Grip 0.8 and tab 1.0 take the other branch, giving 1.0 - 0.8 + 0.3 =
            ' 0.5. The page height later loses a further 0.5.
            If Grip_Size - InsertSize > 0 Then
                Grip_Size = Grip_Size - (InsertSize - 0.5)
            Else
                Grip_Size = InsertSize - Grip_Size + 0.3
            End If
        End If
        '耳翼
        If SH >= 10 Then
            ' Ear length by depth band. SH 12 gives 4.2, SH 8 gives 4.0, SH 6 gives 4.2, SH 3
            ' gives 2.1 and SH 2 gives 1.6. SH exactly 5 falls in the 0.7 band. The cap below then
            ' holds it under half the width: SW 6 with SH 12 gives 4.2 ≥ 3, so the ear becomes
            ' 2.8.
            EarSize = SH * 0.35
        ElseIf SH >= 7 And SH < 10 Then
            EarSize = SH * 0.5
        ElseIf SH > 5 And SH < 7 Then
            EarSize = SH * 0.7
        ElseIf SH <= 5 And SH > 2 Then
            EarSize = SH * 0.7
        ElseIf SH <= 2 Then
            EarSize = SH * 0.8
        End If
        If EarSize >= SW / 2.0# Then
            EarSize = SW / 2.0# - 0.2
        End If
        If ChkMale_Female.Checked = True Then
            If EarSize > (SH + InsertSize) / 2.0# Then
                EarSize = (SH + InsertSize) / 2.0#
            End If
        End If

        If RadioButton6.Checked Then
            '蓋子移動量
            If CheckBoxChangeSide.Checked Then
                CoveMoveSize = 0
            ElseIf PastLeft_Check.Checked Then
                CoveMoveSize = SH + InsertSize
            Else
                CoveMoveSize = SH - InsertSize
            End If
        Else
            CoveMoveSize = 0
        End If
        '上蓋零件
        If TongBuckChkBox.Checked Then
            TonMoveSize = Val(TxtTonWd.Text) / 10.0#
        Else
            TonMoveSize = 0
        End If

        '單一模寬度
        singModel_Wd = (SH + SW) * 2.0# + InsertSize
        '單一模高度
        singModel_Hd = (SH + InsertSize) * 2.0# + SL

        '上蓋開口
        Dim ts As Single
        ' ts reduces the row overlap by the tongue depth less half the allowance. Example: TonHe
        ' 1.0 and A_Size 0.2 give 0.9, so with SH 5 and tab 1.5 the overlap is 6.5 - 0.9 = 5.6
        ' instead of 6.5.
        If TonHe > 0 Then
            ts = TonHe - A_Size / 2.0#
        Else
            ts = 0
        End If
        '公用尺寸 上蓋 - 下蓋可以共用的面間留白+上下蓋耳翼長度
        UseCommon_distance = SH + InsertSize - ts
        '公用尺寸 蓋子與蓋子的公用邊
        If CheckBoxChangeSide.Checked Then
            ' Side swap, or lids on different sides, needs no extra width. Same-side lids shift
            ' even rows by SH + InsertSize with left glue, or by SH with right glue.
            UseCommon_distanceX = 0
        ElseIf PastLeft_Check.Checked Then
            If RadioButton5.Checked Then
                UseCommon_distanceX = 0
            Else
                UseCommon_distanceX = SH + InsertSize
            End If
        Else
            If RadioButton5.Checked Then
                UseCommon_distanceX = 0
            Else
                UseCommon_distanceX = SH
            End If
        End If


        ' Example: SH 5, SW 8, tab 1.5 and SL 10 give a piece of 27.5 × 23. With 3 × 2 copies,
        ' gaps of 0.5 and no tongue, the width is 27.5*3 + 0.5*2 + 0 = 83.5 and the height is 23*2
        ' + 0.5 - 6.5 = 40.
        Wid_Size = singModel_Wd * Model_W + Gap_W * (Model_W - 1) + UseCommon_distanceX
        Heig_size = singModel_Hd * Model_H + Gap_H * (Model_H - 1) - UseCommon_distance * (Model_H - 1)

        ' A layout taller than wide is turned so the long side runs across. The flag tells 開始繪製 to
        ' use the rotated tiling.
        If Heig_size > Wid_Size Then
            Dim NewHeig As Single = Heig_size
            Heig_size = Wid_Size : Wid_Size = NewHeig
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If

        ' Computed before the margins are added. The drawing routines negate these to place the
        ' first point at Paper_Gap plus the glue tab when glue is on the left.
        MoveX = -(SH + InsertSize) - Paper_Gap
        If PastLeft_Check.Checked Then
            MoveY = -InsertSize - Paper_Gap
        Else
            MoveY = -Paper_Gap
        End If

        ' The margin goes on both sides horizontally but only on one edge vertically. The other
        ' vertical edge gets the grip strip instead.
        Wid_Size = Wid_Size + Paper_Gap * 2
        Heig_size = Heig_size + Paper_Gap

        '夾持寬度
        Heig_size = Heig_size + Grip_Size
        ' Matches the 0.5 taken off the glue tab in the tongue-to-grip adjustment above.
        If ChkTonToGrp.Checked Then
            Heig_size = Heig_size - 0.5
        End If

        '作為顯示印出尺寸
        If isPicture = False Then
            ' pmw/pmh are first given the cm values and then converted to the print unit. An
            ' unrecognised unit falls to the 台寸 conversion.
            pmw = Wid_Size : pmh = Heig_size
            Select Case (bLabPrintUnit)
                Case My.Resources.公分
                    pmw = Wid_Size : pmh = Heig_size
                Case My.Resources.吋
                    pmw = 公分轉英吋(Wid_Size, 3) : pmh = 公分轉英吋(Heig_size, 3)
                Case My.Resources.寸
                    pmw = 公分轉台寸(Wid_Size, 3) : pmh = 公分轉台寸(Heig_size, 3)
                Case Else
                    pmw = 公分轉台寸(Wid_Size, 3) : pmh = 公分轉台寸(Heig_size, 3)
            End Select


            Dim 張數 As Double
            ' Model_W * Model_H copies fit on one sheet. Any fraction of the quotient is rounded up
            ' to a whole sheet. Example: 1000 boxes at 3 per sheet gives 333.33, which becomes 334
            ' sheets.
            張數 = AppraiseNumber / (Model_W * Model_H)
            If 張數 <> Int(張數) Then
                張數 = Int(張數) + 1
            End If
            ' The sheet count is split into units of 500 plus a remainder. Example: 1234 sheets
            ' gives LabPaper 234 and labLin (1234 - 234) / 500 = 2.
            LabPaper.Text = Int(張數 Mod 500)
            If 張數 >= 500 Then
                labLin.Text = (張數 - Val(LabPaper.Text)) / 500.0#
            Else
                labLin.Text = 0
            End If
            ' The outputs are read back from the labels, so they carry the same values the user
            ' sees.
            LIN1 = Val(labLin.Text)
            PAPER1 = Val(LabPaper.Text)

        End If
        計算A = (Model_W * Model_H)
    End Function


    ''' <summary>
    ''' Draws and tiles the full layout. Each step depends on the previous one: 計算A fills the sizes,
    ''' the page is sized, the master group is drawn, then it is duplicated. Any exception restores
    ''' the cursor and shows only its message.
    ''' </summary>
    Public Overrides Sub 開始繪製()

        Dim pW As Single = 0
        Dim pH As Single = 0

        Try
            '顯示等待滑鼠
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' If the drawing application cannot be opened, the wait cursor is reset before
            ' leaving, since the Catch block is not reached on this path.
            If Not OpenCorelDraw() Then Cursor = System.Windows.Forms.Cursors.Default : Exit Sub

            ' isPicture True in the call below makes 計算A refresh only the geometry fields, leaving
            ' labels and sheet counts as they are.
            Me.WindowState = FormWindowState.Minimized

            計算A(Val(labModel_W.Text), Val(labModel_H.Text), pW, pH, Lin1, Paper1, True)

            SetNewPage()

            ' Set width and height
            DOC1.MasterPage.SetSize(Wid_Size, Heig_size)

            '設定尺寸台紙目錄為使用中
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()

            '再增加一個完成尺寸
            寫說明文字(0.3, -1, (SL * 10) & " X " & (SW * 10) & " X " & (SH * 10) & "mm  紙大: " & RoundA(Val(LabPaperWd.Text), 2, 0) & " X " & RoundA(Val(LabPaperHd.Text), 2, 0) & comPaperUnit.Text)

            ' Draws the single master "Dstr_BoxGroup" at the origin. Both tiling routines find it
            ' by that name and duplicate it.
            TwoLidBOX雙蓋盒()

            ' Wid_Size and Heig_size were already swapped by 計算A, so the rotated tiling fills the
            ' page as sized above.
            If TurnTo_Flage Then
                拼版轉向()
            Else
                拼版()
            End If

            Cursor = System.Windows.Forms.Cursors.Default
            全螢幕預覽()
        Catch ex As Exception
            ' Same cursor reset as on success, so a failure does not leave the wait cursor
            ' showing.
            Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Lays out the outline as points around the piece. Going right along the top edge are depth
    ''' SH, width SW, depth SH, width SW and the glue tab (Ax 1, 7, 14, 20, 21, 22). The edge then
    ''' drops by SL and returns leftwards (Ax 24, 31, 37, 38, 44). Lids, ears and tongues are added
    ''' through helpers at those points.
    ''' </summary>
    Public Sub TwoLidBOX雙蓋盒()

        ' Example with MoveY = -0.3 and MoveX = -(5 + 1.5) - 0.3: Ax(1) = 0.3 and Ay(1) = 6.8 +
        ' SL, so the lid and tuck above fit inside the margin.
        Ax(1) = -MoveY : Ay(1) = -MoveX + SL
        Ax(2) = Ax(1) + B_Size : Ay(2) = Ay(1)
        Ax(6) = Ax(1) + (SH - A_Size) : Ay(6) = Ay(1)
        Ax(7) = Ax(1) + SH : Ay(7) = Ay(1)
        Ax(8) = Ax(7) : Ay(8) = Ay(7) + SH
        Ax(10) = Ax(8) + InsertSize / 2 : Ay(10) = Ay(8) + InsertSize
        Ax(11) = Ax(8) + (SW - InsertSize / 2) : Ay(11) = Ay(8) + InsertSize
        Ax(13) = Ax(8) + SW : Ay(13) = Ay(8)
        Ax(14) = Ax(7) + SW : Ay(14) = Ay(7)
        Ax(15) = Ax(14) + A_Size : Ay(15) = Ay(14)
        Ax(19) = Ax(14) + (SH - B_Size) : Ay(19) = Ay(14)
        Ax(20) = Ax(14) + SH : Ay(20) = Ay(14)
        Ax(21) = Ax(20) + SW : Ay(21) = Ay(20)
        Ax(22) = Ax(21) + InsertSize : Ay(22) = Ay(21) - 0.5
        Ax(23) = Ax(22) : Ay(23) = Ay(21) - (SL - 0.5)
        Ax(24) = Ax(21) : Ay(24) = Ay(21) - SL
        Ax(25) = Ax(24) : Ay(25) = Ay(24) - SH
        Ax(27) = Ax(25) - InsertSize / 2 : Ay(27) = Ay(25) - InsertSize
        Ax(28) = Ax(27) - (SW - InsertSize / 2) : Ay(28) = Ay(27)
        Ax(30) = Ax(25) - SW : Ay(30) = Ay(25)
        Ax(31) = Ax(24) - SW : Ay(31) = Ay(24)
        Ax(32) = Ax(24) - SW - A_Size : Ay(32) = Ay(24)
        Ax(36) = Ax(31) - (SH - B_Size) : Ay(36) = Ay(31)
        Ax(37) = Ax(31) - SH : Ay(37) = Ay(36)
        Ax(38) = Ax(37) - SW : Ay(38) = Ay(37)
        Ax(39) = Ax(38) - B_Size : Ay(39) = Ay(38)
        Ax(43) = Ax(38) - (SH - A_Size) : Ay(43) = Ay(38)
        Ax(44) = Ax(38) - SH : Ay(44) = Ay(38) + Yb
        Ax(45) = Ax(1) : Ay(45) = Ay(1) - Yb

        ' sX starts as a zero-length segment, and at the end its curve is replaced by crv. The cut
        ' outline therefore is whatever crv holds after the calls below.
        crv = Draw.ActiveDocument.CreateCurve
        sX = Draw.ActiveLayer.CreateLineSegment(Ax(1), Ay(2), Ax(1), Ay(2))

        ' The helper is chosen by ear style. The last two arguments differ at each corner: 0,1
        ' top-left, 1,0 top-right, and 3,0 or 2,0 and 2,1 or 3,1 at the bottom, depending on lid
        ' arrangement.
        If EarRadioButton1.Checked Then
            BoxEarNew1(Ax(1), Ay(2), EarSize, SH, A_Size, B_Size, 0, 1)
        Else
            BoxEarNew2(Ax(1), Ay(2), EarSize, SH, A_Size, B_Size, 0, 1)
        End If
        ' Kline_X/Kline_Y are refilled by every helper call, so their points must be copied into
        ' fixed KLineX slots before the next call.
        KLineX(0) = Kline_X(1) : KLINEY(0) = Kline_Y(1) : KLineX(1) = Kline_X(2) : KLINEY(1) = Kline_Y(2)
        ' Top lid hinged on the first width panel, from Ax(7) to Ax(14).
        UP_lid1(Ax(7), Ay(7), SW, SH, InsertSize, TonWD, 0, Kline_X, Kline_Y)

        ' A tongue lid yields four crease points (slots 11–14). A plain lid yields two (slots
        ' 11–12), which leaves 13–14 for the bottom lid below.
        If TongBuckChkBox.Checked Then
            KLineX(11) = Kline_X(1) : KLINEY(11) = Kline_Y(1) : KLineX(12) = Kline_X(2) : KLINEY(12) = Kline_Y(2)
            KLineX(13) = Kline_X(3) : KLINEY(13) = Kline_Y(3) : KLineX(14) = Kline_X(4) : KLINEY(14) = Kline_Y(4)

            '舌扣的 K Line
        Else
            KLineX(11) = Kline_X(1) : KLINEY(11) = Kline_Y(1) : KLineX(12) = Kline_X(2) : KLINEY(12) = Kline_Y(2)
        End If

        If EarRadioButton1.Checked Then
            BoxEarNew1(Ax(14), Ay(14), EarSize, SH, A_Size, B_Size, 1, 0)
        Else
            BoxEarNew2(Ax(14), Ay(14), EarSize, SH, A_Size, B_Size, 1, 0)
        End If
        KLineX(2) = Kline_X(1) : KLINEY(2) = Kline_Y(1) : KLineX(3) = Kline_X(2) : KLINEY(3) = Kline_Y(2)

        ' The second width panel's top edge carries a tongue, or else a straight cut from Ax(20)
        ' to Ax(21).
        If TongBuckChkBox.Checked Then
            TongueLine1(Ax(20), Ay(20), SW, TonHe, TonWD, 1, "up")

            KLineX(20) = Kline_X(1) : KLINEY(20) = Kline_Y(1) : KLineX(21) = Kline_X(2) : KLINEY(21) = Kline_Y(2)
            KLineX(22) = Kline_X(3) : KLINEY(22) = Kline_Y(3) : KLineX(23) = Kline_X(4) : KLINEY(23) = Kline_Y(4)
        Else
            LineGO1(Ax, Ay, 20, 21, 0)
        End If
        '===========
        If PastLeft_Check.Checked Then
            ' With glue on the left, the right end is a plain cut from Ax(21) down to Ax(24).
            ' Otherwise the glue tab is drawn there, SL long.
            BX(1) = Ax(21) : BY(1) = Ay(21) : BX(2) = Ax(24) : BY(2) = Ay(24)
            LineGO1(BX, BY, 1, 2, 0)
        Else
            PastSideNew(Ax(21), Ay(21), SL, InsertSize, "R")
        End If

        ' Same-side lids: the bottom lid goes under the first width panel (Ax(37) equals Ax(14)
        ' and Ax(38) equals Ax(7)), and the tongue edge goes under the second width panel. The
        ' Else branch puts the lid under the second width panel instead.
        If RadioButton6.Checked Then
            BX(1) = Ax(24) : BY(1) = Ay(24) : BX(2) = Ax(31) : BY(2) = Ay(31)
            If TongBuckChkBox.Checked Then
                TongueLine1(BX(2), BY(2), SW, TonHe, TonWD, 1, "down")

                KLineX(24) = Kline_X(1) : KLINEY(24) = Kline_Y(1) : KLineX(25) = Kline_X(2) : KLINEY(25) = Kline_Y(2)
                KLineX(26) = Kline_X(3) : KLINEY(26) = Kline_Y(3) : KLineX(27) = Kline_X(4) : KLINEY(27) = Kline_Y(4)
            Else
                LineGO1(BX, BY, 1, 2, 0)
            End If

            If EarRadioButton1.Checked Then
                BoxEarNew1(Ax(31), Ay(31), EarSize, SH, A_Size, B_Size, 3, 0)
            Else
                BoxEarNew2(Ax(31), Ay(31), EarSize, SH, A_Size, B_Size, 3, 0)
            End If
            KLineX(4) = Kline_X(1) : KLINEY(4) = Kline_Y(1) : KLineX(5) = Kline_X(2) : KLINEY(5) = Kline_Y(2)
            ' Without a tongue, the bottom lid's two points go to slots 13–14. With a tongue, they
            ' go to 15–18.
            UP_lid1(Ax(37), Ay(37), SW, SH, InsertSize, TonWD, 1, Kline_X, Kline_Y)

            If TongBuckChkBox.Checked Then
                KLineX(15) = Kline_X(1) : KLINEY(15) = Kline_Y(1) : KLineX(16) = Kline_X(2) : KLINEY(16) = Kline_Y(2)
                KLineX(17) = Kline_X(3) : KLINEY(17) = Kline_Y(3) : KLineX(18) = Kline_X(4) : KLINEY(18) = Kline_Y(4)
            Else
                KLineX(13) = Kline_X(1) : KLINEY(13) = Kline_Y(1) : KLineX(14) = Kline_X(2) : KLINEY(14) = Kline_Y(2)
            End If

            If EarRadioButton1.Checked Then
                BoxEarNew1(Ax(38), Ay(38), EarSize, SH, A_Size, B_Size, 2, 1)
            Else
                BoxEarNew2(Ax(38), Ay(38), EarSize, SH, A_Size, B_Size, 2, 1)
            End If
            KLineX(6) = Kline_X(1) : KLINEY(6) = Kline_Y(1) : KLineX(7) = Kline_X(2) : KLINEY(7) = Kline_Y(2)

        Else
            ' Lids on different sides: the bottom lid spans Ax(24) to Ax(31), directly below the
            ' Ax(20)–Ax(21) panel.
            UP_lid1(Ax(24), Ay(24), SW, SH, InsertSize, TonWD, 1, Kline_X, Kline_Y)

            If TongBuckChkBox.Checked Then
                KLineX(15) = Kline_X(1) : KLINEY(15) = Kline_Y(1) : KLineX(16) = Kline_X(2) : KLINEY(16) = Kline_Y(2)
                KLineX(17) = Kline_X(3) : KLINEY(17) = Kline_Y(3) : KLineX(18) = Kline_X(4) : KLINEY(18) = Kline_Y(4)
            Else
                KLineX(13) = Kline_X(1) : KLINEY(13) = Kline_Y(1) : KLineX(14) = Kline_X(2) : KLINEY(14) = Kline_Y(2)
            End If

            If EarRadioButton1.Checked Then
                BoxEarNew1(Ax(31), Ay(31), EarSize, SH, A_Size, B_Size, 2, 0)
            Else
                BoxEarNew2(Ax(31), Ay(31), EarSize, SH, A_Size, B_Size, 2, 0)
            End If
            KLineX(4) = Kline_X(1) : KLINEY(4) = Kline_Y(1) : KLineX(5) = Kline_X(2) : KLINEY(5) = Kline_Y(2)

            If TongBuckChkBox.Checked Then
                TongueLine1(Ax(38), Ay(38), SW, TonHe, TonWD, 1, "down")
                KLineX(24) = Kline_X(1) : KLINEY(24) = Kline_Y(1) : KLineX(25) = Kline_X(2) : KLINEY(25) = Kline_Y(2)
                KLineX(26) = Kline_X(3) : KLINEY(26) = Kline_Y(3) : KLineX(27) = Kline_X(4) : KLINEY(27) = Kline_Y(4)
            Else
                LineGO1(Ax, Ay, 37, 38, 0)

            End If
            If EarRadioButton1.Checked Then
                BoxEarNew1(Ax(38), Ay(38), EarSize, SH, A_Size, B_Size, 3, 1)
            Else
                BoxEarNew2(Ax(38), Ay(38), EarSize, SH, A_Size, B_Size, 3, 1)
            End If
            KLineX(6) = Kline_X(1) : KLINEY(6) = Kline_Y(1) : KLineX(7) = Kline_X(2) : KLINEY(7) = Kline_Y(2)

        End If

        ' With glue on the left, the tab is drawn inset by Yb at both ends, so its length is SL -
        ' 2*Yb. Otherwise the outline closes with a straight edge from Ax(44) to Ax(45).
        If PastLeft_Check.Checked Then
            PastSideNew(Ax(1), Ay(1) - Yb, SL - Yb * 2, InsertSize, "L")
        Else
            LineGO1(Ax, Ay, 44, 45, 0)
        End If

        ' Turns the collected curve into the cut line "Dstr_BoxTM_Line". Colour style 0 marks it
        ' as cut, against 1 for the crease lines.
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()                         'BoxTM
        sX.Name = "Dstr_BoxTM_Line" : sX.Selected = True
        SetOutLineColor(0, sX)

        ' Needs the Ax/Ay and KLineX slots filled above. It creates "Dstr_Boxk_Line".
        K_Line()

        ' Both names must exist on the 尺寸台紙 layer for the selection to group them into the master
        ' the tiling looks up.
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))

        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"

        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
    End Sub


    '尺寸換邊
    Public Sub 雙插盒換邊()
        ' Draws the swapped variant with the same point table. The top tongue or edge moves to the
        ' first width panel and the top lid to the second, the ear arguments change, and the
        ' bottom-lid test is inverted. The result is grouped as "Dstr_BoxGroup2", and the local
        ' DX/DY hides the field of the same name.
        Dim DX(20), DY(20) As Single
        Ax(1) = -MoveY : Ay(1) = -MoveX + SL
        Ax(2) = Ax(1) + B_Size : Ay(2) = Ay(1)
        Ax(6) = Ax(1) + (SH - A_Size) : Ay(6) = Ay(1)
        Ax(7) = Ax(1) + SH : Ay(7) = Ay(1)
        Ax(8) = Ax(7) : Ay(8) = Ay(7) + SH
        Ax(10) = Ax(8) + InsertSize / 2 : Ay(10) = Ay(8) + InsertSize
        Ax(11) = Ax(8) + (SW - InsertSize / 2) : Ay(11) = Ay(8) + InsertSize
        Ax(13) = Ax(8) + SW : Ay(13) = Ay(8)
        Ax(14) = Ax(7) + SW : Ay(14) = Ay(7)
        Ax(15) = Ax(14) + A_Size : Ay(15) = Ay(14)
        Ax(19) = Ax(14) + (SH - B_Size) : Ay(19) = Ay(14)
        Ax(20) = Ax(14) + SH : Ay(20) = Ay(14)
        Ax(21) = Ax(20) + SW : Ay(21) = Ay(20)
        Ax(22) = Ax(21) + InsertSize : Ay(22) = Ay(21) - 0.5
        Ax(23) = Ax(22) : Ay(23) = Ay(21) - (SL - 0.5)
        Ax(24) = Ax(21) : Ay(24) = Ay(21) - SL
        Ax(25) = Ax(24) : Ay(25) = Ay(24) - SH
        Ax(27) = Ax(25) - InsertSize / 2 : Ay(27) = Ay(25) - InsertSize
        Ax(28) = Ax(27) - (SW - InsertSize / 2) : Ay(28) = Ay(27)
        Ax(30) = Ax(25) - SW : Ay(30) = Ay(25)
        Ax(31) = Ax(24) - SW : Ay(31) = Ay(24)
        Ax(32) = Ax(24) - SW - A_Size : Ay(32) = Ay(24)
        Ax(36) = Ax(31) - (SH - B_Size) : Ay(36) = Ay(31)
        Ax(37) = Ax(31) - SH : Ay(37) = Ay(36)
        Ax(38) = Ax(37) - SW : Ay(38) = Ay(37)
        Ax(39) = Ax(38) - B_Size : Ay(39) = Ay(38)
        Ax(43) = Ax(38) - (SH - A_Size) : Ay(43) = Ay(38)
        Ax(44) = Ax(38) - SH : Ay(44) = Ay(38) + Yb
        Ax(45) = Ax(1) : Ay(45) = Ay(1) - Yb

        ' sX is reused for the swapped outline. The master's shapes are already grouped, so this
        ' starts a separate curve.
        crv = Draw.ActiveDocument.CreateCurve
        sX = Draw.ActiveLayer.CreateLineSegment(Ax(1), Ay(2), Ax(1), Ay(2))

        If EarRadioButton1.Checked Then
            BoxEarNew1(Ax(1), Ay(2), EarSize, SH, A_Size, B_Size, 1, 1)
        Else
            BoxEarNew2(Ax(1), Ay(2), EarSize, SH, A_Size, B_Size, 1, 1)
        End If
        KLineX(0) = Kline_X(1) : KLINEY(0) = Kline_Y(1) : KLineX(1) = Kline_X(2) : KLINEY(1) = Kline_Y(2)

        ' The tongue or straight edge now sits on the first width panel, from Ax(7) to Ax(14).
        ' DY(2) uses Ay(7) because both ends lie on the top edge.
        If TongBuckChkBox.Checked Then
            TongueLine1(Ax(7), Ay(7), SW, TonHe, TonWD, 1, "up")
            KLineX(20) = Kline_X(1) : KLINEY(20) = Kline_Y(1) : KLineX(21) = Kline_X(2) : KLINEY(21) = Kline_Y(2)
            KLineX(22) = Kline_X(3) : KLINEY(22) = Kline_Y(3) : KLineX(23) = Kline_X(4) : KLINEY(23) = Kline_Y(4)
        Else
            DX(1) = Ax(7) : DY(1) = Ay(7) : DX(2) = Ax(14) : DY(2) = Ay(7)
            LineGO1(DX, DY, 1, 2, 0)
        End If

        If EarRadioButton1.Checked Then
            BoxEarNew1(Ax(14), Ay(14), EarSize, SH, A_Size, B_Size, 0, 0)
        Else
            BoxEarNew2(Ax(14), Ay(14), EarSize, SH, A_Size, B_Size, 0, 0)
        End If
        KLineX(2) = Kline_X(1) : KLINEY(2) = Kline_Y(1) : KLineX(3) = Kline_X(2) : KLINEY(3) = Kline_Y(2)

        ' The top lid is hinged on the second width panel here, so K_Line1 draws the lid fold from
        ' Ax(20) to Ax(21).
        UP_lid1(Ax(20), Ay(20), SW, SH, InsertSize, TonWD, 0, Kline_X, Kline_Y)

        If TongBuckChkBox.Checked Then
            KLineX(11) = Kline_X(1) : KLINEY(11) = Kline_Y(1) : KLineX(12) = Kline_X(2) : KLINEY(12) = Kline_Y(2)
            KLineX(13) = Kline_X(3) : KLINEY(13) = Kline_Y(3) : KLineX(14) = Kline_X(4) : KLINEY(14) = Kline_Y(4)
        Else
            KLineX(11) = Kline_X(1) : KLINEY(11) = Kline_Y(1) : KLineX(12) = Kline_X(2) : KLINEY(12) = Kline_Y(2)
        End If


        If PastLeft_Check.Checked Then
            BX(1) = Ax(21) : BY(1) = Ay(21) : BX(2) = Ax(24) : BY(2) = Ay(24)
            LineGO1(BX, BY, 1, 2, 0)
        Else
            PastSideNew(Ax(21), Ay(21), SL, InsertSize, "R")
        End If

        ' The test is inverted compared with TwoLidBOX雙蓋盒, so the bottom lid of the variant lands
        ' on the opposite panel from the master's.
        If Not RadioButton6.Checked Then
            BX(1) = Ax(24) : BY(1) = Ay(24) : BX(2) = Ax(31) : BY(2) = Ay(31)
            If TongBuckChkBox.Checked Then
                TongueLine1(BX(2), BY(2), SW, TonHe, TonWD, 1, "down")
                KLineX(24) = Kline_X(1) : KLINEY(24) = Kline_Y(1) : KLineX(25) = Kline_X(2) : KLINEY(25) = Kline_Y(2)
                KLineX(26) = Kline_X(3) : KLINEY(26) = Kline_Y(3) : KLineX(27) = Kline_X(4) : KLINEY(27) = Kline_Y(4)

            Else
                LineGO1(BX, BY, 1, 2, 0)
            End If

            If EarRadioButton1.Checked Then
                BoxEarNew1(Ax(31), Ay(31), EarSize, SH, A_Size, B_Size, 3, 0)
            Else
                BoxEarNew2(Ax(31), Ay(31), EarSize, SH, A_Size, B_Size, 3, 0)
            End If
            KLineX(4) = Kline_X(1) : KLINEY(4) = Kline_Y(1) : KLineX(5) = Kline_X(2) : KLINEY(5) = Kline_Y(2)

            UP_lid1(Ax(37), Ay(37), SW, SH, InsertSize, TonWD, 1, Kline_X, Kline_Y)
            If TongBuckChkBox.Checked Then
                KLineX(15) = Kline_X(1) : KLINEY(15) = Kline_Y(1) : KLineX(16) = Kline_X(2) : KLINEY(16) = Kline_Y(2)
                KLineX(17) = Kline_X(3) : KLINEY(17) = Kline_Y(3) : KLineX(18) = Kline_X(4) : KLINEY(18) = Kline_Y(4)
            Else
                KLineX(13) = Kline_X(1) : KLINEY(13) = Kline_Y(1) : KLineX(14) = Kline_X(2) : KLINEY(14) = Kline_Y(2)
            End If

            If EarRadioButton1.Checked Then
                BoxEarNew1(Ax(38), Ay(38), EarSize, SH, A_Size, B_Size, 2, 1)
            Else
                BoxEarNew2(Ax(38), Ay(38), EarSize, SH, A_Size, B_Size, 2, 1)
            End If
            KLineX(6) = Kline_X(1) : KLINEY(6) = Kline_Y(1) : KLineX(7) = Kline_X(2) : KLINEY(7) = Kline_Y(2)

        Else
            UP_lid1(Ax(24), Ay(24), SW, SH, InsertSize, TonWD, 1, Kline_X, Kline_Y)
            If TongBuckChkBox.Checked Then
                KLineX(15) = Kline_X(1) : KLINEY(15) = Kline_Y(1) : KLineX(16) = Kline_X(2) : KLINEY(16) = Kline_Y(2)
                KLineX(17) = Kline_X(3) : KLINEY(17) = Kline_Y(3) : KLineX(18) = Kline_X(4) : KLINEY(18) = Kline_Y(4)
            Else
                KLineX(13) = Kline_X(1) : KLINEY(13) = Kline_Y(1) : KLineX(14) = Kline_X(2) : KLINEY(14) = Kline_Y(2)
            End If

            If EarRadioButton1.Checked Then
                BoxEarNew1(Ax(31), Ay(31), EarSize, SH, A_Size, B_Size, 2, 0)
            Else
                BoxEarNew2(Ax(31), Ay(31), EarSize, SH, A_Size, B_Size, 2, 0)
            End If
            KLineX(4) = Kline_X(1) : KLINEY(4) = Kline_Y(1) : KLineX(5) = Kline_X(2) : KLINEY(5) = Kline_Y(2)

            If TongBuckChkBox.Checked Then
                TongueLine1(Ax(38), Ay(38), SW, TonHe, TonWD, 1, "down")
                KLineX(24) = Kline_X(1) : KLINEY(24) = Kline_Y(1) : KLineX(25) = Kline_X(2) : KLINEY(25) = Kline_Y(2)
                KLineX(26) = Kline_X(3) : KLINEY(26) = Kline_Y(3) : KLineX(27) = Kline_X(4) : KLINEY(27) = Kline_Y(4)
            Else
                LineGO1(Ax, Ay, 37, 38, 0)
            End If

            If EarRadioButton1.Checked Then
                BoxEarNew1(Ax(38), Ay(38), EarSize, SH, A_Size, B_Size, 3, 1)
            Else
                BoxEarNew2(Ax(38), Ay(38), EarSize, SH, A_Size, B_Size, 3, 1)
            End If
            KLineX(6) = Kline_X(1) : KLINEY(6) = Kline_Y(1) : KLineX(7) = Kline_X(2) : KLINEY(7) = Kline_Y(2)

        End If

        ' The glue side is unchanged from the master, so both variants share the same left or
        ' right tab.
        If PastLeft_Check.Checked Then
            PastSideNew(Ax(1), Ay(1) - Yb, SL - Yb * 2, InsertSize, "L")
        Else
            LineGO1(Ax, Ay, 44, 45, 0)
        End If

        ' The "2" names keep this outline and its crease lines separate from the master's for the
        ' selection below.
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        sX.Name = "Dstr_Box2TM_Line" : sX.Selected = True
        SetOutLineColor(0, sX)

        K_Line1()

        With Draw.ActivePage.Layers(My.Resources.尺寸台紙)
            Draw.ActiveDocument.CreateSelection(.SelectableShapes("Dstr_Box2k_Line"), .SelectableShapes("Dstr_Box2TM_Line"))
        End With

        ' Named "Dstr_BoxGroup2". 拼版 and 拼版轉向 duplicate it for even rows and delete it when done.
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup2"

        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
    End Sub
    ''' <summary>
    ''' Tiles the unrotated master. Row 1 keeps the master as its first copy and adds duplicates to
    ''' the right. Each later row steps down by singModel_Hd + Gap_H - UseCommon_distance (23 + 0.5
    ''' - 6.5 = 17 in the 計算A example). S1.Move offsets each duplicate from where it was created.
    ''' </summary>
    Public Sub 拼版()
        Dim PositX As Single = 0
        Dim PositY As Single = 0
        Dim hx, Vx As Integer


        ' The swap variant must be drawn before the loop, because even rows duplicate
        ' "Dstr_BoxGroup2".
        If CheckBoxChangeSide.Checked Then
            雙插盒換邊()

            For Vx = 1 To Model_H
                ' hx is still 0 on the first pass, but the Vx = 1 branch also sets PositX to 0, so
                ' row 1 always starts at the master.
                If hx = 1 And Vx = 1 Then
                    PositX = 0
                Else
                    If Vx = 1 Then
                        PositX = 0
                    Else
                        PositY = PositY + singModel_Hd + Gap_H - UseCommon_distance
                        If Vx Mod 2 = 0 Then
                            PositX = UseCommon_distanceX
                        Else
                            PositX = 0
                        End If
                    End If
                End If

                For hx = 1 To Model_W
                    ' In row 1 only hx > 1 makes a duplicate, because the master itself fills
                    ' column 1.
                    If Vx = 1 Then
                        If hx > 1 Then
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate()
                            S1.Name = "Dstr_BoxGroup" & Vx & "-" & hx
                            If Vx Mod 2 = 0 Then
                                S1.Rotate(180.0#)
                            End If
                            PositX = PositX + singModel_Wd + Gap_W
                            S1.Move(PositX, PositY)
                        End If
                    Else
                        If hx > 1 Then
                            PositX = PositX + singModel_Wd + Gap_W
                        End If
                        ' Even rows use the swapped group and are not rotated. Odd rows reuse the
                        ' master.
                        If Vx Mod 2 = 0 Then
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup2").Duplicate()
                        Else
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate()
                        End If
                        S1.Name = "Dstr_BoxGroup" & Vx & "-" & hx

                        S1.Move(PositX, PositY)
                    End If
                Next hx
            Next Vx
            ' The swap template was only a source for duplicates, so it is removed to avoid an
            ' extra piece at the origin.
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup2").Delete()
        Else

            For Vx = 1 To Model_H

                If hx = 1 And Vx = 1 Then
                    PositX = 0
                Else
                    If Vx = 1 Then
                        PositX = 0
                    Else
                        ' Even rows start at 0 for different-side lids with left glue, and at
                        ' UseCommon_distanceX otherwise (0 for different-side lids, so only
                        ' same-side lids really shift).
                        PositY = PositY + singModel_Hd + Gap_H - UseCommon_distance
                        If Vx Mod 2 = 0 Then
                            If RadioButton5.Checked Then
                                If PastLeft_Check.Checked Then
                                    PositX = 0
                                Else
                                    PositX = UseCommon_distanceX
                                End If
                            Else
                                PositX = UseCommon_distanceX
                            End If
                        Else
                            PositX = 0
                        End If
                    End If
                End If
                For hx = 1 To Model_W
                    If Vx = 1 Then

                        If hx > 1 Then
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate()
                            S1.Name = "Dstr_BoxGroup" & hx
                            If Vx Mod 2 = 0 Then
                                S1.Rotate(180.0#)
                            End If
                            PositX = PositX + singModel_Wd + Gap_W
                            S1.Move(PositX, PositY)
                        End If
                    Else
                        If hx > 1 Then
                            PositX = PositX + singModel_Wd + Gap_W
                        End If
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate()
                        S1.Name = "Dstr_BoxGroup" & hx
                        ' Same-side lids turn even rows by 180 degrees so the lids interlock
                        ' across the row overlap. Different-side lids keep every row upright.
                        If Vx Mod 2 = 0 Then
                            If Not RadioButton5.Checked Then
                                S1.Rotate(180.0#)
                            End If
                        End If
                        S1.Move(PositX, PositY)
                    End If
                Next hx
            Next Vx
        End If
    End Sub
    ''' <summary>
    ''' Tiling for the turned sheet. The master is rotated 90 degrees, and Move takes (PositY,
    ''' PositX), so rows advance along x and columns along y, matching the swapped page size from
    ''' 計算A.
    ''' </summary>
    Public Sub 拼版轉向()
        Dim PositY As Single = 0
        Dim PositX As Single = 0
        Dim hx, Vx As Integer
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        S1.Rotate(90.0#)

        ' Example: a height of 23 and width of 27.5 give a shift of -2.25 on x and +2.25 on y
        ' after the 90-degree turn.
        S1.Move((singModel_Hd - singModel_Wd) / 2, -(singModel_Hd - singModel_Wd) / 2)

        ' The variant is drawn after the master has turned, so it needs the same rotation and
        ' shift of its own.
        If CheckBoxChangeSide.Checked Then
            雙插盒換邊()

            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup2")
            S1.Rotate(90.0#)

            S1.Move((singModel_Hd - singModel_Wd) / 2, -(singModel_Hd - singModel_Wd) / 2)

            For Vx = 1 To Model_H

                If Vx = 1 Then
                    PositY = 0
                Else
                    PositY = PositY + singModel_Hd + Gap_H - UseCommon_distance
                End If

                ' Even rows start with the UseCommon_distanceX offset across every column. Odd
                ' rows start at 0.
                If Vx Mod 2 = 0 Then
                    PositX = UseCommon_distanceX
                Else
                    PositX = 0
                End If

                For hx = 1 To Model_W

                    If Vx = 1 Then

                        ' In row 1, Vx Mod 2 is never 0, so each further copy steps singModel_Wd +
                        ' Gap_W along y whatever the parity of hx.
                        If hx <> 1 Then
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate()
                            S1.Name = "Dstr_BoxGroup" & Vx
                            If Vx Mod 2 = 0 Then
                                S1.Rotate(180)
                                PositX = PositX + singModel_Hd + Gap_W - UseCommon_distance
                            Else
                                If hx Mod 2 = 0 Then
                                    PositX = PositX + singModel_Wd + Gap_W

                                Else
                                    PositX = PositX + singModel_Wd + Gap_W
                                End If
                            End If
                            S1.Move(PositY, PositX)
                        End If
                    Else
                        ' In later rows, column 1 is a duplicate too, placed at the row's start
                        ' offset. Even rows take the swapped group.
                        If Vx Mod 2 = 0 Then
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup2").Duplicate()
                        Else
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate()
                        End If
                        S1.Name = "Dstr_BoxGroup" & Vx & "-" & hx
                        If hx > 1 Then PositX = PositX + singModel_Wd + Gap_W
                        S1.Move(PositY, PositX)
                    End If
                Next hx
            Next Vx
            ' Removes the rotated swap template once every even-row copy has been duplicated from
            ' it.
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup2").Delete()
        Else

            For Vx = 1 To Model_H

                If Vx = 1 Then
                    PositY = 0
                Else
                    PositY = PositY + singModel_Hd + Gap_H - UseCommon_distance
                End If

                ' Even-row offset for the turned sheet. Same-side lids with right glue use
                ' UseCommon_distanceX - InsertSize (SH - InsertSize). The other cases use
                ' UseCommon_distanceX unchanged.
                If Vx Mod 2 = 0 Then
                    If PastLeft_Check.Checked Then
                        PositX = UseCommon_distanceX
                    Else
                        If RadioButton5.Checked Then
                            PositX = UseCommon_distanceX
                        Else
                            PositX = UseCommon_distanceX - InsertSize
                        End If
                    End If
                Else
                    PositX = 0
                End If

                For hx = 1 To Model_W

                    If Vx = 1 Then

                        If hx <> 1 Then
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate()
                            S1.Name = "Dstr_BoxGroup" & Vx
                            If Vx Mod 2 = 0 Then
                                S1.Rotate(180)
                                PositX = PositX + singModel_Hd + Gap_W - UseCommon_distance
                            Else
                                If hx Mod 2 = 0 Then
                                    PositX = PositX + singModel_Wd + Gap_W

                                Else
                                    PositX = PositX + singModel_Wd + Gap_W
                                End If
                            End If
                            S1.Move(PositY, PositX)
                        End If
                    Else
                        ' As in 拼版, only same-side lids rotate even rows by 180 degrees.
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate()
                        S1.Name = "Dstr_BoxGroup" & Vx
                        If Vx Mod 2 = 0 Then
                            If Not RadioButton5.Checked Then
                                S1.Rotate(180.0#)
                            End If
                        End If
                        If hx > 1 Then PositX = PositX + singModel_Wd + Gap_W
                        S1.Move(PositY, PositX)


                    End If
                Next hx
            Next Vx
        End If
    End Sub
    ''' <summary>
    ''' Crease lines for the swapped variant, built after 雙插盒換邊 has filled Ax/Ay and the KLineX
    ''' slots. The lid fold moves to Ax(20)–Ax(21), and the bottom lid fold test is inverted against
    ''' K_Line. The result is "Dstr_Box2k_Line".
    ''' </summary>
    Public Sub K_Line1()

        ' Only the pairs passed to LineGO1 below become lines; the other CX points are just
        ' computed here.
        CX(1) = Ax(2) : CY(1) = Ay(2) - Yb : CX(2) = Ax(6) : CY(2) = CY(1) '耳翼K Line
        CX(3) = Ax(20) : CY(3) = Ay(20) : CX(4) = Ax(21) : CY(4) = Ay(21) '上蓋扣K Line
        CX(5) = Ax(15) : CY(5) = Ay(15) - Yb : CX(6) = Ax(19) : CY(6) = CY(5) '耳翼K
        CX(7) = Ax(43) : CY(7) = Ay(43) + Yb : CX(8) = Ax(39) : CY(8) = CY(7)

        ' The bottom lid fold follows the bottom lid: Ax(38)–Ax(37) when RadioButton6 is off,
        ' Ax(31)–Ax(24) when it is on, the reverse of K_Line.
        If Not RadioButton6.Checked Then : CX(9) = Ax(38) : CY(9) = Ay(38) : CX(10) = Ax(37) : CY(10) = Ay(37) '上蓋K Line
        Else : CX(9) = Ax(31) : CY(9) = Ay(31) : CX(10) = Ax(24) : CY(10) = Ay(24)
        End If
        CX(11) = Ax(36) : CY(11) = Ay(32) + Yb : CX(12) = Ax(32) : CY(12) = CY(11)
        ' Ax(38) shares Ax(7)'s x, so this is the vertical fold between the first depth panel and
        ' the first width panel.
        CX(13) = Ax(7) : CY(13) = Ay(7) : CX(14) = Ax(38) : CY(14) = Ay(38)
        '上蓋舌扣K Line
        CX(15) = Ax(14) : CY(15) = Ay(14) : CX(16) = Ax(37) : CY(16) = Ay(37) '上蓋K Line
        ' Ax(31) equals Ax(20) on the bottom edge, so this and the pair above are the other two
        ' vertical body folds.
        CX(17) = Ax(20) : CY(17) = Ay(20) : CX(18) = Ax(31) : CY(18) = Ay(31)
        CX(19) = Ax(7) + 0.8 : CY(19) = Ay(7) + (SH - B_Size)
        CX(20) = CX(19) + SW - 1.6 : CY(20) = CY(19)

        If Not RadioButton5.Checked Then
            CX(21) = Ax(24) - SW + 0.8
        Else
            CX(21) = Ax(38) + 0.8
        End If
        CY(21) = Ay(24) - (SH - B_Size)
        CX(22) = CX(21) + SW - 1.6
        CY(22) = CY(21)


        CX(23) = CX(19) : CY(23) = CY(19)
        CX(24) = CX(23) + (SW - 1.6 - TonWD) / 2 : CY(24) = CY(23)
        CX(25) = CX(24) + TonWD : CY(25) = CY(23)
        CX(26) = CX(25) + (SW - 1.6 - TonWD) / 2 : CY(26) = CY(25)
        CX(27) = CX(21) : CY(27) = CY(21)
        CX(28) = CX(27) + (SW - 1.6 - TonWD) / 2 : CY(28) = CY(27)
        CX(29) = CX(28) + TonWD : CY(29) = CY(28)
        CX(30) = CX(29) + (SW - 1.6 - TonWD) / 2 : CY(30) = CY(29)


        ' As with the outline, S1 starts as a zero-length segment whose curve is replaced by crv
        ' at the end.
        crv = Draw.ActiveDocument.CreateCurve
        S1 = Draw.ActiveLayer.CreateLineSegment(CX(1), CY(1), CX(1), CY(1))



        ' The two horizontal lid folds, followed by the four ear folds from the KLineX slots.
        LineGO1(CX, CY, 3, 4, 1) : LineGO1(CX, CY, 9, 10, 1)
        LineGO1(KLineX, KLINEY, 2, 3, 1) : LineGO1(KLineX, KLINEY, 4, 5, 1)
        LineGO1(KLineX, KLINEY, 6, 7, 1) : LineGO1(KLineX, KLINEY, 0, 1, 1)


        ' Lid and tongue crease slots. Without a tongue, slots 11–12 and 13–14 hold the two lids'
        ' two-point crease pairs.
        If TongBuckChkBox.Checked Then
            LineGO1(KLineX, KLINEY, 11, 12, 1) : LineGO1(KLineX, KLINEY, 13, 14, 1)
            LineGO1(KLineX, KLINEY, 15, 16, 1) : LineGO1(KLineX, KLINEY, 17, 18, 1)

            LineGO1(KLineX, KLINEY, 20, 21, 1) : LineGO1(KLineX, KLINEY, 22, 23, 1)
            LineGO1(KLineX, KLINEY, 24, 25, 1) : LineGO1(KLineX, KLINEY, 26, 27, 1)
        Else
            LineGO1(KLineX, KLINEY, 13, 14, 1) : LineGO1(KLineX, KLINEY, 11, 12, 1)

        End If
        ' With glue on the left, the glue fold runs from Ax(44) to Ax(45) along the left end.
        If PastLeft_Check.Checked Then
            LineGO1(Ax, Ay, 44, 45, 1)
        End If

        'For 舌扣時
        LineGO1(CX, CY, 13, 14, 1)
        ' The three internal vertical body folds. The fourth fold, at the glue side, is handled
        ' next.
        LineGO1(CX, CY, 15, 16, 1) : LineGO1(CX, CY, 17, 18, 1)
        ' Left glue already has its fold drawn above, so only CX(19..20) are reset. With right
        ' glue, the fold from Ax(21) to Ax(24) is inset by Yb at each end.
        If PastLeft_Check.Checked Then
            CX(19) = Ax(1) : CY(19) = Ay(1) - Yb
            CX(20) = Ax(44) : CY(20) = Ay(44)
        Else

            'For 上蓋邊
            CX(19) = Ax(21) : CY(19) = Ay(21) - Yb
            CX(20) = Ax(24) : CY(20) = Ay(24) + Yb
            LineGO1(CX, CY, 19, 20, 1)
        End If

        S1.Curve.CopyAssign(crv) : S1.Fill.ApplyNoFill()
        S1.Name = "Dstr_Box2k_Line" : S1.Selected = True

        ' Colour style 1 marks crease lines, against 0 for the cut outline.
        SetOutLineColor(1, S1)
    End Sub
    ''' <summary>
    ''' Crease lines for the master outline, built after TwoLidBOX雙蓋盒 has filled Ax/Ay and the
    ''' KLineX slots. It matches K_Line1 except for the lid fold positions and the name
    ''' "Dstr_Boxk_Line".
    ''' </summary>
    Public Sub K_Line()

        CX(1) = Ax(2) : CY(1) = Ay(2) - Yb : CX(2) = Ax(6) : CY(2) = CY(1) '耳翼K Line
        ' The top lid fold of the master sits on the first width panel, from Ax(7) to Ax(14),
        ' where UP_lid1 was placed.
        CX(3) = Ax(7) : CY(3) = Ay(7) : CX(4) = Ax(14) : CY(4) = Ay(14) '上蓋扣K Line
        CX(5) = Ax(15) : CY(5) = Ay(15) - Yb : CX(6) = Ax(19) : CY(6) = CY(5) '耳翼K
        CX(7) = Ax(43) : CY(7) = Ay(43) + Yb : CX(8) = Ax(39) : CY(8) = CY(7)

        ' Same-side lids put the bottom fold under Ax(38)–Ax(37). Lids on different sides put it
        ' under Ax(31)–Ax(24).
        If RadioButton6.Checked Then : CX(9) = Ax(38) : CY(9) = Ay(38) : CX(10) = Ax(37) : CY(10) = Ay(37) '上蓋K Line
        Else : CX(9) = Ax(31) : CY(9) = Ay(31) : CX(10) = Ax(24) : CY(10) = Ay(24)
        End If
        CX(11) = Ax(36) : CY(11) = Ay(32) + Yb : CX(12) = Ax(32) : CY(12) = CY(11)
        CX(13) = Ax(7) : CY(13) = Ay(7) : CX(14) = Ax(38) : CY(14) = Ay(38)
        '上蓋舌扣K Line
        CX(15) = Ax(14) : CY(15) = Ay(14) : CX(16) = Ax(37) : CY(16) = Ay(37) '上蓋K Line
        CX(17) = Ax(20) : CY(17) = Ay(20) : CX(18) = Ax(31) : CY(18) = Ay(31)
        CX(19) = Ax(7) + 0.8 : CY(19) = Ay(7) + (SH - B_Size)
        CX(20) = CX(19) + SW - 1.6 : CY(20) = CY(19)

        If RadioButton5.Checked Then
            CX(21) = Ax(24) - SW + 0.8
        Else
            CX(21) = Ax(38) + 0.8
        End If
        CY(21) = Ay(24) - (SH - B_Size)
        CX(22) = CX(21) + SW - 1.6
        CY(22) = CY(21)


        CX(23) = CX(19) : CY(23) = CY(19)
        CX(24) = CX(23) + (SW - 1.6 - TonWD) / 2 : CY(24) = CY(23)
        CX(25) = CX(24) + TonWD : CY(25) = CY(23)
        CX(26) = CX(25) + (SW - 1.6 - TonWD) / 2 : CY(26) = CY(25)
        CX(27) = CX(21) : CY(27) = CY(21)
        CX(28) = CX(27) + (SW - 1.6 - TonWD) / 2 : CY(28) = CY(27)
        CX(29) = CX(28) + TonWD : CY(29) = CY(28)
        CX(30) = CX(29) + (SW - 1.6 - TonWD) / 2 : CY(30) = CY(29)

        crv = Draw.ActiveDocument.CreateCurve
        S1 = Draw.ActiveLayer.CreateLineSegment(CX(1), CY(1), CX(1), CY(1))



        ' The horizontal lid folds and ear folds go into the same crease curve, so one outline
        ' style applies to all of them.
        LineGO1(CX, CY, 3, 4, 1) : LineGO1(CX, CY, 9, 10, 1)
        LineGO1(KLineX, KLINEY, 0, 1, 1) : LineGO1(KLineX, KLINEY, 2, 3, 1)
        LineGO1(KLineX, KLINEY, 4, 5, 1) : LineGO1(KLineX, KLINEY, 6, 7, 1)


        ' With a tongue, the lid creases take slots 11–18 and the tongue creases 20–27. Otherwise
        ' only the lid pairs 11–12 and 13–14 exist.
        If TongBuckChkBox.Checked Then
            LineGO1(KLineX, KLINEY, 11, 12, 1) : LineGO1(KLineX, KLINEY, 13, 14, 1)
            LineGO1(KLineX, KLINEY, 15, 16, 1) : LineGO1(KLineX, KLINEY, 17, 18, 1)

            LineGO1(KLineX, KLINEY, 20, 21, 1) : LineGO1(KLineX, KLINEY, 22, 23, 1)
            LineGO1(KLineX, KLINEY, 24, 25, 1) : LineGO1(KLineX, KLINEY, 26, 27, 1)
        Else
            LineGO1(KLineX, KLINEY, 13, 14, 1) : LineGO1(KLineX, KLINEY, 11, 12, 1)
        End If
        If PastLeft_Check.Checked Then
            LineGO1(Ax, Ay, 44, 45, 1)
        End If

        'For 舌扣時
        LineGO1(CX, CY, 13, 14, 1)
        ' Vertical body folds between the four panels. These are shared by the master and the
        ' swapped variant.
        LineGO1(CX, CY, 15, 16, 1) : LineGO1(CX, CY, 17, 18, 1)
        If PastLeft_Check.Checked Then
            CX(19) = Ax(1) : CY(19) = Ay(1) - Yb
            CX(20) = Ax(44) : CY(20) = Ay(44)
        Else

            'For 上蓋邊
            CX(19) = Ax(21) : CY(19) = Ay(21) - Yb
            ' With right glue, the fold stops Yb short of both corners.
            CX(20) = Ax(24) : CY(20) = Ay(24) + Yb
            LineGO1(CX, CY, 19, 20, 1)
        End If

        ' This name and "Dstr_BoxTM_Line" are what TwoLidBOX雙蓋盒 selects and groups into the
        ' master.
        S1.Curve.CopyAssign(crv) : S1.Fill.ApplyNoFill()
        S1.Name = "Dstr_Boxk_Line" : S1.Selected = True

        SetOutLineColor(1, S1)
    End Sub
End Class
