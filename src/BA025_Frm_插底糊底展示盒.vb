''' <summary>
''' Computes the sheet size, pieces per sheet and sheet count for a display box with a tucked
''' (optionally hooked) or glued bottom, and draws its die line through the Draw automation object.
''' 計算A reads the millimetre sizes from the form, converts them to centimetres and sets the shared
''' fields (panel sizes, flap offsets, single-piece size, sheet size, turn flag) that every drawing
''' method reads, so it must run first. 開始繪製 runs it, then 插底糊底展示盒 builds one piece from the Ax/Ay
''' points, with its cut outline in crv and its fold lines added by k線. The two are grouped as
''' "Dstr_BoxGroup", which 拼版 or 拼版轉向 then copies across the grid.
''' </summary>
Public Class BA025_Frm_插底糊底展示盒
    Dim Gap_W As Single
    Dim Gap_H As Single
    Dim Paper_Gap As Single
    Dim Grip_Size As Single
    Dim Model_W As Integer
    Dim Model_H As Integer
    Dim AppraiseNumber As Long
    Dim Ply As Single
    Dim SX
    Dim SD As Single
    Dim HD As Single = 0
    Dim W1 As Double
    Dim R1 As Double
    Dim R2 As Double
    Dim R3 As Double
    Dim H1 As Double
    Dim H2 As Double
    Dim W2 As Double
    Dim W3 As Double
    Dim Ha1 As Single
    Dim Ha2 As Single
    Dim TurnTo_Flage As Boolean
    Dim Wid_Size As Single
    Dim Heig_size As Single
    Dim MoveX As Single
    Dim Movey As Single
    Dim SingModel_Wd As Single
    Dim singModel_Hd As Single
    Dim UseCommon_distance As Single
    Dim InsertSize As Single
    Dim Lin1 As Single
    Dim Paper1 As Single
    Dim Lin2(230) As Single
    Dim Paper2(230) As Single
    Dim Startindex As Boolean
    Dim lr1
    Dim Ax(100) As Single
    Dim Ay(100) As Single
    Dim Cx(50) As Single
    Dim Cy(50) As Single
    Dim Yb As Single
    Dim Dx(50) As Single
    Dim Dy(50) As Single
    Dim Bx(50) As Single
    Dim By(50) As Single
    Dim EarSize As Single
    Dim Kline_X1 As Single
    Dim Kline_Y1 As Single
    Dim Kline_X2 As Single
    Dim Kline_Y2 As Single
    Dim KLineX(30) As Single
    Dim KLINEY(30) As Single
    Dim TonWd As Single
    Dim TonHe As Single
    Dim UserCommon_Distance3 As Single
    ''' <summary>
    ''' SoftTitle decides which bottom styles are offered: the tucked and hooked titles show only
    ''' RadioStyls1, and the hooked one also ticks chkInsertHook. Any other title forces the glued
    ''' style. InitFlage stays False while the defaults are written, so 計算A returns at once if it is
    ''' reached meanwhile; it is set True just before 分析 runs.
    ''' </summary>
    Private Sub BA025_Frm_插底糊底展示盒_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = SoftTitle
        InitFlage = False
        If SoftTitle = My.Resources.展示盒插底型 Then
            Me.RadioStyls1.Visible = True
            Me.RadioStyls1.Checked = True
            Me.RadioStyls2.Visible = False
        ElseIf SoftTitle = My.Resources.展示盒勾插底型 Then
            Me.RadioStyls1.Visible = True
            Me.RadioStyls1.Checked = True
            Me.chkInsertHook.Checked = True
            Me.RadioStyls2.Visible = False
        Else
            Me.RadioStyls1.Visible = False
            Me.RadioStyls2.Visible = True
            Me.RadioStyls2.Checked = True
        End If

        ShowPicture()
        ' Defaults are in millimetres (width 146, depth 126, height 105); 計算A divides each by 10
        ' to work in centimetres.
        txt_SizeRL.Text = 146
        txt_SizeDep.Text = 126
        txt_SizeHieght.Text = 105
        InitFlage = True
        分析()
    End Sub

    ''' <summary>
    ''' Chooses the preview image from the paste side, the bottom style, the tongue option and the
    ''' hook option. When neither paste-side box is checked, the current image is left as it is.
    ''' </summary>
    Public Overrides Sub ShowPicture()
        With PictureBox1
            If Me.PastLeft_Check.Checked Then
                If Me.RadioStyls1.Checked Then
                    If Me.TongBuckChkBox.Checked Then
                    Else
                        If Me.chkInsertHook.Checked Then
                            .Image = My.Resources.PIC_展示盒_勾插底平面圖
                        Else
                            .Image = My.Resources.PIC_展示盒_插底平面圖
                        End If
                    End If
                Else
                    If Me.TongBuckChkBox.Checked Then
                        .Image = My.Resources.PIC_展示盒_糊底平面圖
                    Else
                        .Image = My.Resources.PIC_展示盒_糊底平面圖
                    End If
                End If
            ElseIf Me.PastRight_Check.Checked Then
                If Me.RadioStyls1.Checked Then
                    If Me.TongBuckChkBox.Checked Then
                        If Me.chkInsertHook.Checked Then
                            .Image = My.Resources.PIC_展示盒_勾插底平面圖
                        Else
                            .Image = My.Resources.PIC_展示盒_插底平面圖
                        End If
                    Else
                        If Me.chkInsertHook.Checked Then
                            .Image = My.Resources.PIC_展示盒_勾插底平面圖
                        Else
                            .Image = My.Resources.PIC_展示盒_插底平面圖
                        End If
                    End If
                Else
                    If Me.TongBuckChkBox.Checked Then
                        .Image = My.Resources.PIC_展示盒_插底平面圖
                    Else
                        .Image = My.Resources.PIC_展示盒_糊底平面圖
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns the number of pieces per sheet, Model_W1 × Model_H1, after refreshing every shared
    ''' size field. Only when isPicture is False does it also write the sheet size in the print unit
    ''' to pmw/pmh and fill the sheet and 500-sheet counts. If InitFlage is False it exits before
    ''' doing anything and returns 0.
    ''' </summary>
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer
        If InitFlage = False Then Exit Function
        ' All box sizes move from millimetres to centimetres here. SD is read from the same depth
        ' box as SL, and is kept for the caption in 開始繪製.
        SW = Val(txt_SizeRL.Text) / 10
        SL = Val(txt_SizeDep.Text) / 10
        SH = Val(txt_SizeHieght.Text) / 10
        SD = Val(txt_SizeDep.Text) / 10

        ' The tongue sizes are used only when the tongue option is on; otherwise both are 0, and
        ' UP_lid1 receives TonWd = 0.
        If Me.TongBuckChkBox.Checked Then
            TonWd = Val(TxtTonHd.Text) / 10
            TonHe = Val(TxtTonWd.Text) / 10
        Else
            TonWd = 0
            TonHe = 0
        End If
        ' A_Size and B_Size are the board-thickness allowances in centimetres, for example 0 and
        ' 0.1 for the first option. If no option is checked, both keep their previous values.
        If Me.RadioButton1.Checked = True Then
            A_Size = 0
            B_Size = 0.1
        ElseIf Me.RadioButton2.Checked = True Then
            A_Size = 0.15
            B_Size = 0.15
        ElseIf Me.RadioButton3.Checked = True Then
            A_Size = 0.2
            B_Size = 0.2
        ElseIf Me.RadioButton4.Checked = True Then
            A_Size = Val(Me.TxtUserDefPaperDep.Text) / 10
            B_Size = Val(Me.TxtUserDefPaperDep.Text) / 10
        End If
        ' Yb is half of A_Size. It is the small vertical drop used at the ear starts (Ay(8),
        ' Ay(15)) and at the top of the right-hand paste edge.
        Yb = A_Size / 2
        InsertSize = 取得糊邊尺寸(SH)
        ' The ear length is a share of the height that grows as the box gets lower. For example,
        ' SH = 10.5 gives 10.5 × 0.35 = 3.675, and SH = 6 gives 4.2.
        If SH >= 10 Then
            EarSize = SH * 0.35
        ElseIf SH >= 7 And SH < 10 Then
            EarSize = SH * 0.55
        ElseIf SH > 5 And SH < 7 Then
            EarSize = SH * 0.7
        ElseIf SH <= 5 And SH > 2 Then
            EarSize = SH * 0.7
        ElseIf SH <= 2 Then
            EarSize = SH * 0.8
        End If
        ' The ear is capped just under half the depth. With SL = 6 and SH = 6 the ear would be
        ' 4.2, which is at least 3, so it becomes 2.8.
        If EarSize >= (SL / 2) Then EarSize = SL / 2 - 0.2
        Paper_Gap = Val(Me.txtPaper_Gap.Text) / 10
        ' This sets the drawing origin, since 插底糊底展示盒 uses Ax(1) = -Movey = Paper_Gap and Ay(1) =
        ' MoveX. The lowest point, Ay(55) = Ay(1) − SH − 2 × Int(SL/3 × 100)/100, therefore lands
        ' about Paper_Gap above zero. With the defaults, 10.5 + 8.4 + gap − 10.5 − 8.4 = gap.
        MoveX = SH + (SL / 3 * 2) + Paper_Gap : Movey = -Paper_Gap
        ' The gripper margin is converted to centimetres from the chosen print unit. For any other
        ' unit it keeps its previous value.
        Select Case Me.bLabPrintUnit
            Case My.Resources.公分
                Grip_Size = Val(Me.txtGrip_Size.Text)
            Case My.Resources.吋
                Grip_Size = 英吋轉公分(Val(Me.txtGrip_Size.Text), 3)
            Case My.Resources.寸
                Grip_Size = 台寸轉公分(Val(Me.txtGrip_Size.Text), 3)
        End Select
        Model_W = Model_W1 : Model_H = Model_H1 : Gap_W = Val(txtGap_W.Text) / 10 : Gap_H = Val(Me.txtGap_H.Text) / 10
        AppraiseNumber = Val(Me.txtAppraiseNumber.Text)
        Ply = 0.1

        ' The piece width is two widths plus two depths plus the glue flap. With the defaults,
        ' (14.6 + 12.6) × 2 = 54.4 plus InsertSize.
        SingModel_Wd = (SW + SL) * 2 + InsertSize '兩個
        ' Int(x × 100)/100 truncates to two decimals. With SL = 12.6, 12.6/3 × 100 = 420, so each
        ' third is 4.2, and the bottom allowance is 8.4. Ay(55) in 插底糊底展示盒 uses the same
        ' expression, so the two stay equal.
        singModel_Hd = SL + InsertSize + SH + Int(SL / 3 * 100) / 100 * 2  '插底 如果糊底
        ' This is how far every second row, turned 180°, nests into the row before it. Both 拼版 and
        ' 拼版轉向 subtract it on even rows, and the height calculation below subtracts it once per
        ' row pair.
        UseCommon_distance = (SL + InsertSize) - EarSize
        Dim UseCommon_Distance2 As Single
        Dim UseCommon_Distance1 As Single
        ' This local is not the field UserCommon_Distance3.
        Dim UseCommon_Distance3 As Single
        UseCommon_Distance2 = Int(SW / 3 * 100) / 100 * 2
        UseCommon_Distance1 = Int(SH / 4 * 100) / 100
        UseCommon_Distance3 = Int(SW / 2 * 100) / 100

        ' For the glued style the field is two truncated thirds of the width minus half the width.
        ' For SW = 14.6 that is 9.72 − 7.3 = 2.42; otherwise it is a quarter of the depth.
        If Me.RadioStyls2.Checked = True Then
            UserCommon_Distance3 = UseCommon_Distance2 - UseCommon_Distance3
        Else
            UserCommon_Distance3 = SL / 4
        End If
        ' For three pieces across, the width is 3 × SingModel_Wd + 2 × Gap_W.
        Wid_Size = SingModel_Wd * Model_W + Gap_W * (Model_W - 1) '寬
        Dim uuu As Single
        ' The number of overlaps equals the number of even rows. Three rows give one overlap and
        ' four rows give two, which matches the even-row steps in 拼版.
        If Model_H Mod 2 = 0 Then
            uuu = UseCommon_distance * (Model_H / 2) '有偶数 奇数行多加一行
        Else
            uuu = UseCommon_distance * ((Model_H - 1) / 2) '有偶数 奇数行多加一行
        End If
        Heig_size = singModel_Hd * Model_H + Gap_H * (Model_H - 1) - uuu '長
        Dim tmp As Single ''轉向
        ' If the layout is taller than it is wide, the two sizes are swapped so the longer side
        ' becomes the sheet width. TurnTo_Flage then makes 開始繪製 tile with 拼版轉向, which turns the
        ' piece −90°.
        If Heig_size > Wid_Size Then
            tmp = Heig_size
            Heig_size = Wid_Size
            Wid_Size = tmp
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If
        ' The margins are the paper gap on both sides of the width, and the gap plus a fixed 0.5
        ' plus the gripper along the height. ChkTonToGrp takes that 0.5 back.
        Wid_Size = Wid_Size + Paper_Gap * 2
        Heig_size = Heig_size + Paper_Gap + 0.5 '0間隙
        Heig_size = Heig_size + Grip_Size
        If Me.ChkTonToGrp.Checked Then
            Heig_size = Heig_size - 0.5
        End If

        ' 開始繪製 passes True, so drawing recalculates the shared fields without touching the output
        ' parameters or the count labels.
        If isPicture = False Then
            pmw = Wid_Size
            pmh = Heig_size
            ' Unknown units fall through to the same conversion as 寸.
            Select Case bLabPrintUnit
                Case My.Resources.公分
                    pmw = Wid_Size
                    pmh = Heig_size
                Case My.Resources.吋
                    pmw = 公分轉英吋(Wid_Size, 3)
                    pmh = 公分轉英吋(Heig_size, 3)
                Case My.Resources.寸
                    pmw = 公分轉台寸(Wid_Size, 3)
                    pmh = 公分轉台寸(Heig_size, 3)
                Case Else
                    pmw = 公分轉台寸(Wid_Size, 3)
                    pmh = 公分轉台寸(Heig_size, 3)
            End Select
            Dim 張數 As Double
            ' Sheets = order quantity / boxes per sheet, raised to the next whole sheet when a
            ' fraction remains. 1000 boxes at 6 per sheet go 166.67 → 167, and 100.01 → 101.
            張數 = AppraiseNumber / (Model_W * Model_H)
            If 張數 <> Int(張數) Then
                張數 = Int(張數) + 1
            End If
            ' Sheets are split into whole groups of 500 plus the remainder. For example, 1234
            ' sheets show as 234 in LabPaper and (1234 − 234)/500 = 2 in labLin.
            Me.LabPaper.Text = Int(張數 Mod 500)
            If 張數 >= 500 Then
                Me.labLin.Text = (張數 - Val(Me.LabPaper.Text)) / 500
            Else
                Me.labLin.Text = 0
            End If
            LIN1 = Val(Me.labLin.Text) ''轉成-+... 數值
            PAPER1 = Val(Me.LabPaper.Text)
        End If
        Return (Model_W * Model_H)
    End Function

    ''' <summary>
    ''' If the drawing program cannot be opened, nothing happens. Otherwise the form is minimized,
    ''' 計算A is rerun with isPicture True, and the page is sized to Wid_Size × Heig_size in
    ''' centimetres. One piece is drawn on the new layer and tiled, and the layer is then locked.
    ''' The caption shows depth × width × height in millimetres and the paper size from the labels.
    ''' Any exception is reported in a message box and the method ends.
    ''' </summary>
    Public Overrides Sub 開始繪製()
        If OpenCorelDraw() = False Then Exit Sub
        Dim DOC
        Try
            Dim pW As Single
            Dim pH As Single
            pW = 0 : pH = 0 : Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
            計算A(Val(labModel_W.Text), Val(labModel_H.Text), pW, pH, Lin1, Paper1, True)
            Draw.Unit = cdrUnit.cdrCentimeter
            DOC = Draw.CreateDocument() : DOC.Unit = cdrUnit.cdrCentimeter
            Call DOC.MasterPage.SetSize(Wid_Size, Heig_size)
            lr1 = DOC.Pages(1).CreateLayer(My.Resources.尺寸台紙)
            寫說明文字(0.3, -1, SD * 10 & " X " & SW * 10 & " X " & SH * 10 & "mm" & "  紙大: " & RoundA(Val(Me.LabPaperWd.Text), 2, 0) & " X " & RoundA(Val(Me.LabPaperHd.Text), 2, 0) & ComPaperUnit.Text)

            插底糊底展示盒()
            If TurnTo_Flage Then
                拼版轉向()
            Else
                拼版()
            End If
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Editable = False

            全螢幕預覽()

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' Column k is offset by (k − 1) × (SingModel_Wd + Gap_W). In the first column, row 1 is the
    ''' original group; every other cell is a duplicate of it. Rows step by singModel_Hd + Gap_H,
    ''' less UseCommon_distance on even rows. Rows 1 to 4 therefore sit at 0, H+g−U, 2H+2g−U and
    ''' 3H+3g−2U, which matches Heig_size.
    ''' </summary>
    Public Sub 拼版()
        Try
            Dim k As Integer
            Dim M As Integer
            Dim MoveX1 As Single
            Dim Movey1 As Single
            MoveX1 = 0 : Movey1 = 0
            For k = 1 To Model_W
                If k = 1 And M = 1 Then
                    MoveX1 = 0
                ElseIf k = 1 Then
                    MoveX1 = 0
                Else
                    MoveX1 = SingModel_Wd * (k - 1) + Gap_W * (k - 1) '間隙
                End If
                Movey1 = 0
                If k Mod 2 = 0 Then
                End If
                For M = 1 To Model_H
                    If M = 1 Then
                        If k > 1 Then
                            ' Duplicates are renamed so the name looked up by
                            ' Shapes("Dstr_BoxGroup") keeps pointing at the original piece, which
                            ' stays at offset 0.
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                            S1.Name = "Dstr_BoxGroup" & k
                            S1.Move(MoveX1, Movey1)
                        End If
                    Else
                        If M Mod 2 = 0 Then
                            Movey1 = Movey1 + singModel_Hd + Gap_H - UseCommon_distance
                        Else
                            Movey1 = Movey1 + singModel_Hd + Gap_H
                        End If

                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & k
                        ' Even rows are turned 180° where they stand and then moved by the same
                        ' offset as the others, so their flaps face the row below.
                        If M Mod 2 = 0 Then  ''偶數列
                            S1.Rotate(180.0)
                        End If
                        S1.Move(MoveX1, Movey1)
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' This is the turned layout. The original group is rotated −90°, then moved by half the
    ''' difference between the piece height and width on each axis, which offsets the swap of width
    ''' and height that the rotation causes. Rows then run along X and columns along Y, so MoveY1 is
    ''' passed as the X offset and Movex1 as the Y offset.
    ''' </summary>
    Public Sub 拼版轉向()
        Dim k As Integer
        Dim M As Integer
        Dim MoveY1 As Single = 0
        Dim Movex1 As Single = 0
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        S1.Rotate(-90.0)

        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        For M = 1 To Model_H
            If M = 1 Then
                MoveY1 = 0
            ElseIf M Mod 2 = 0 Then
                ' Rows now run along X. Even rows overlap by UseCommon_distance, as in 拼版.
                MoveY1 = MoveY1 + singModel_Hd + Gap_H - UseCommon_distance  '橫放 '如果是插底(有勾插) 否則加長  '塑膠盒， 長邊: 所有有插底部份都 -UserCommon_Distance
            Else
                MoveY1 = MoveY1 + singModel_Hd + Gap_H '橫放
            End If
            If M = 1 Then
                Movex1 = 0
            End If
            ' The column offset restarts for every row. In row 1 it is computed directly, and in
            ' later rows it is accumulated; both give (k − 1) × (SingModel_Wd + Gap_W).
            Movex1 = 0
            For k = 1 To Model_W
                If M = 1 Then
                    If k <> 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & M
                        Movex1 = SingModel_Wd * (k - 1) + Gap_W * (k - 1) '間隙 '如果是插底(有勾插) 否則加長
                        S1.Move(MoveY1, Movex1)
                    End If
                Else
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & M

                    If M Mod 2 = 0 Then  ''偶數列
                        S1.Rotate(180.0)
                    End If
                    If k > 1 Then
                        Movex1 = Movex1 + SingModel_Wd + Gap_W    '如果是插底(有勾插) 否則加長
                    End If
                    S1.Move(MoveY1, Movex1)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Builds one piece from the origin (Ax(1), Ay(1)). Panels of width SW, SL, SW and SL run along
    ''' X at Ax(1), Ax(7), Ax(13) and Ax(14) up to Ax(20); the body drops SH below Ay(1), with the
    ''' lid flaps above it and the bottom flaps below. The cut edges are appended to crv by LineGO1
    ''' and the helper routines. crv then becomes the outline "Dstr_BoxTM_Line" (colour 0), k線 adds
    ''' "Dstr_Boxk_Line", and the two are grouped as "Dstr_BoxGroup", the name the tiling methods
    ''' look up.
    ''' </summary>
    Public Sub 插底糊底展示盒()

        Ax(1) = -Movey : Ay(1) = MoveX
        Ax(2) = Ax(1) : Ay(2) = Ay(1) + SL
        Ax(0) = Ax(2) + SW : Ay(0) = Ay(2)
        Ax(4) = Ax(2) : Ay(4) = Ay(2) + InsertSize
        Ax(5) = Ax(2) + (SW - InsertSize / 2) : Ay(5) = Ay(2) + InsertSize
        Ax(7) = Ax(1) + SW : Ay(7) = Ay(1)
        Ax(8) = Ax(7) + A_Size : Ay(8) = Ay(7) - Yb
        Ax(12) = Ax(8) + (SL - A_Size) - B_Size : Ay(12) = Ay(8)
        Ax(13) = Ax(7) + SL : Ay(13) = Ay(7)
        Ax(14) = Ax(13) + SW : Ay(14) = Ay(13)
        Ax(15) = Ax(14) + A_Size : Ay(15) = Ay(14) - Yb
        Ax(19) = Ax(14) + (SL - A_Size) : Ay(19) = Ay(14)
        Ax(20) = Ax(14) + SL : Ay(20) = Ay(14)
        Ax(21) = Ax(20) + InsertSize : Ay(21) = Ay(20) - 0.5
        Ax(22) = Ax(21) : Ay(22) = Ay(21) + 15
        Ax(23) = Ax(20) : Ay(23) = Ay(20) - SH
        Ax(24) = Ax(23) : Ay(24) = Ay(23)
        Ax(25) = Ax(24) : Ay(25) = Ay(24) - SH
        Ax(27) = Ax(25) - (InsertSize / 2) : Ay(27) = Ay(25) - InsertSize
        Ax(28) = Ax(27) - (SL - InsertSize / 2) : Ay(28) = Ay(27)
        Ax(29) = Ax(14) + B_Size : Ay(29) = Ay(14) - SH
        Ax(30) = Ax(14) : Ay(30) = Ay(14) - SH
        Ax(31) = Ax(30) : Ay(31) = Ay(30)
        Ax(32) = Ax(24) - SL - A_Size : Ay(32) = Ay(24)
        Ax(36) = Ax(31) - (SH - A_Size) : Ay(36) = Ay(31)
        Ax(37) = Ax(31) - SH : Ay(37) = Ay(36)
        Ax(38) = Ax(13) : Ay(38) = Ay(13) - SH
        Ax(39) = Ax(13) : Ay(39) = Ay(13) - SH
        Ax(40) = Ax(39) - B_Size : Ay(40) = Ay(39)
        Ax(43) = Ax(38) - (SH - A_Size) : Ay(43) = Ay(38)
        Ax(44) = Ax(38) - SH : Ay(44) = Ay(38) + Yb
        Ax(45) = Ax(1) + SW : Ay(45) = Ay(1) - SH
        Ax(46) = Ax(1) + SW : Ay(46) = Ay(1) - SH
        Ax(47) = Ax(46) - B_Size : Ay(47) = Ay(46)
        Ax(55) = Ax(1) + B_Size : Ay(55) = Ay(1) - SH - Int(SL / 3 * 100) / 100 * 2
        Ax(56) = Ax(1) + B_Size : Ay(56) = Ay(1) - SH
        Ax(57) = Ax(1) : Ay(57) = Ay(1) - SH
        Ax(58) = Ax(1) : Ay(58) = Ay(1)
        crv = Draw.ActiveDocument.CreateCurve
        ' SX begins as a zero-length segment; its curve is replaced by crv at the end, so its
        ' start point does not affect the result.
        SX = Draw.ActiveLayer.CreateLineSegment(Ax(1), Ay(2), Ax(1), Ay(2))
        ' Each helper returns its fold points in Kline_X/Kline_Y, and the next helper's results
        ' are read from the same slots, so they are copied right away. KLineX slots 1–4 hold the
        ' lid, 5–8 the tongue, 10–13 the two ears and 15–18 the glued bottom; k線 draws from these
        ' slots.
        S1 = UP_lid1(Ax(1), Ay(1), SW, SL, InsertSize, TonWd, 0, Kline_X, Kline_Y)
        If TongBuckChkBox.Checked Then
            KLineX(1) = Kline_X(1)
            KLINEY(1) = Kline_Y(1)
            KLineX(2) = Kline_X(2)
            KLINEY(2) = Kline_Y(2)
            KLineX(3) = Kline_X(3)
            KLINEY(3) = Kline_Y(3)
            KLineX(4) = Kline_X(4)
            KLINEY(4) = Kline_Y(4)
        Else
            KLineX(1) = Kline_X(1)
            KLINEY(1) = Kline_Y(1)
            KLineX(2) = Kline_X(2)
            KLINEY(2) = Kline_Y(2)
        End If
        If EarRadioButton1.Checked Then
            BoxEarNew1(Ax(7), Ay(7), EarSize, SL, A_Size, B_Size, 1, 0)
        Else
            BoxEarNew2(Ax(7), Ay(7), EarSize, SL, A_Size, B_Size, 1, 0)
        End If
        KLineX(10) = Kline_X(1)
        KLINEY(10) = Kline_Y(1)
        KLineX(11) = Kline_X(2)
        KLINEY(11) = Kline_Y(2)
        ' With the tongue option, TongueLine1 draws the tongue at Ax(13). Without it, the edge
        ' from 13 to 14 is a straight cut, and the 前凹 notch and 上凸 bump are added; both are sized
        ' with SW/8.
        If TongBuckChkBox.Checked Then
            TongueLine1(Ax(13), Ay(13), SW, TonHe, TonWd, 1, "up")
            KLineX(5) = Kline_X(1)
            KLINEY(5) = Kline_Y(1)
            KLineX(6) = Kline_X(2)
            KLINEY(6) = Kline_Y(2)
            KLineX(7) = Kline_X(3)
            KLINEY(7) = Kline_Y(3)
            KLineX(8) = Kline_X(4)
            KLINEY(8) = Kline_Y(4)
        Else
            LineGO1(Ax, Ay, 13, 14, 0)
            Call 前凹(Ax(13), Ay(13), SW, SH, SW / 8)
            Call 上凸(Ax(1), Ay(1) + SW / 2, SW, SH, SW / 8)

        End If

        If EarRadioButton1.Checked Then
            BoxEarNew1(Ax(14), Ay(14), EarSize, SL, A_Size, B_Size, 0, 2)
        Else
            BoxEarNew2(Ax(14), Ay(14), EarSize, SL, A_Size, B_Size, 0, 2)
        End If

        KLineX(12) = Kline_X(1)
        KLINEY(12) = Kline_Y(1)
        KLineX(13) = Kline_X(2)
        KLINEY(13) = Kline_Y(2)
        ' Exactly one side gets the glue flap. With left pasting, the right edge is a straight cut
        ' from Ay(20) − Yb down to Ay(23) and PastSide is drawn at Ax(1) further down. With right
        ' pasting, PastSide is drawn on the right and the left edge 57–58 is straight.
        If Me.PastLeft_Check.Checked Then
            Bx(1) = Ax(20) : By(1) = Ay(20) - Yb
            Bx(2) = Ax(23) : By(2) = Ay(23)
            LineGO1(Bx, By, 1, 2, 0)
        Else
            PastSide(Ax(20), (Ay(20) - Yb), SH - Yb, InsertSize, "R")
        End If
        ' The tucked bottom passes the hook choice as 1 or 0. The glued bottom also supplies four
        ' fold points, which go into slots 15–18.
        If Me.RadioStyls1.Checked Then
            If chkInsertHook.Checked Then
                插底底片(Ax(57), Ay(57), 0, SW, SL, SH, B_Size, 1)
            Else
                插底底片(Ax(57), Ay(57), 0, SW, SL, SH, B_Size, 0)
            End If
        Else
            S1 = 糊底底片(Ax(57), Ay(57), 0, SH, SL, SW, A_Size, Me)
            KLineX(15) = Kline_X(1)
            KLINEY(15) = Kline_Y(1)
            KLineX(16) = Kline_X(2)
            KLINEY(16) = Kline_Y(2)
            KLineX(17) = Kline_X(3)
            KLINEY(17) = Kline_Y(3)
            KLineX(18) = Kline_X(4)
            KLINEY(18) = Kline_Y(4)

        End If
        If Me.PastLeft_Check.Checked Then
            PastSide(Ax(1), Ay(1), SH, InsertSize, "L")
        Else
            LineGO1(Ax, Ay, 57, 58, 0)
        End If

        ' The outline is finished only after every helper has appended to crv. Any later call to
        ' 前凹 or 上凸 would go into k線's fresh crv instead.
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_BoxTM_Line"
        SX.Selected = True
        SetOutLineColor(0, SX)
        SX.Selected = False
        k線()
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"))
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
    End Sub
    ''' <summary>
    ''' Builds the fold lines in a new crv in the same way, using a placeholder SX whose curve is
    ''' replaced, named "Dstr_Boxk_Line" with outline colour 1. It reads the Ax/Ay points and KLineX
    ''' slots that 插底糊底展示盒 has just filled, so it must be called from there.
    ''' </summary>
    Public Sub k線()

        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(Cx(1), Cy(1), Cx(1), Cy(1))
        Cx(1) = Ax(1) : Cy(1) = Ay(1)
        Cx(2) = Ax(7) : Cy(2) = Cy(1)
        LineGO1(Cx, Cy, 1, 2, 1)
        Cx(3) = Ax(8) : Cy(3) = Ay(8)
        Cx(4) = Ax(12) : Cy(4) = Ay(12)
        LineGO1(KLineX, KLINEY, 10, 11, 1)

        Cx(5) = Ax(15) : Cy(5) = Ay(15)
        Cx(6) = Ax(19) : Cy(6) = Cy(5)   '謂補齊
        LineGO1(KLineX, KLINEY, 12, 13, 1)
        Cx(7) = Ax(56) : Cy(7) = Ay(56)
        Cx(8) = Ax(47) : Cy(8) = Cy(7)
        LineGO1(Cx, Cy, 7, 8, 1)

        Cx(9) = Ax(45) : Cy(9) = Ay(45)
        Cx(10) = Ax(40) : Cy(10) = Cy(9)
        LineGO1(Cx, Cy, 9, 10, 1)
        Cx(11) = Ax(38) : Cy(11) = Ay(38)
        Cx(12) = Ax(31) : Cy(12) = Cy(11)
        LineGO1(Cx, Cy, 11, 12, 1)

        Cx(13) = Ax(30) : Cy(13) = Ay(30)
        Cx(14) = Ax(24) : Cy(14) = Cy(13)
        LineGO1(Cx, Cy, 13, 14, 1)
        If TongBuckChkBox.Checked Then
            LineGO1(KLineX, KLINEY, 1, 2, 1)
            LineGO1(KLineX, KLINEY, 3, 4, 1)
            LineGO1(KLineX, KLINEY, 5, 6, 1)
            LineGO1(KLineX, KLINEY, 7, 8, 1)
        Else
            LineGO1(KLineX, KLINEY, 1, 2, 1)
        End If
        ' These are two crease stubs SW/8 long at height Ay(1) + SW/2, one at each end of the
        ' first width panel. For SW = 14.6 each is 1.825 long. The 上凸 curve spans the gap between
        ' them.
        Cx(23) = Ax(1) : Cy(23) = Ay(1) + SW / 2
        Cx(24) = Cx(23) + SW / 8 : Cy(24) = Cy(23)
        LineGO1(Cx, Cy, 23, 24, 1)
        Cx(25) = Cx(24) + SW - (SW / 8 * 2) : Cy(25) = Cy(24)
        Cx(26) = Cx(25) + SW / 8 : Cy(26) = Cy(25)
        LineGO1(Cx, Cy, 25, 26, 1)

        ' Vertical folds at Ax(7), Ax(13) and Ax(14) run from the top fold line down the body
        ' height SH.
        Cx(15) = Ax(7) : Cy(15) = Ay(7)
        Cx(16) = Ax(46) : Cy(16) = Ay(46)
        LineGO1(Cx, Cy, 15, 16, 1)
        Cx(17) = Ax(13) : Cy(17) = Ay(13)
        Cx(18) = Ax(39) : Cy(18) = Ay(39)
        LineGO1(Cx, Cy, 17, 18, 1)
        Cx(19) = Ax(14) : Cy(19) = Ay(14)
        Cx(20) = Ax(30) : Cy(20) = Ay(30)
        LineGO1(Cx, Cy, 19, 20, 1)
        ' The fold on the paste side runs along the body edge next to the glue flap that PastSide
        ' drew.
        If Me.PastLeft_Check.Checked Then
            Cx(21) = Ax(1) : Cy(21) = Ay(1)
            Cx(22) = Ax(57) : Cy(22) = Ay(57)
            LineGO1(Cx, Cy, 21, 22, 1)
        Else
            Cx(21) = Ax(20) : Cy(21) = Ay(20) - Yb
            Cx(22) = Ax(23) : Cy(22) = Ay(23)
            LineGO1(Cx, Cy, 21, 22, 1)
        End If


        ' Only the glued bottom has extra folds; they are the four points 糊底底片 returned.
        If Me.RadioStyls2.Checked = True Then
            LineGO1(KLineX, KLINEY, 15, 16, 1)
            LineGO1(KLineX, KLINEY, 17, 18, 1)
        Else

        End If
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_Boxk_Line"
        SetOutLineColor(1, SX)
        SX = Nothing
    End Sub

    ''' <summary>
    ''' Appends a rounded notch of width W and depth H/2 to the current crv, going downward from (X,
    ''' Y). Local Ax/Ay hide the fields. The run is: Lh − Lh1 flat, a corner of radius Lh1, a drop,
    ''' a corner, WLh across, and the mirror back up. Its width adds up to exactly W because WLh = W
    ''' − 2Lh − 2Lh1. For W = 14.6, H = 10.5 and Lh = 1.825, WLh is 9.125 and each straight drop is
    ''' 5.25 − 1.825 = 3.425.
    ''' </summary>
    Public Sub 前凹(ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single, ByVal Lh As Single)
        Dim H1 As Single = H / 2
        Dim Lh1 As Single = Lh / 2
        Dim WLh As Single = W - (Lh * 2) - (Lh1 * 2)
        Dim Ax(20), Ay(20) As Single
        Ax(0) = X : Ay(0) = Y
        Ax(1) = Ax(0) + (Lh - Lh1) : Ay(1) = Ay(0)
        Ax(2) = Ax(1) + Lh1 : Ay(2) = Ay(1) - Lh1
        LineGO1(Ax, Ay, 0, 1, 0)
        With crv.CreateSubPath(Ax(1), Ay(1))
            .AppendCurveSegment2(Ax(2), Ay(2), Ax(1) + Lh1, Ay(1), Ax(2), Ay(2))
        End With
        Ax(3) = Ax(2) : Ay(3) = Ay(2) - (H1 - (Lh1 * 2))
        LineGO1(Ax, Ay, 2, 3, 0)
        Ax(4) = Ax(3) + Lh1 : Ay(4) = Ay(3) - Lh1
        With crv.CreateSubPath(Ax(3), Ay(3))
            .AppendCurveSegment2(Ax(4), Ay(4), Ax(3), Ay(3) - Lh1, Ax(4), Ay(4))
        End With
        Ax(5) = Ax(4) + WLh : Ay(5) = Ay(4)
        LineGO1(Ax, Ay, 4, 5, 0)
        Ax(6) = Ax(5) + Lh1 : Ay(6) = Ay(5) + Lh1
        With crv.CreateSubPath(Ax(5), Ay(5))
            .AppendCurveSegment2(Ax(6), Ay(6), Ax(5) + Lh1, Ay(5), Ax(6), Ay(6))
        End With
        Ax(7) = Ax(6) : Ay(7) = Ay(6) + (H1 - (Lh1 * 2))
        LineGO1(Ax, Ay, 6, 7, 0)
        Ax(8) = Ax(7) + Lh1 : Ay(8) = Ay(7) + Lh1
        With crv.CreateSubPath(Ax(7), Ay(7))
            .AppendCurveSegment2(Ax(8), Ay(8), Ax(7), Ay(7) + Lh1, Ax(8), Ay(8))
        End With
        Ax(9) = Ax(8) + (Lh - Lh1) : Ay(9) = Ay(8)
        LineGO1(Ax, Ay, 8, 9, 0)
    End Sub
    ''' <summary>
    ''' Appends two curve segments to crv. They run from X + Lh to the midpoint, WLh/2 below Y, and
    ''' back up to X + W − Lh. The straight pieces at each end are the crease stubs drawn in k線. For
    ''' W = 14.6 and Lh = 1.825, WLh is 10.95, so the low point is 5.475 below Y at X + 7.3.
    ''' </summary>
    Public Sub 上凸(ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single, ByVal Lh As Single)
        Dim H1 As Single = H / 2
        Dim Lh1 As Single = Lh / 2
        Dim WLh As Single = W - (Lh * 2)
        Dim Ax(20), Ay(20) As Single
        Ax(0) = X : Ay(0) = Y
        Ax(1) = X + Lh : Ay(1) = Y
        Ax(2) = Ax(1) + (WLh / 2) : Ay(2) = Ay(1) - (WLh / 2)
        With crv.CreateSubPath(Ax(1), Ay(1))
            .AppendCurveSegment2(Ax(2), Ay(2), Ax(1), Ay(1) - (WLh / 2), Ax(2), Ay(2))
        End With
        Ax(3) = Ax(2) + (WLh / 2) : Ay(3) = Ay(1)
        With crv.CreateSubPath(Ax(2), Ay(2))
            .AppendCurveSegment2(Ax(3), Ay(3), Ax(2), Ay(2), Ax(3), Ay(3) - (WLh / 2))
        End With
        Ax(4) = Ax(3) + Lh : Ay(4) = Ay(0)
    End Sub

End Class
