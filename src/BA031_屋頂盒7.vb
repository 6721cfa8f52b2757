''' <summary>
''' Builds the die-line for a gable-roof box and tiles copies of it onto one page in a drawing
''' document. 計算A reads the form's millimetre sizes and converts them to centimetres. From them it
''' derives the roof, lid and flap sizes, the page size for a Model_W by Model_H grid, and the sheet
''' count. 開始繪製 runs 計算A first, creates a page of that size, then calls 屋頂盒繪製 and either 拼版 or 拼版轉向.
''' 屋頂盒繪製 draws the cut outline and, through K線, the crease lines, and groups them under the name
''' Dstr_BoxGroup. The tiling methods duplicate that group by name. The drawing methods read the
''' fields 計算A leaves behind, and the helper methods all append to the shared curve crv.
''' </summary>
Public Class BA031_屋頂盒7
    ''' <summary>
    ''' Anchor points of the cut outline, relative to the base line at AY(0). Indices 0 to 13 are
    ''' filled by 屋頂盒繪製 and read again by K線.
    ''' </summary>
    Dim AX(50) As Single
    Dim AY(50) As Single
    Dim Ply As Single
    Dim SX As Object
    Dim SD As Single
    Dim MoveX As Single
    Dim MoveY As Single
    Dim wid_size As Single
    Dim heig_size As Single
    Dim InsertSize As Single
    ''' <summary>
    ''' Slanted length of each roof panel, from the base line to the ridge.
    ''' </summary>
    Dim HD As Single
    ''' <summary>
    ''' Vertical rise of the roof gable, 0.6 × SD, which is where the gable apex and the crease
    ''' diagonals meet.
    ''' </summary>
    Dim Mh As Single
    Dim TW As Single
    Dim AppraiseNumber As Long
    Dim Gap_W As Single
    Dim Gap_H As Single
    Dim Paper_Gap As Single
    Dim Grip_Size As Single
    Dim Model_W As Integer
    Dim Model_H As Integer
    '--給旋轉功能用---------------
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
    '-----------------------------
    Dim TurnTo_Flage As Boolean
    ''' <summary>
    ''' Size of one box's die-line. 拼版 and 拼版轉向 use it as the step between copies.
    ''' </summary>
    Dim SingModel_Wd As Single
    Dim singModel_Hd As Single
    ''' <summary>
    ''' Height by which vertically adjacent copies overlap, HD + Wt. It is subtracted once per extra
    ''' row, both in the page height and in the tiling step.
    ''' </summary>
    Dim UseCommon_distance As Single
    '--紙 及 淋尺寸-------
    Dim LinNum1 As Single
    Dim PaperNum1 As Single
    Dim Lin2(230) As Single
    Dim Paper2(230) As Single
    '----------
    Dim W3A As Single = 0
    ''' <summary>
    ''' Fills in default sizes in millimetres and sets InitFlage. Until InitFlage is set, 計算A
    ''' returns 0 and changes nothing.
    ''' </summary>
    Private Sub BA031_屋頂盒_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.屋頂盒
        PictureBox1.Image = My.Resources.PIC_屋頂盒平面圖
        txt_SizeRL.Text = 80
        txt_SizeDep.Text = 150
        txt_SizeHieght.Text = 60
        TxtUserDefPaperDep.Text = 2
        '--設定Frame是否顯示------------
        GroupBoxStyle.Visible = False
        GroupBoxTon1.Visible = False
        GroupBoxEarStyle.Visible = False
        '-------------------------
        InitFlage = True
        Call 分析()
    End Sub
    ''' <summary>
    ''' Returns the number of boxes per sheet. When isPicture is False it also returns the page size
    ''' in the selected unit, plus the ream and sheet counts, through the ByRef parameters.
    ''' </summary>
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer
        計算A = 0
        If InitFlage = False Then
        Else
            '--紙分析-----------
            SH = Val(txt_SizeDep.Text) / 10
            SW = Val(txt_SizeRL.Text) / 10
            SD = Val(txt_SizeHieght.Text) / 10
            Ply = 0.1
            TW = SW * 0.25 'T舌片=100*0.25=25
            Mh = SD * 0.6 '上蓋去掉T舌片高:Mh=60*0.6=36
            Dim HalfD As Single = SD / 2
            ' HD is the hypotenuse of the rise Mh and half of SD. With SD = 6: sqrt(3.6² + 3²) ≈
            ' 4.686, so Ht ≈ 0.543.
            HD = Math.Sqrt((Mh * Mh + HalfD * HalfD))
            Dim Ht As Single = (HD - Mh) / 2
            ' Wt comes from Ht through Math.Tan(90) and is added to the single-box height and to
            ' the row overlap.
            Dim Wt As Single = Math.Abs(Ht / Math.Tan(90))
            InsertSize = 取得糊邊尺寸(SW)
            '---塊蓋耳A1設定---------------------
            If RadioButton1.Checked = True Then '薄
                A_Size = 0
                B_Size = 0.1
            ElseIf RadioButton2.Checked = True Then '中
                A_Size = 0.15
                B_Size = 0.15
            ElseIf RadioButton3.Checked = True Then '改為0.2公分
                A_Size = 0.2
                B_Size = 0.2
            ElseIf RadioButton4.Checked = True Then '使用者定義
                A_Size = Val(TxtUserDefPaperDep.Text) / 10
                B_Size = Val(TxtUserDefPaperDep.Text) / 10
            End If

            '-------------------------------
            wid_size = (SW + SD) * 2 + InsertSize + 2
            heig_size = SH + SD + InsertSize + HD + HD + InsertSize + 2

            ' Unless auto sizing is on, the window boxes are refilled from the inputs. With width
            ' 80 and height 60: SW box = 64, SL box = 60 − 16 = 44, SR box = 8.
            If Chk_AutoWindSize.Checked = False Then
                TextBoxSW.Text = Val(txt_SizeRL.Text) * 0.8
                TextBoxSL.Text = Val(txt_SizeHieght.Text) - (Val(txt_SizeRL.Text) * 0.2)
                TextBoxSR.Text = Val(TextBoxSW.Text) / 8
            End If

            Paper_Gap = Val(txtPaper_Gap.Text) / 10
            '--取得鑽子單位------------------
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
            '-------------------------------
            Ply = 0.1
            ' W1 is half the difference between SD and SW. R1 = W1 / SH is used as an angle in
            ' radians, doubled for R2 and doubled again for R3, to give the sine and cosine
            ' projections below.
            W1 = (SD - SW) / 2
            R1 = W1 / SH
            R2 = R1 * 2
            R3 = R2 * 2
            H1 = Math.Sin(R2) * SW
            H2 = Math.Sin(R2) * SD
            Ha1 = Math.Sin(R3) * SW
            Ha2 = Math.Sin(R3) * SD
            W2 = SW * Math.Cos(R2)
            W3 = SD * Math.Cos(R2)
            W3A = SD * Math.Cos(R3)

            '-----本函式預設為推入式----------
            SingModel_Wd = (SW + SD) * 2 + InsertSize
            ' A single box spans the body SH, the bottom flaps SD + InsertSize, and two roof
            ' lengths plus Wt.
            singModel_Hd = SH + SD + InsertSize + HD * 2 + Wt
            UseCommon_distance = HD + Wt
            wid_size = (SingModel_Wd * Model_W) + (Gap_W * (Model_W - 1))
            ' Rows share UseCommon_distance. For 3 rows with Hd = 40, Gap_H = 0.5 and overlap 5:
            ' 120 + 1 − 10 = 111.
            heig_size = (singModel_Hd * Model_H) + (Gap_H * (Model_H - 1)) - (UseCommon_distance * (Model_H - 1))

            Dim temp As Single
            ' Keeps the longer side as the page width; the drawing is turned 90 degrees later to
            ' match.
            If heig_size > wid_size Then
                temp = heig_size
                heig_size = wid_size
                wid_size = temp
                TurnTo_Flage = True
            Else
                TurnTo_Flage = False
            End If
            MoveY = singModel_Hd - (SW * 2)
            MoveX = SD + SD + W1
            ' Adds the paper gap on both sides of the width but on one side of the height, plus
            ' 0.5 and the gripper margin to the height.
            wid_size = wid_size + (Paper_Gap * 2)
            heig_size = heig_size + Paper_Gap + 0.5
            heig_size = heig_size + Grip_Size
            If ChkTonToGrp.Checked = True Then heig_size = heig_size - 0.5
            If isPicture = False Then
                pmw = wid_size
                pmh = heig_size
                ' Converts the centimetre page size to the display unit. Any unit not matched
                ' falls back to the 台寸 conversion.
                Select Case bLabPrintUnit
                    Case My.Resources.公分
                        pmw = wid_size
                        pmh = heig_size
                    Case My.Resources.吋
                        pmw = 公分轉英吋(wid_size, 3)
                        pmh = 公分轉英吋(heig_size, 3)
                    Case My.Resources.寸
                        pmw = 公分轉台寸(wid_size, 3)
                        pmh = 公分轉台寸(heig_size, 3)
                    Case Else
                        pmw = 公分轉台寸(wid_size, 3)
                        pmh = 公分轉台寸(heig_size, 3)
                End Select
                Dim 張數 As Double
                ' Rounds the sheet count up to a whole sheet. For example, 1000 / (2 * 3) = 166.67
                ' gives 167, and 166.04 gives 167 too.
                張數 = AppraiseNumber / (Model_W * Model_H)
                If 張數 <> Int(張數) Then
                    張數 = Int(張數) + 1
                End If
                ' The count is split into reams of 500 and loose sheets. For 1167 sheets: LabPaper
                ' = 167 and labLin = (1167 − 167) / 500 = 2.
                LabPaper.Text = Int(張數 Mod 500)
                If 張數 >= 500 Then
                    labLin.Text = (張數 - Val(LabPaper.Text)) / 500
                Else
                    labLin.Text = 0
                End If
                LIN1 = Val(labLin.Text)
                PAPER1 = Val(LabPaper.Text)
            End If
            計算A = Model_W * Model_H
        End If
    End Function

    ''' <summary>
    ''' Draws one box at the page's lower left onto the 尺寸台紙 layer. It needs 計算A to have set SW, SH,
    ''' SD, A_Size and B_Size first.
    ''' </summary>
    Public Sub 屋頂盒繪製()
        Ply = 0.1
        ' Repeats the derivation in 計算A. Both must stay identical, or the drawn outline will not
        ' match the page size and tiling offsets. EarSize uses the A_Size set by the last 計算A call.
        TW = SW * 0.25 'T舌片=100*0.25=25
        Mh = SD * 0.6 '上蓋去掉T舌片高:Mh=60*0.6=36
        Dim HalfD As Single = SD / 2
        HD = Math.Sqrt((Mh * Mh + HalfD * HalfD))
        Dim Ht As Single = (HD - Mh) / 2
        Dim Wt As Single = Math.Abs(Ht / Math.Tan(90))
        InsertSize = 取得糊邊尺寸(SW)
        ' The bottom ear is half the panel width, but never more than SH − A_Size. With SW = 8 and
        ' SH = 15 it stays 4; with SH = 3 and A_Size = 0.15 it becomes 2.85.
        Dim EarSize As Single = (SW / 2)
        If EarSize > SH - A_Size Then EarSize = SH - A_Size
        ' MoveX leaves a 1 cm margin. MoveY raises the base line so the bottom flaps, which reach
        ' SH + SD + InsertSize below it, stay on the page. This overrides the MoveX and MoveY set in 計算A.
        MoveY = (SH + SD + InsertSize + 1)
        MoveX = 1


        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()

        ' Panels run left to right with widths SD, SW, SD, SW, followed by the glue flap. The body
        ' lies below AY(0), down to AY(0) − SH, and the roof lies above it.
        AX(0) = MoveX '--左下
        AY(0) = MoveY
        AX(1) = AX(0) '--底部
        AY(1) = AY(0) + HD
        AX(3) = AX(0) + SD
        AY(3) = AY(0) + HD
        AX(4) = AX(3) + SW
        AY(4) = AY(3)
        AX(5) = AX(4) + SD
        AY(5) = AY(4)
        AX(6) = AX(0) + SD + SW + SD + SW
        AY(6) = AY(0) + HD
        AX(7) = AX(0)
        AY(7) = AY(0)

        ' Points 8 to 11 mark the bottom edge of the body, from which the bottom flaps hang.
        AX(8) = AX(0) '下蓋一
        AY(8) = AY(0) - SH

        AX(9) = AX(0) + SD + SW
        AY(9) = AY(0) - SH

        AX(10) = AX(0) + SD + SW + SD
        AY(10) = AY(0) - SH

        AX(11) = AX(0) + SD + SW + SD + SW
        AY(11) = AY(0) - SH
        '--舌扣一-------------------------------------
        AX(12) = AX(0) + SD + SW + SD + ((SW - TW) / 2)
        AY(12) = AY(0) + HD + HD

        '--舌扣一-插孔---------------------------------
        AX(13) = AX(0) + SD + ((SW - TW) / 2)
        AY(13) = AY(0)

        ' crv collects every subpath. SX is a zero-length line whose curve is replaced by crv at
        ' the end, so the whole outline becomes one shape.
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        LineGO1(AX, AY, 0, 1, 0)

        '--蓋耳朵-1-----------------------------------------
        Call 屋頂上蓋耳朵(AX(0), AY(0), SW, SD, SH)

        LineGO1(AX, AY, 3, 4, 0)
        '--蓋耳朵-2-----------------------------------------
        Call 屋頂上蓋耳朵(AX(4), AY(0), SW, SD, SH)

        '--上蓋及黏貼邊 --------------------------------------
        Call 上蓋(AX(5), AY(5), SW, HD)
        Call 黏貼邊(AX(6), AY(6), InsertSize, SH + HD)
        '-------------------------------------------
        LineGO1(AX, AY, 7, 8, 0)
        ' Ears on the bottom flaps of both SD panels. The last two numeric arguments select the
        ' variant drawn.
        BoxEarNew2(AX(8) + SD, AY(8), EarSize, SD, A_Size, B_Size, 2, 0)
        Call UP_lid1(AX(9), AY(9), SW, SD, InsertSize, 0, 1, Kline_X, Kline_Y)
        BoxEarNew2(AX(9) + SD, AY(9), EarSize, SD, A_Size, B_Size, 3, 0)

        LineGO1(AX, AY, 10, 11, 0)


        Call 舌扣一(AX(12), AY(12), TW, (TW * 0.2), B_Size, 1)

        Call 舌扣插孔(AX(13), AY(13), TW, B_Size, 0)
        '-----------------------------------------------

        '-----------------------------------------------------------------
        SX.Curve.CopyAssign(crv)  '依照圖形座標製作一條曲線到ＳＸ
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_BoxTM_Line"
        SX.Selected = True
        SetOutLineColor(0, SX)
        SX.Selected = False
        Call K線()

        ' Groups the outline and the creases under Dstr_BoxGroup. The tiling methods find the
        ' group by this exact name.
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"))

        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"

        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()

    End Sub
    ''' <summary>
    ''' Draws a V-shaped gable edge as two curves across width D. Both outer ends are Hb above Y and
    ''' the apex is 0.6 × D above Y. With D = 6, the points are (x, 4.686), (x + 3, 3.6) and (x + 6,
    ''' 4.686), measured from Y.
    ''' </summary>
    Public Sub 屋頂上蓋耳朵(ByVal x As Single, ByVal Y As Single, ByVal W As Single, ByVal D As Single, ByVal H As Single)
        Dim ear(20) As Single
        Dim ear1(20) As Single
        ' These locals shadow the fields HD, Ha1 and W1, so drawing an ear leaves the class values
        ' unchanged.
        Dim HD As Single = D * 0.6
        Dim Ha1 As Single = D / 2
        Dim Hb As Single = Math.Sqrt((HD * HD + Ha1 * Ha1))
        Dim Gd As Single = (Hb - HD) / 2
        Dim W1 As Single = Math.Abs(Gd / Math.Tan(90))
        ear(0) = x
        ear1(0) = Y
        ear(1) = ear(0)
        ear1(1) = ear1(0) + Hb
        ear(2) = ear(1) + Ha1
        ear1(2) = ear1(0) + HD
        ear(3) = ear(2) + Ha1
        ear1(3) = ear1(1)
        ' Control points sit halfway along each side and offset by Gd near the apex, which gives
        ' the curves a rounded apex.
        crv.CreateSubPath(ear(1), ear1(1)).AppendCurveSegment2(ear(2), ear1(2), ear(1) + (Ha1 / 2), ear1(1), ear(2) - W1, ear1(2) + Gd)
        crv.CreateSubPath(ear(2), ear1(2)).AppendCurveSegment2(ear(3), ear1(3), ear(2) + W1, ear1(2) + Gd, ear(3) - (Ha1 / 2), ear1(3))

    End Sub


    ''' <summary>
    ''' Draws the fold lines as a second shape named Dstr_Boxk_Line, using outline colour index 1
    ''' where the cut outline uses 0. It reads AX and AY, so it must run after 屋頂盒繪製 has filled
    ''' them.
    ''' </summary>
    Public Sub K線()
        Dim KX(50) As Single
        Dim KY(50) As Single
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))

        '-----------------------------------------------------------------

        KX(1) = AX(0)
        KY(1) = AY(0)

        KX(2) = KX(1) + SD
        KY(2) = KY(1)
        LineGO1(KX, KY, 1, 2, 1)

        KX(3) = AX(0)
        KY(3) = AY(0)

        ' The gable diagonals go from the base corners of the first SD panel up to its midpoint at
        ' height Mh. That is the apex height of the ears in 屋頂上蓋耳朵.
        KX(4) = KX(3) + (SD / 2)
        KY(4) = KY(3) + Mh
        LineGO1(KX, KY, 3, 4, 1)

        KX(5) = KX(4)
        KY(5) = KY(4)

        KX(6) = KX(2)
        KY(6) = KY(1)
        LineGO1(KX, KY, 5, 6, 1)

        KX(7) = KX(6)
        KY(7) = KY(6)
        ' The base crease on the first SW panel stops on both sides of a TW-wide gap, where the
        ' tongue slot is cut.
        KX(8) = KX(7) + (SW - TW) / 2
        KY(8) = KY(7)
        LineGO1(KX, KY, 7, 8, 1)

        KX(9) = KX(8) + TW
        KY(9) = KY(8)
        KX(10) = KX(7) + SW
        KY(10) = KY(9)
        LineGO1(KX, KY, 9, 10, 1)
        KX(11) = KX(10)
        KY(11) = KY(10)
        KX(12) = KX(11) + (SD / 2)
        KY(12) = KY(11) + Mh
        LineGO1(KX, KY, 11, 12, 1)

        KX(13) = KX(12)
        KY(13) = KY(12)
        KX(14) = KX(11) + SD
        KY(14) = KY(11)
        LineGO1(KX, KY, 13, 14, 1)

        KX(15) = KX(14)
        KY(15) = KY(14)

        KX(16) = KX(15) + SW
        KY(16) = KY(15)
        LineGO1(KX, KY, 15, 16, 1)
        KX(17) = KX(16)
        KY(17) = KY(16)

        ' Fold line of the glue flap along the roof-top edge.
        KX(18) = KX(17) + InsertSize
        KY(18) = KY(17)
        LineGO1(KX, KY, 17, 18, 1)

        KX(19) = AX(0)
        KY(19) = AY(0) - SH

        KX(20) = KX(19) + SD
        KY(20) = KY(19)
        LineGO1(KX, KY, 19, 20, 1)

        KX(21) = KX(20)
        KY(21) = KY(20)

        KX(22) = KX(21) + SW
        KY(22) = KY(21)
        LineGO1(KX, KY, 21, 22, 1)

        KX(23) = KX(22)
        KY(23) = KY(22)

        KX(24) = KX(23) + SD
        KY(24) = KY(23)
        LineGO1(KX, KY, 23, 24, 1)
        ' Vertical folds at each panel boundary: down by SH into the body and up by HD into the
        ' roof.
        KX(25) = AX(0) + SD
        KY(25) = AY(0)
        KX(26) = KX(25)
        KY(26) = KY(25) - SH
        LineGO1(KX, KY, 25, 26, 1)

        KX(27) = AX(0) + SD
        KY(27) = AY(0)
        KX(28) = KX(27)
        KY(28) = KY(27) + HD
        LineGO1(KX, KY, 27, 28, 1)

        KX(29) = AX(0) + SD + SW
        KY(29) = AY(0)
        KX(30) = KX(29)
        KY(30) = KY(29) - SH
        LineGO1(KX, KY, 29, 30, 1)

        KX(31) = AX(0) + SD + SW
        KY(31) = AY(0)
        KX(32) = KX(31)
        KY(32) = KY(31) + HD
        LineGO1(KX, KY, 31, 32, 1)

        KX(33) = AX(0) + SD + SW + SD
        KY(33) = AY(0)
        KX(34) = KX(33)
        KY(34) = KY(33) - SH
        LineGO1(KX, KY, 33, 34, 1)

        KX(35) = AX(0) + SD + SW + SD
        KY(35) = AY(0)
        KX(36) = KX(35)
        KY(36) = KY(35) + HD
        LineGO1(KX, KY, 35, 36, 1)

        KX(37) = AX(0) + SD + SW
        KY(37) = AY(0)
        KX(38) = KX(37) + SD
        KY(38) = KY(37)
        LineGO1(KX, KY, 37, 38, 1)

        KX(39) = AX(0) + SD + SW + SD
        KY(39) = AY(0) + HD
        KX(40) = KX(39) + SW
        KY(40) = KY(39)
        LineGO1(KX, KY, 39, 40, 1)

        KX(41) = AX(0) + SD + SW + SD + SW
        KY(41) = AY(0) + HD
        KX(42) = KX(41)
        KY(42) = AY(0)
        LineGO1(KX, KY, 41, 42, 1)

        KX(43) = KX(42)
        KY(43) = KY(42)

        KX(44) = KX(43)
        KY(44) = AY(0)
        LineGO1(KX, KY, 43, 44, 1)

        KX(45) = KX(44)
        KY(45) = KY(44)

        KX(46) = KX(45)
        KY(46) = AY(0) - SH
        LineGO1(KX, KY, 45, 46, 1)
        ' A crease 0.8 in from each side of the first SW panel, B_Size above the bottom flap's
        ' edge.
        KX(47) = AX(0) + SD + 0.8
        KY(47) = AY(0) - (SH + SD) + B_Size
        KX(48) = KX(47) + (SW - (0.8 * 2))
        KY(48) = KY(47)
        LineGO1(KX, KY, 47, 48, 1)

        SX.Curve.CopyAssign(crv)  '依照圖形座標製作一條曲線到ＳＸ
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_Boxk_Line"
        SX.Selected = True
        SetOutLineColor(1, SX)
    End Sub
    ''' <summary>
    ''' Draws the lid as an open outline W wide and H tall. Its rounded corners have size PH = 0.2H.
    ''' It leaves an unlined TH-wide gap in the top edge for the tongue. With W = 8 and H = 4.686:
    ''' TH = 2, PH ≈ 0.937 and PW = 3.
    ''' </summary>
    Public Sub 上蓋(ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single)
        Dim TX(20), TY(20) As Single
        Dim TH As Single = W * 0.25
        Dim PH As Single = H * 0.2
        Dim PW As Single = (W - TH) / 2

        TX(0) = X
        TY(0) = Y
        TX(1) = TX(0)
        TY(1) = TY(0) + H - PH
        TX(2) = TX(1) + PH
        TY(2) = TY(1) + PH
        TX(3) = TX(2) + PW - PH
        TY(3) = TY(2)
        TX(4) = TX(3) + TH
        TY(4) = TY(3)
        TX(5) = TX(4) + PW - PH
        TY(5) = TY(4)
        TX(6) = TX(5) + PH
        TY(6) = TY(5) - PH
        TX(7) = TX(6)
        TY(7) = TY(0)
        LineGO1(TX, TY, 0, 1, 0)
        ' Each corner is a curve whose control point is offset by PH along one edge, turning the
        ' square corner into a rounded one.
        crv.CreateSubPath(TX(1), TY(1)).AppendCurveSegment2(TX(2), TY(2), TX(1), TY(1) + PH, TX(2), TY(2))
        LineGO1(TX, TY, 2, 3, 0)
        LineGO1(TX, TY, 4, 5, 0)
        crv.CreateSubPath(TX(5), TY(5)).AppendCurveSegment2(TX(6), TY(6), TX(5) + PH, TY(5), TX(6), TY(6))
        LineGO1(TX, TY, 6, 7, 0)
    End Sub

    ''' <summary>
    ''' Draws the glue flap as a trapezoid W wide and H tall, tapering by 0.3W at both ends. For W =
    ''' 2 the outer edge is 0.6 shorter at each end.
    ''' </summary>
    Public Sub 黏貼邊(ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single)
        Dim GX(10), GY(10) As Single
        Dim W1 As Single = W * 0.3
        GX(0) = X
        GY(0) = Y
        GX(1) = GX(0) + W
        GY(1) = GY(0) - W1
        GX(2) = GX(1)
        GY(2) = GY(1) - (H - W1 - W1)
        GX(3) = GX(0)
        GY(3) = GY(0) - H
        LineGO1(GX, GY, 0, 3, 0)
    End Sub
    ''' <summary>
    ''' Runs the full sequence. 計算A must come first, because the page size, the single-box size and
    ''' TurnTo_Flage all come from it.
    ''' </summary>
    Public Overrides Sub 開始繪製()
        If OpenCorelDraw() = False Then Exit Sub
        Try
            Dim pw, pH As Single
            pw = 0
            pH = 0

            WindowState = FormWindowState.Minimized
            計算A(Val(labModel_W.Text), Val(labModel_H.Text), pw, pH, LinNum1, PaperNum1, True)

            Draw.Unit = cdrCentimeter

            Dim newDoc As Object
            newDoc = Draw.CreateDocument
            newDoc.Unit = cdrCentimeter
            ' wid_size and heig_size are already swapped for a turned layout and include the gaps
            ' and the gripper margin.
            newDoc.MasterPage.SetSize(wid_size, heig_size)
            LR1 = newDoc.Pages(1).CreateLayer(My.Resources.尺寸台紙)
            寫說明文字(0.3, -1, CStr(SD * 10) + " X " + CStr(SW * 10) + " X " + CStr(SH * 10) + "mm  紙大: " + CStr(RoundA(Val(LabPaperWd.Text), 2, 0)) + " X " + CStr(RoundA(Val(LabPaperHd.Text), 2, 0)) + comPaperUnit.Text)
            屋頂盒繪製()
            ' A swapped page needs the turned tiling, so that the grid fits the page as 計算A sized
            ' it.
            If TurnTo_Flage = True Then Call 拼版轉向() Else Call 拼版()
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Editable = False
            全螢幕預覽()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Places Model_W × Model_H copies. The group at the origin is the first cell, and every other
    ''' cell is a duplicate of it moved into place. Copies get a numbered name, so
    ''' Shapes("Dstr_BoxGroup") keeps finding the original.
    ''' </summary>
    Public Sub 拼版()
        Dim i As Integer
        Dim ii As Integer
        Try
            Dim M1, M2 As Single
            M1 = 0
            M2 = 0
            For i = 1 To Model_W
                If i = 1 And ii = 1 Then
                    M1 = 0
                Else
                    If i = 1 Then
                        M1 = 0
                    Else
                        ' Column offset: column 3 with Wd = 30 and Gap_W = 0.5 is 61.
                        M1 = (SingModel_Wd * (i - 1)) + (Gap_W * (i - 1))
                    End If
                End If
                M2 = 0

                For ii = 1 To Model_H
                    If ii = 1 Then
                        If i > 1 Then
                            ' In the first row, even-numbered columns are turned 180 degrees.
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                            S1.Name = "Dstr_BoxGroup" & i
                            If (i Mod 2) <> 1 Then
                                S1.Rotate(180.0)
                            End If
                            S1.Move(M1, M2)
                        End If
                    Else
                        ' Each row above the first moves up by one box height plus the gap, less
                        ' the shared overlap. In later rows, turning depends on the row number
                        ' only.
                        M2 = M2 + singModel_Hd + Gap_H - UseCommon_distance
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & i
                        If (ii Mod 2) <> 1 Then
                            S1.Rotate(180.0)
                        End If
                        S1.Move(M1, M2)
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Tiles for a page whose sides were swapped. The original group is turned −90 degrees and then
    ''' shifted by half the difference between single-box height and width, right on x and down on
    ''' y.
    ''' </summary>
    Public Sub 拼版轉向()
        Dim xPos As Single = 0
        Dim yPos As Single = 0
        Dim i As Integer
        Dim ii As Integer
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        S1.Rotate(-90.0)
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        For ii = 1 To Model_H
            If ii = 1 Then
                yPos = 0
            Else
                ' Absolute row offset: the same step as in 拼版, times (ii − 1).
                yPos = singModel_Hd * (ii - 1) - (UseCommon_distance * (ii - 1)) + Gap_H * (ii - 1)
            End If
            If ii = 1 Then
                xPos = 0
            End If
            xPos = 0
            For i = 1 To Model_W
                If ii = 1 Then
                    If i <> 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & ii
                        xPos = xPos + SingModel_Wd + Gap_W
                        ' The arguments are swapped because the layout is turned: the row offset
                        ' moves copies along x and the column offset moves them along y.
                        S1.Move(yPos, xPos)
                    End If
                Else
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & ii
                    ' From the second row on, odd-numbered rows (3, 5, …) are turned 180 degrees.
                    If (ii Mod 2) = 1 Then
                        S1.Rotate(180.0)
                    End If
                    If i > 1 Then
                        xPos = SingModel_Wd * (i - 1) + (Gap_W * (i - 1))
                    End If
                    S1.Move(yPos, xPos)
                End If
            Next
        Next
    End Sub
End Class
