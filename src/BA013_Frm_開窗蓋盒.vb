''' <summary>
''' Lays out the die line of a tuck-style box with a rounded window cut into one panel, draws it in
''' CorelDraw, and repeats it across the press sheet. 計算A converts the millimetre text boxes into
''' centimetre panel sizes, a sheet size, an orientation flag and a sheet count, and keeps them in
''' class fields. 開始繪製 calls it, opens a page of that size and calls 開窗蓋盒 to draw one piece. 開窗蓋盒
''' fills the Ax/Ay point arrays, builds the cut curve and calls Kline for the creases, then groups
''' everything under the name "Dstr_BoxGroup". 拼版 or 拼版轉向, chosen by TurnTo_Flage, duplicates that
''' named group across the grid.
''' </summary>
Public Class BA013_Frm_開窗蓋盒
#Region "宣告變數"
    Dim SL As Single   '要輸入的規格高
    Dim SW As Single   '要輸入的規格寬
    Dim SH As Single   '要輸入的規格深
    Dim SL1 As Single  '窗的高
    Dim SW1 As Single  '窗的寬
    Dim SRag As Single '窗的圓角

    Dim W1 As Single  '全寬
    Dim W2 As Single
    Dim Ld As Single  '舌扣及插孔長 (SL 三分之一取整數)
    Dim Ld2 As Single '舌扣兩側各餘長
    ''' <summary>
    ''' Outline points of one piece in cm, indexed by their place along the outline; not every index
    ''' is filled.
    ''' </summary>
    Dim Ax(60) As Single
    Dim Ay(60) As Single
    Dim Bx(60) As Single
    Dim By(60) As Single

    Dim H1, H2, H3 As Single
    Dim EarSize As Single
    Dim InsertSize As Single
    Dim Wid_Size As Single
    Dim Heig_size As Single
    Dim MoveX, Movey As Single
    ''' <summary>
    ''' Endpoint pairs for the crease segments drawn in Kline, where each odd index is paired with
    ''' the next even one.
    ''' </summary>
    Dim Kx(35) As Single
    Dim Ky(35) As Single
    Dim Kline_X1, Kline_Y1, Kline_X2, Kline_Y2 As Single
    ''' <summary>
    ''' Lid crease endpoints copied from Kline_X/Kline_Y after each UP_lid1 call: slots 1-2 for the
    ''' first lid and 3-4 for the second.
    ''' </summary>
    Dim KLineX(10) As Single
    Dim KLineY(10) As Single
    Dim TonMoveSize As Single
    Dim Gap_W As Single
    Dim Gap_H As Single
    Dim AppraiseNumber As Long
    ''' <summary>
    ''' Set by 計算A when the laid-out sheet is taller than wide; the sizes are then swapped, and 開始繪製
    ''' uses 拼版轉向.
    ''' </summary>
    Dim TurnTo_Flage As Boolean

    Dim SingModel_Wd As Single '單版料寬
    Dim singModel_Hd As Single '單版料高
    ''' <summary>
    ''' Equals SH + InsertSize; stacked rows overlap by this amount, both in the sheet height and in
    ''' the row step of both imposition routines.
    ''' </summary>
    Dim UseCommon_distance As Single '公式用除糊邊外的尺寸
    Dim Paper_Gap As Single '與紙邊的空間
    Dim Grip_Size As Single   '咬口大小


    Dim Model_W As Integer
    Dim Model_H As Integer
    Dim TomSize As Single
    Dim modl As Integer
    Dim ModpW() As Single = New Single(230) {}
    Dim ModpH() As Single = New Single(230) {}
    Dim Modw() As Integer = New Integer(230) {}
    Dim ModH() As Integer = New Integer(230) {}
    Dim Totalmod As Integer = 0
    Dim TotalAre As Double = 0.0R
    Dim Lin1 As Single
    Dim Paper1 As Single
    Dim Lin2() As Single = New Single(230) {}
    Dim Paper2() As Single = New Single(230) {}
#End Region

    Private Sub BA013_Frm_開窗蓋盒_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txt_SizeRL.Text = 120
        txt_SizeDep.Text = 40
        txt_SizeHieght.Text = 180

        ' Default window is proportional: a width of 120 gives a window 96 wide and 180 - 24 = 156
        ' high, with a corner radius of 96 / 8 = 12.
        TextBoxSW.Text = Val(txt_SizeRL.Text) * 0.8
        TextBoxSL.Text = Val(txt_SizeHieght.Text) - (Val(txt_SizeRL.Text) * 0.2)
        TextBoxSR.Text = Val(TextBoxSW.Text) / 8

        GroupBox6.Height = 118
        With GroupWinSize
            .Left = 16
            .Top = 135
            .Visible = True
        End With

        PictureBox1.Image = My.Resources.Pic_開窗蓋盒
        GroupBoxEarStyle.Visible = False
        GroupBoxTon1.Visible = False
        GroupBoxStyle.Visible = False
        ' Must be set before 分析 runs, because 計算A returns at once while InitFlage is False.
        InitFlage = True

        分析()

    End Sub


    ''' <summary>
    ''' Needs the fields filled by 計算A before 開窗蓋盒 and the imposition can run, so the order of calls
    ''' here matters; any exception is shown in a message box and drawing stops.
    ''' </summary>
    Public Overrides Sub 開始繪製()
        If OpenCorelDraw() = False Then
            Exit Sub
        End If
        Try
            Dim pW As Single
            Dim pH As Single
            pW = 0.0
            pH = 0.0
            Me.WindowState = FormWindowState.Minimized

            計算A(Val(labModel_W.Text), Val(labModel_H.Text), pW, pH, Lin1, Paper1, True)

            ' 計算A has just run with isPicture True, so the labels are untouched while Wid_Size,
            ' Heig_size, TurnTo_Flage and the panel fields are refreshed.
            Draw.Unit = cdrCentimeter
            Dim S3 As Object
            S3 = Draw.CreateDocument
            S3.Unit = cdrCentimeter

            S3.MasterPage.SetSize(Wid_Size, Heig_size)
            ' Every shape is drawn on this layer, and the imposition routines look up
            ' "Dstr_BoxGroup" by name on it.
            LR1 = S3.Pages(1).CreateLayer(My.Resources.尺寸台紙)
            寫說明文字(0.3, -1, SL * 10 & " X " & SW * 10 & " X " & SH * 10 & "mm  紙大: " & Val(LabPaperWd.Text) & " X " & Val(LabPaperHd.Text) & comPaperUnit.Text)

            開窗蓋盒()

            If TurnTo_Flage = True Then
                拼版轉向()
            Else
                拼版()
            End If

            ' The layer is locked only after imposition, because the duplicates are made on it.
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Editable = False


            '-----------------------------------------------------------------------------
            全螢幕預覽()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Returns Model_W * Model_H, or 0 when InitFlage is False or the window does not fit. The
    ''' parameters LIN1 and PAPER1 differ from the fields Lin1 and Paper1 only in case, so inside
    ''' this function they refer to the parameters and reach a caller's variables through ByRef.
    ''' </summary>
    Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, _
                     ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, _
                     ByVal isPicture As Boolean) As Integer
        If InitFlage = False Then
            Exit Function
        End If
        '=======設定變數
        SH = Val(txt_SizeDep.Text) / 10
        ' Text boxes hold millimetres and are divided by 10 to get cm. SW comes from the RL box
        ' and SL from the height box.
        SW = Val(txt_SizeRL.Text) / 10
        SL = Val(txt_SizeHieght.Text) / 10

        '!!!!!!注意這裡的當手動時，寬要打12.8的時候高要打到18=======================
        If Chk_AutoWindSize.Checked = False Then
            ' When the checkbox is unchecked, the window boxes are overwritten with the same
            ' proportions used at load.
            TextBoxSW.Text = Val(txt_SizeRL.Text) * 0.8
            TextBoxSL.Text = Val(txt_SizeHieght.Text) - (Val(txt_SizeRL.Text) * 0.2)
            TextBoxSR.Text = Val(TextBoxSW.Text) / 8
        End If

        SL1 = Val(TextBoxSL.Text) / 10 '要切的小孔高
        SW1 = Val(TextBoxSW.Text) / 10 '要切的小孔寬
        SRag = Val(TextBoxSR.Text) / 10 '小孔圓角大小

        Paper_Gap = Val(txtPaper_Gap.Text) / 10 '與紙邊空間

        ' An unmatched unit leaves Grip_Size at its previous value.
        Select Case bLabPrintUnit
            Case My.Resources.公分
                Grip_Size = Val(txtGrip_Size.Text)
            Case My.Resources.吋
                Grip_Size = 英吋轉公分(Val(txtGrip_Size.Text), 3)
            Case My.Resources.寸
                Grip_Size = 台寸轉公分(Val(txtGrip_Size.Text), 3)
        End Select

        Model_W = Model_W1
        Model_H = Model_H1
        Gap_W = Val(txtGap_W.Text) / 10
        Gap_H = Val(txtGap_H.Text) / 10
        AppraiseNumber = Val(txtAppraiseNumber.Text)

        ' The window needs at least 2 cm less than the panel in each direction. For example, width
        ' 12 allows a window up to 10, so 9.6 passes. On exit, every layout field keeps its value
        ' from the previous call.
        If SL1 > SL - 2 Or SW1 > SW - 2 Then '如果要切的小孔的高(寬)大於總高-2(總寬-2)話
            Exit Function
        End If

        ' Board thickness allowances in cm. If no button is checked, the previous A_Size and
        ' B_Size remain.
        If RadioButton1.Checked = True Then
            A_Size = 0.0
            B_Size = 0.1
        ElseIf RadioButton2.Checked = True Then
            A_Size = 0.15
            B_Size = 0.15
        ElseIf RadioButton3.Checked = True Then
            A_Size = 0.2
            B_Size = 0.2

        ElseIf RadioButton4.Checked = True Then
            A_Size = Val(TxtUserDefPaperDep.Text) / 10
            B_Size = Val(TxtUserDefPaperDep.Text) / 10

        End If

        ' Panels shrink by the thickness so the folded box closes. With SH=4 and B_Size=0.1:
        ' H1=3.9, H2=1.9, H3=0.95; with SW=12: W1=11.9, W2=11.8.
        H1 = SH - B_Size
        H2 = SH / 2 - B_Size
        H3 = H2 / 2

        W1 = SW - B_Size '全
        W2 = SW - (B_Size * 2)

        ' Int truncates to whole cm. SL=18 gives Ld=6 and Ld2=6; SL=17 gives Ld=5 and Ld2=6.
        Ld = Int(SL / 3) '內中分的三分之一
        Ld2 = (SL - Ld) / 2
        '------------------

        If SH >= 10 Then
            ' Deeper boxes get a smaller fraction of the depth; for example, SH=4 gives 2.8 and
            ' SH=12 gives 4.2.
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
        InsertSize = 取得糊邊尺寸(SH)
        ' Caps keep the ear below half the panel width less 0.2 and no taller than half of SH +
        ' InsertSize.
        If EarSize >= SW / 2 Then EarSize = (SW / 2) - 0.2
        If EarSize > (SH + InsertSize) / 2 Then EarSize = (SH + InsertSize) / 2

        UseCommon_distance = SH + InsertSize '除糊邊之外


        ' Sum of every panel left to right plus the glue flap. With the example values it is 46.45
        ' + InsertSize.
        SingModel_Wd = H3 + H2 + SW + SH + W1 + H1 + W2 + InsertSize

        singModel_Hd = ((SH + InsertSize) * 2) + SL


        Wid_Size = (SingModel_Wd * Model_W) + (Gap_W * (Model_W - 1))
        ' Each joint between rows subtracts UseCommon_distance because neighbouring rows overlap
        ' by that much.
        Heig_size = (singModel_Hd * Model_H) + (Gap_H * (Model_H - 1)) - (UseCommon_distance * (Model_H - 1))


        ' The sheet is kept wider than tall, and TurnTo_Flage records whether the grid must be
        ' drawn turned.
        If Heig_size > Wid_Size Then
            Dim tmp = Heig_size
            Heig_size = Wid_Size
            Wid_Size = tmp
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If

        ' Piece origin: Ax(0) sits at the right end of the body before the glue flap, and Ay(0) is
        ' raised by SH + InsertSize + Paper_Gap. This puts the lowest flap at Paper_Gap + B_Size
        ' above the page edge.
        MoveX = SingModel_Wd - InsertSize + Paper_Gap
        Movey = -(SH + InsertSize) - Paper_Gap

        ' Paper gap is added on both sides; the height gets one gap, a 0.5 allowance and the grip.
        Wid_Size = Wid_Size + (Paper_Gap * 2)
        Heig_size = Heig_size + Paper_Gap + 0.5

        Heig_size = Heig_size + Grip_Size '加咬口
        If ChkTonToGrp.Checked = True Then
            Heig_size = Heig_size - 0.5
        End If

        ' Sizes are only reported when not drawing. An unknown unit falls through to the 台寸
        ' conversion.
        If isPicture = False Then
            pmw = Wid_Size
            pmh = Heig_size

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
            ' Sheets are rounded up: 1250 copies at 2 per sheet is 625 sheets.
            Dim 張數 As Double = AppraiseNumber / (Model_W * Model_H)
            If 張數 <> Int(張數) Then
                張數 = Int(張數) + 1
            End If

            ' Splits sheets into 500-sheet lots: 625 gives LabPaper=125 and labLin=1.
            LabPaper.Text = Int(張數 Mod 500)
            If 張數 >= 500 Then
                labLin.Text = (張數 - Val(LabPaper.Text)) / 500
            Else
                labLin.Text = 0
            End If
            LIN1 = Val(labLin.Text)
            PAPER1 = Val(LabPaper.Text)

        End If

        計算A = (Model_W * Model_H)

    End Function

    ''' <summary>
    ''' Places Model_W columns by Model_H rows. Every copy duplicates the original "Dstr_BoxGroup",
    ''' so DiX and DiY are measured from the original piece.
    ''' </summary>
    Public Sub 拼版()
        Dim PModel_H As Integer
        Dim DiX As Single = 0.0
        Dim DiY As Single = 0.0
        For PModel_W As Integer = 1 To Model_W
            ' Both first branches set DiX to 0; PModel_H is still 0 on the first pass.
            If PModel_W = 1 And PModel_H = 1 Then
                DiX = 0
            ElseIf PModel_W = 1 Then
                DiX = 0
            Else
                DiX = DiX + SingModel_Wd + Gap_W
            End If
            DiY = 0
            For PModel_H = 1 To Model_H
                If PModel_H = 1 Then
                    ' Column 1, row 1 is the original itself and is not duplicated.
                    If PModel_W > 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & PModel_W
                        S1.Move(DiX, DiY)
                    End If
                Else
                    ' Row step of singModel_Hd + Gap_H - UseCommon_distance matches the overlap
                    ' taken out of Heig_size in 計算A.
                    DiY = DiY + singModel_Hd + Gap_H - UseCommon_distance
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & PModel_W

                    ' Even rows are turned 180 degrees.
                    If PModel_H Mod 2 <> 1 Then
                        S1.Rotate(180.0)
                    End If
                    S1.Move(DiX, DiY)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Used when 計算A swapped the sheet sizes. The original is turned -90 degrees first, so all
    ''' duplicates inherit that turn.
    ''' </summary>
    Public Sub 拼版轉向()
        Dim DiY As Single = 0.0
        Dim DiX As Single = 0.0
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        S1.Rotate(-90.0)
        ' Shifts the turned piece by half the difference between the single-piece height and
        ' width.
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        For PModel_H As Integer = 1 To Model_H
            If PModel_H = 1 Then
                DiY = 0
            Else
                DiY = DiY + singModel_Hd - UseCommon_distance + Gap_H
            End If

            If PModel_H = 1 Then
                DiX = 0
            End If

            DiX = 0
            For PModel_W As Integer = 1 To Model_W
                If PModel_H = 1 Then
                    If PModel_W <> 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & PModel_H
                        DiX = DiX + SingModel_Wd + Gap_W
                        ' Arguments are swapped on purpose: DiY, the row step, moves copies
                        ' horizontally, and DiX, the column step, moves them vertically.
                        S1.Move(DiY, DiX)
                    End If
                Else
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & PModel_H
                    ' Even rows get an extra 180-degree turn, as in 拼版.
                    If PModel_H Mod 2 = 0 Then
                        S1.Rotate(180.0)
                    End If
                    If PModel_W > 1 Then DiX = DiX + SingModel_Wd + Gap_W
                    S1.Move(DiY, DiX)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Draws one piece. The cut curve runs from Ax(1) leftwards along the bottom edge, up the
    ''' tongue side over a height of SL, back right along the top edge, and out to the glue flap.
    ''' The window and the slot are added as separate shapes.
    ''' </summary>
    Public Sub 開窗蓋盒()
        '-------------------------------------------


        Ax(0) = MoveX : Ay(0) = -Movey

        ' Ax(1) is the lower right corner of the W2 panel.
        Ax(1) = Ax(0) : Ay(1) = Ay(0) '主線

        Ax(2) = Ax(1) : Ay(2) = Ay(1) - H1

        '-------------------------------------------------------------------------------------
        Ax(4) = Ax(2) : Ay(4) = Ay(2) - InsertSize '糊邊
        ' Bottom edge going left: W2, H1, W1, SH, SW, then H2 to the tongue side.
        Ax(8) = Ax(1) - W2 : Ay(8) = Ay(1)

        Ax(7) = Ax(8) : Ay(7) = Ay(8) - H1
        ' Notch points sit A_Size in from a fold and A_Size / 2 off the edge. They are the ends of
        ' the short creases drawn in Kline.
        Ax(9) = Ax(8) - A_Size : Ay(9) = Ay(8) + (A_Size / 2)

        Ax(13) = Ax(8) - H1 : Ay(13) = Ay(8)

        Ax(12) = Ax(13) + A_Size : Ay(12) = Ay(13) + (A_Size / 2)
        Ax(14) = Ax(13) - W1 : Ay(14) = Ay(13)

        Ax(15) = Ax(14) - A_Size : Ay(15) = Ay(14) + (A_Size / 2)
        Ax(19) = Ax(14) - SH : Ay(19) = Ay(14)

        Ax(18) = Ax(19) + A_Size : Ay(18) = Ay(19) + (A_Size / 2)
        Ax(20) = Ax(19) - SW : Ay(20) = Ay(19)

        Ax(21) = Ax(20) - H2 : Ay(21) = Ay(20)
        ' Tongue side: Ld2 of straight edge, a tongue of length Ld standing out by H3, and another
        ' Ld2, for a total of SL.
        Ax(22) = Ax(21) : Ay(22) = Ay(21) + (Ld2)
        Ax(23) = Ax(22) - H3 : Ay(23) = Ay(22)
        Ax(27) = Ax(22) : Ay(27) = Ay(22) + Ld

        Ax(25) = Ax(27) - H3 : Ay(25) = Ay(27)
        Ax(26) = Ax(27) - H3 : Ay(26) = Ay(27)
        Ax(28) = Ax(27) : Ay(28) = Ay(27) + Ld2

        ' Top edge mirrors the bottom: Ax(29)=Ax(20), Ax(30)=Ax(19), and so on, ending with
        ' Ax(47)=Ax(1).
        Ax(29) = Ax(28) + H2 : Ay(29) = Ay(28)
        Ax(30) = Ax(29) + SW : Ay(30) = Ay(29)
        Ax(31) = Ax(30) + A_Size : Ay(31) = Ay(30) - (A_Size / 2)

        Ax(35) = Ax(30) + SH : Ay(35) = Ay(30)
        Ax(34) = Ax(35) - A_Size : Ay(34) = Ay(35) - (A_Size / 2)

        Ax(36) = Ax(35) + W1 : Ay(36) = Ay(35)
        Ax(37) = Ax(36) + A_Size : Ay(37) = Ay(36) - (A_Size / 2)

        Ax(40) = Ax(36) + H1 : Ay(40) = Ay(36)
        Ax(41) = Ax(40) : Ay(41) = Ay(40) + H1

        Ax(43) = Ax(41) : Ay(43) = Ay(41) + InsertSize

        Ax(51) = Ax(40) - A_Size : Ay(51) = Ay(35) - (A_Size / 2)

        Ax(47) = Ax(40) + W2 : Ay(47) = Ay(40)
        Ax(48) = Ax(47) + InsertSize : Ay(48) = Ay(47)

        Ax(46) = Ax(47) : Ay(46) = Ay(47) + H1

        Ax(44) = Ax(46) : Ay(44) = Ay(46) + InsertSize

        ' crv is shared state; the helper calls up to CopyAssign build it up. sX starts as a
        ' zero-length line at Ax(1).
        crv = Draw.ActiveDocument.CreateCurve

        sX = Draw.ActiveLayer.CreateLineSegment(Ax(1), Ay(1), Ax(1), Ay(1))


        ' UP_lid1 passes back its crease endpoints in Kline_X/Kline_Y; they are copied out before
        ' the next UP_lid1 call reuses them.
        UP_lid1(Ax(1), Ay(1), W2, H1, InsertSize, 0.0, 1, Kline_X, Kline_Y)
        KLineX(1) = Kline_X(1) : KLineY(1) = Kline_Y(1)
        KLineX(2) = Kline_X(2) : KLineY(2) = Kline_Y(2)

        BoxEarNew1(Ax(8), Ay(8), EarSize, H1, A_Size, B_Size, 2, 0)
        LineGO1(Ax, Ay, 13, 14, 0)

        BoxEarNew1(Ax(14), Ay(14), EarSize, SH, A_Size, B_Size, 3, 0)
        LineGO1(Ax, Ay, 19, 22, 0)

        左右方形舌扣(Ax(22), Ay(22), Ld, H3, 2)
        LineGO1(Ax, Ay, 27, 30, 0)

        BoxEarNew1(Ax(30), Ay(30), EarSize, SH, A_Size, B_Size, 1, 0)
        LineGO1(Ax, Ay, 35, 36, 0)

        BoxEarNew1(Ax(36), Ay(36), EarSize, H1, A_Size, B_Size, 6, 0)
        UP_lid1(Ax(40), Ay(40), W2, H1, InsertSize, 0.0, 0, Kline_X, Kline_Y)
        KLineX(3) = Kline_X(1) : KLineY(3) = Kline_Y(1)
        KLineX(4) = Kline_X(2) : KLineY(4) = Kline_Y(2)

        PastSide(Ax(47), Ay(47), SL, InsertSize, "R")

        ' Window centred in the W2 panel: W2=11.8 and SW1=9.6 give an inset of 1.1; SL=18 and
        ' SL1=15.6 give 1.2.
        S1 = 圓角方框(Ax(8) + ((W2 - SW1) / 2), Ay(8) + ((SL - SL1) / 2), SW1, SL1, SRag)

        單線插孔(Ax(36) + (H1 / 2), Ay(27) + B_Size, Ld + (B_Size * 2), B_Size, 0.0)


        ' Cut line must be committed and named before Kline, which reassigns crv and sX.
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        sX.Name = "Dstr_BoxTM_Line"
        sX.Selected = True

        SetOutLineColor(0, sX)
        Kline()

        ' Groups cut lines, creases and window under "Dstr_BoxGroup", the name both imposition
        ' routines look up.
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), S1)

        S1 = Draw.ActiveSelection.Group :          S1.Name = "Dstr_BoxGroup" : Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()

    End Sub

    ''' <summary>
    ''' Draws all creases into a fresh crv and sX with outline colour 1, which is separate from the
    ''' colour-0 cut line.
    ''' </summary>
    Public Sub Kline()

        ' Vertical folds join matching top and bottom points, which share x, so each is SL long.
        Kx(1) = Ax(29) : Ky(1) = Ay(29)
        Kx(2) = Ax(20) : Ky(2) = Ay(20)
        crv = Draw.ActiveDocument.CreateCurve
        sX = Draw.ActiveLayer.CreateLineSegment(Kx(1), Ky(1), Kx(1), Ky(1))
        LineGO1(Kx, Ky, 1, 2, 1)

        Kx(3) = Ax(30) : Ky(3) = Ay(30)
        Kx(4) = Ax(19) : Ky(4) = Ay(19)
        LineGO1(Kx, Ky, 3, 4, 1)

        Kx(5) = Ax(35) : Ky(5) = Ay(35)
        Kx(6) = Ax(14) : Ky(6) = Ay(14)
        LineGO1(Kx, Ky, 5, 6, 1)

        Kx(7) = Ax(36) : Ky(7) = Ay(36)
        Kx(8) = Ax(13) : Ky(8) = Ay(13)
        LineGO1(Kx, Ky, 7, 8, 1)

        Kx(9) = Ax(40) : Ky(9) = Ay(40)
        Kx(10) = Ax(8) : Ky(10) = Ay(8)
        LineGO1(Kx, Ky, 9, 10, 1)

        Kx(11) = Ax(47) : Ky(11) = Ay(47)
        Kx(12) = Ax(1) : Ky(12) = Ay(1)
        LineGO1(Kx, Ky, 11, 12, 1)


        '---------------------------------------------

        Kx(21) = Ax(31) : Ky(21) = Ay(31)
        ' Horizontal creases across the SH and H1 panels are inset A_Size at each end and shifted
        ' A_Size / 2 off the edge. Across the W2 panels they run edge to edge.
        Kx(22) = Ax(34) : Ky(22) = Ay(34)
        LineGO1(Kx, Ky, 21, 22, 1)

        Kx(23) = Ax(37) : Ky(23) = Ay(37)
        Kx(24) = Ax(51) : Ky(24) = Ay(51)
        LineGO1(Kx, Ky, 23, 24, 1)

        Kx(25) = Ax(40) : Ky(25) = Ay(40)
        Kx(26) = Ax(47) : Ky(26) = Ay(47)
        LineGO1(Kx, Ky, 25, 26, 1)

        Kx(27) = Ax(18) : Ky(27) = Ay(18)
        Kx(28) = Ax(15) : Ky(28) = Ay(15)
        LineGO1(Kx, Ky, 27, 28, 1)

        Kx(29) = Ax(12) : Ky(29) = Ay(12)
        Kx(30) = Ax(9) : Ky(30) = Ay(9)
        LineGO1(Kx, Ky, 29, 30, 1)

        Kx(31) = Ax(8) : Ky(31) = Ay(8)
        Kx(32) = Ax(1) : Ky(32) = Ay(1)
        LineGO1(Kx, Ky, 31, 32, 1)


        ' Lid creases come from the endpoints that UP_lid1 returned in 開窗蓋盒.
        LineGO1(KLineX, KLineY, 1, 2, 1)
        LineGO1(KLineX, KLineY, 3, 4, 1)


        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        sX.Name = "Dstr_Boxk_Line"
        SetOutLineColor(1, sX)

    End Sub

End Class
