''' <summary>
''' Works out the sheet layout for a box die line and draws it: a base panel with four corner ears,
''' a side panel with a tab on each side, two insert holes and a separate set of crease lines. 計算A
''' reads the millimetre entries into centimetre fields. From them it derives one piece's size, the
''' sheet size and whether the grid must be turned, and it reports sheet counts unless it is only
''' preparing a drawing. 開始繪製 runs 計算A, then 層疊盒繪製 to build one piece as the group Dstr_BoxGroup,
''' then 拼版 or 拼版轉向 to copy that group across the grid. The drawing methods share the point arrays,
''' crv and SX, so they depend on this call order.
''' </summary>
Public Class BA026_開放盒
    Dim Gap_W As Single
    Dim Gap_H As Single

    Dim Paper_Gap As Single

    Dim Grip_Size As Single

    Dim Model_W As Integer
    Dim Model_H As Integer

    Dim AppraiseNumber As Int64

    Dim Ply As Single
    Dim SX As Object, SD As Single
    Dim HD As Single = 0

    Dim W1, R1, R2, R3, H1, H2, W2, W3 As Double, Ha1, Ha2 As Single

    ''' <summary>
    ''' Set by 計算A when the laid-out grid is taller than wide; the sheet size has then been swapped,
    ''' and 開始繪製 uses 拼版轉向 instead of 拼版.
    ''' </summary>
    Dim TurnTo_Flage As Boolean

    Dim Wid_Size, Heig_size As Single
    Dim MoveX, Movey As Single

    ''' <summary>
    ''' Size in cm of one piece including every flap, set by 計算A and used as the step between copies
    ''' in both layout methods.
    ''' </summary>
    Dim SingModel_Wd As Single
    Dim singModel_Hd As Single

    ''' <summary>
    ''' Overlap subtracted per extra row when rows share an edge; 計算A always sets it to 0, so rows
    ''' only ever step by piece height plus Gap_H.
    ''' </summary>
    Dim UseCommon_distance As Single

    Dim InsertSize As Single
    Dim Lin1, Paper1 As Single
    Dim Lin2(230) As Single
    Dim Paper2(230) As Single

    ''' <summary>
    ''' Corner points of the outline for the piece, filled by 層疊盒繪製 and read again by K線, which
    ''' needs AX(0)/AY(0) as its origin.
    ''' </summary>
    Dim AX(50) As Single
    Dim AY(50) As Single

    ''' <summary>
    ''' Crease line end points; each pair of indices is one segment, so indices are chosen only to
    ''' stay distinct, not in drawing order.
    ''' </summary>
    Dim KLineX(40) As Single
    Dim kLineY(40) As Single
    ''' <summary>
    ''' SE is the ear allowance taken from txt_Size2Side in cm; it sets the width of the diagonal
    ''' corners and how far the ears are set in.
    ''' </summary>
    Dim D7, D13, SE As Single
    ''' <summary>
    ''' InsertW is a quarter of the depth and InsertH is twice SE; they size the insert holes and
    ''' the rounded tabs that fit them.
    ''' </summary>
    Dim InsertW, InsertH As Single
    Dim TunkoW, TunkoH As Single
    ''' <summary>
    ''' Wall height less one board thickness, used for the front and back walls so they sit inside
    ''' the side panels.
    ''' </summary>
    Dim SH1 As Single
    Dim EarWidth As Single

    Private Sub BA026_開放盒_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = My.Resources.開放盒型1
        PictureBox1.Image = My.Resources.PIC_開放盒型平面圖
        txt_SizeRL.Text = 400
        txt_SizeDep.Text = 250
        txt_SizeHieght.Text = 60
        txt_Size2Side.Text = 5
        txt_SizeHieght.Visible = True
        txt_Size2Side.Visible = True
        Label35.Visible = True
        Label38.Visible = True

        TxtUserDefPaperDep.Text = 2

        GroupBoxStyle.Visible = False
        GroupBoxTon1.Visible = False
        GroupBoxEarStyle.Visible = False

        ' InitFlage is set only after the defaults, so 分析 runs once with them. 計算A exits at once
        ' while it is False.
        InitFlage = True
        Call 分析()
    End Sub
    ''' <summary>
    ''' Places copies of Dstr_BoxGroup in Model_W columns and Model_H rows without rotation. Each
    ''' copy is made from the untouched original, so every Move offset is measured from the
    ''' original's position rather than from the previous copy.
    ''' </summary>
    Sub 拼版()
        Dim A As Integer
        Dim i As Integer
        Dim x1, y1 As Single

        Try
            x1 = 0
            y1 = 0
            For i = 1 To Model_W
                ' The first column stays at 0; column i is shifted by (i-1) steps of piece width
                ' plus gap, e.g. with a 65.6 cm piece and 0.3 cm gap column 3 starts at 131.8.
                If i = 1 And A = 1 Then x1 = 0 Else If i = 1 Then x1 = 0 Else x1 = SingModel_Wd * (i - 1) + Gap_W * (i - 1)
                y1 = 0

                For A = 1 To Model_H
                    If A = 1 Then
                        If i > 1 Then
                            ' Row 1 of column 1 is the original itself, so only later columns need
                            ' a copy in row 1.
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                            ' Copies get a suffixed name so that looking up the plain name
                            ' Dstr_BoxGroup keeps reaching the original.
                            S1.Name = "Dstr_BoxGroup" & i
                            S1.Move(x1, y1)
                        End If
                    Else

                        ' Rows step by piece height plus Gap_H, less the shared-edge overlap, all
                        ' multiplied by the row index minus one.
                        y1 = singModel_Hd * (A - 1) + Gap_H * (A - 1) - UseCommon_distance * (A - 1)
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & i

                        S1.Move(x1, y1)

                    End If

                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Layout used when 計算A swapped the sheet: the original piece is turned a quarter turn first,
    ''' so rows of the grid run along the sheet's width.
    ''' </summary>
    Sub 拼版轉向()
        Dim A As Integer
        Dim i As Integer
        Dim y1, pm1w As Single

        pm1w = 0
        y1 = 0
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")

        ' Turns the piece a quarter turn clockwise; after this its width is singModel_Hd and its
        ' height SingModel_Wd.
        S1.Rotate(-90.0)

        ' The shift is half the difference of the two sides in each direction, which for a turn
        ' about the group's centre puts its lower-left corner back where it was before turning.
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -((singModel_Hd - SingModel_Wd) / 2))

        For A = 1 To Model_H

            If A = 1 Then
                y1 = 0
            Else
                ' Row index A now drives the horizontal offset, stepping by the turned piece's
                ' width singModel_Hd plus Gap_H.
                y1 = singModel_Hd * (A - 1) - UseCommon_distance * (A - 1) + Gap_H * (A - 1)
            End If

            If A = 1 Then
                pm1w = 0
            End If
            ' Restarting at 0 for each A makes the first copy of every later row line up with the
            ' original vertically.
            pm1w = 0

            For i = 1 To Model_W

                If A = 1 Then
                    If i <> 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & A


                        ' In row 1 the vertical offset is computed directly from i; later rows
                        ' reach the same values by adding one step per i.
                        pm1w = SingModel_Wd * (i - 1) + Gap_W * (i - 1)

                        S1.Move(y1, pm1w)
                    End If
                Else
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & A

                    If i > 1 Then
                        pm1w = pm1w + SingModel_Wd + Gap_W
                    End If

                    S1.Move(y1, pm1w)

                End If

            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns pieces per sheet (Model_W × Model_H), or 0 without doing anything before InitFlage
    ''' is set. It also refreshes the size fields the drawing methods read. The LIN1 and PAPER1
    ''' parameters hide the fields of the same name, so results go only to the caller's variables.
    ''' </summary>
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, _
                                    ByRef pmw As Single, ByRef pmh As Single, _
                                    ByRef LIN1 As Single, ByRef PAPER1 As Single, isPicture As Boolean) As Integer
        Dim tmp As Single
        Dim 張數 As Double


        If InitFlage = False Then Exit Function

        ' Entries are in mm and divided by 10, so every size field here is in cm, matching the
        ' centimetre unit 開始繪製 sets for drawing.
        SW = Val(txt_SizeRL.Text) / 10
        SD = Val(txt_SizeDep.Text) / 10
        SH = Val(txt_SizeHieght.Text) / 10
        SE = Val(txt_Size2Side.Text) / 10

        ' A_Size and B_Size are the board thickness in cm for the chosen radio button. If none is
        ' checked they keep their earlier values.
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
            A_Size = Val(TxtUserDefPaperDep.Text) / 10
            B_Size = Val(TxtUserDefPaperDep.Text) / 10
        End If

        SH1 = SH - B_Size 'TAN_CUT
        InsertW = SD / 4
        InsertH = SE * 2

        Wid_Size = ((SH + SH1 + B_Size * 2) * 2) + SW + 2 ':公分B_Size'
        Heig_size = SD + (SH1 * 2) + 2
        Movey = 1
        MoveX = SH1 + (SH + B_Size * 2) + 1


        Paper_Gap = Val(txtPaper_Gap.Text) / 10


        If bLabPrintUnit = My.Resources.公分 Then
            Grip_Size = Val(txtGrip_Size.Text)
        ElseIf bLabPrintUnit = My.Resources.吋 Then
            Grip_Size = DrawMakerEx.英吋轉公分(Val(txtGrip_Size.Text), 3)
        ElseIf bLabPrintUnit = My.Resources.寸 Then
            Grip_Size = DrawMakerEx.台寸轉公分(Val(txtGrip_Size.Text), 3)
        End If

        Model_W = Model_W1
        Model_H = Model_H1

        Gap_W = Val(txtGap_W.Text) / 10
        Gap_H = Val(txtGap_H.Text) / 10

        AppraiseNumber = Val(txtAppraiseNumber.Text)

        Ply = 0.1

        ' Piece width is both side panels (wall SH, inner wall SH1 and two thicknesses each,
        ' doubled) plus the base width and six thicknesses. For example, with SW 40, SH 6, SH1 5.8
        ' and B_Size 0.2, this is 24.4 + 41.2 = 65.6 cm, and the height is 25 + 11.6 = 36.6 cm.
        SingModel_Wd = ((SH + SH1 + B_Size * 2) * 2) + ((SW + (B_Size * 3 * 2)))
        singModel_Hd = SD + (SH1 * 2)

        Movey = Paper_Gap
        ' Origin of the base panel: left of it lie one side panel and its allowances, plus the
        ' paper margin, so the whole piece starts inside the sheet.
        MoveX = SH1 + (SH + B_Size * 2) + Paper_Gap + B_Size * 3

        UseCommon_distance = 0 ':纸張可合用 : 左右50mm有差距, 特規
        Wid_Size = (SingModel_Wd * Model_W) + (Gap_W * (Model_W - 1))
        Heig_size = (singModel_Hd * Model_H) + (Gap_H * (Model_H - 1)) - UseCommon_distance * (Model_H - 1)

        ' With the example piece, a 1 × 2 grid is 73.2 cm plus Gap_H tall against 65.6 cm wide, so
        ' the sizes swap and the turned layout is used.
        If Heig_size > Wid_Size Then
            tmp = Heig_size
            Heig_size = Wid_Size
            Wid_Size = tmp
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If

        ' Margins are added after the swap so they always land on the final sheet's sides, bottom
        ' and grip edge.
        Wid_Size = Wid_Size + Paper_Gap * 2   '2邊位置
        Heig_size = Heig_size + Paper_Gap + 0.5     '下邊位置
        Heig_size = Heig_size + Grip_Size   '握把

        If ChkTonToGrp.Checked = True Then Heig_size = Heig_size - 0.5

        ' 開始繪製 passes True so that only the size fields are refreshed and the shown sheet size and
        ' sheet counts stay unchanged.
        If isPicture = False Then

        pmw = Wid_Size
        pmh = Heig_size


        If bLabPrintUnit = My.Resources.公分 Then
            pmw = Wid_Size
            pmh = Heig_size
        ElseIf bLabPrintUnit = My.Resources.吋 Then
            pmw = DrawMakerEx.公分轉英吋(Wid_Size, 3)
            pmh = DrawMakerEx.公分轉英吋(Heig_size, 3)
        ElseIf bLabPrintUnit = My.Resources.寸 Then
            pmw = DrawMakerEx.公分轉台寸(Wid_Size, 3)
            pmh = DrawMakerEx.公分轉台寸(Heig_size, 3)
        Else
            ' Any unit other than cm or inch falls back to the 寸 conversion.
            pmw = DrawMakerEx.公分轉台寸(Wid_Size, 3)
            pmh = DrawMakerEx.公分轉台寸(Heig_size, 3)
        End If


        ' Sheets needed, rounded up to a whole sheet whenever any part of one is left. Example:
        ' 1000 pieces at 3 per sheet gives 333.3, then 334 sheets.
        張數 = AppraiseNumber / (Model_W * Model_H)
        If 張數 <> Int(張數) Then 張數 = Int(張數) + 1

        ' Sheets are split into whole lots of 500 and a remainder; e.g. 1234 sheets gives LabPaper
        ' 234 and labLin (1234 − 234) / 500 = 2.
        LabPaper.Text = Int(張數 Mod 500)
        If 張數 >= 500 Then
            labLin.Text = (張數 - Val(LabPaper.Text)) / 500
        Else
            labLin.Text = 0

        End If


        LIN1 = Val(labLin.Text)
        PAPER1 = Val(LabPaper.Text)

        End If

        Return Model_W * Model_H

    End Function

    ''' <summary>
    ''' Builds a new document sized from the refreshed fields and draws one piece, then the grid of
    ''' copies, on the 尺寸台紙 layer. Any error is shown in a message box, leaving whatever was drawn
    ''' so far.
    ''' </summary>
    Public Overrides Sub 開始繪製()

        Dim myDoc As Object
        Dim pW As Single
        Dim pH As Single

        If OpenCorelDraw() = False Then Exit Sub
        Try


            pW = 0
            pH = 0

            WindowState = FormWindowState.Minimized

            計算A(Val(labModel_W.Text), Val(labModel_H.Text), pW, pH, Lin1, Paper1, True)

            ' Page size, piece origin and TurnTo_Flage all come from the 計算A call just made, so
            ' that call must stay before these lines.
            Draw.Unit = cdrCentimeter
            myDoc = Draw.CreateDocument
            myDoc.Unit = cdrCentimeter
            myDoc.MasterPage.SetSize(Wid_Size, Heig_size)

            ' The drawing methods find their shapes through this layer's name, so it must exist
            ' before 層疊盒繪製 runs.
            LR1 = myDoc.Pages(1).CreateLayer(My.Resources.尺寸台紙)

            寫說明文字(0.3, -1, (SD * 10) & " X " & (SW * 10) & " X " & (SH * 10) & _
                    "mm  紙大: " & _
                    RoundA(Val(LabPaperWd.Text), 2, 0) & " X " & RoundA(Val(LabPaperHd.Text), 2, 0) & comPaperUnit.Text)

            ' 層疊盒繪製 creates the Dstr_BoxGroup that both layout methods copy, so it has to run
            ' first.
            Call 層疊盒繪製()
            If TurnTo_Flage = True Then
                Call 拼版轉向()
            Else
                Call 拼版()
            End If
            ' Locks the layer once the grid is complete, so the drawn pieces can't be changed on
            ' it.
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Editable = False

            mod_DrawStar1.全螢幕預覽() '全屏幕

        Catch EX As Exception

            MsgBox(EX.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Draws one piece at (MoveX, Movey) and groups it. The outline is collected in crv and given
    ''' to SX, then K線 reuses crv and SX for the creases. The two named shapes and the two named
    ''' holes are then selected and grouped as Dstr_BoxGroup.
    ''' </summary>
    Sub 層疊盒繪製()

        ' Points 0–8 go up the left edge of the base (wall SH1, depth SD, wall SH1), along the top
        ' and down the right side. For example, with SD 25 and SH1 5.8, AY(2) is AY(0) + 36.6.
        AX(0) = MoveX : AY(0) = Movey
        AX(1) = AX(0) : AY(1) = AY(0) + SH1                       ':側邊灰色1
        AX(2) = AX(1) : AY(2) = AY(1) + SD + SH1                  ':側邊灰色2
        AX(3) = AX(2) + (SE / 2) : AY(3) = AY(2)
        AX(4) = AX(3) + (SW - ((SE / 2) * 2)) : AY(4) = AY(3)     ':上緣耳朵 1
        AX(5) = AX(4) + SE / 2 : AY(5) = AY(4) - SH1 - SD         ':上緣耳朵 1

        AX(6) = AX(5) - SE / 2 : AY(6) = AY(5) - SH1
        AX(7) = AX(6) : AY(7) = AY(6)
        AX(8) = AX(0) : AY(8) = AY(0)

        crv = Draw.ActiveDocument.CreateCurve
        ' SX starts as a zero-length line and only takes its real shape when crv is copied into it
        ' further down.
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))

        ' Ears are drawn at the four corners, using direction codes 0 to 3 for lower left, upper
        ' left, upper right and lower right. The side panels are drawn with codes 0 for left and 1
        ' for right.
        Call 耳朵(AX(0) + SE / 2, AY(0), SH1, SD, SE, B_Size, InsertW, 0)
        Call 左右側邊(AX(1), AY(1), SH, SD, SE, B_Size, 0)

        Call 耳朵(AX(2) + SE / 2, AY(2), SH1, SW, SE, B_Size, InsertW, 1)
        Call LineGO1(AX, AY, 3, 4, 0)

        Call 耳朵(AX(4), AY(4), SH1, SW, SE, B_Size, InsertW, 2)

        Call 左右側邊(AX(5), AY(5), SH, SD, SE, B_Size, 1)
        Call 耳朵(AX(6), AY(6), SH1, SW, SE, B_Size, InsertW, 3)

        Call LineGO1(AX, AY, 7, 8, 0)

        ' Rounded tabs sit on the outer edge of each side panel, one wall height SH beyond the
        ' base, level with the insert holes.
        Call 零件.圓角半方塊(AX(0) - SH, AY(1) + ((SD - InsertW) / 2) + InsertW, InsertW, InsertH, 0, 0)
        Call 零件.圓角半方塊(AX(0) + SW + SH, AY(1) + ((SD - InsertW) / 2) + InsertW, InsertW, InsertH, 0, 1)

        ' Each hole is two board thicknesses wide and InsertW tall, centred on the depth; its name
        ' must match the selection below or it is left out of the group.
        Call 插孔(AX(0), AY(1) + ((SD - InsertW) / 2), B_Size * 2, InsertW, 0, "Dstr_BoxInsertHole1")
        Call 插孔(AX(0) + (SW - (B_Size * 2)), AY(1) + ((SD - InsertW) / 2), B_Size * 2, InsertW, 0, "Dstr_BoxInsertHole2")

        ' CopyAssign replaces SX's geometry with crv's, so only what has been put on crv by this
        ' point becomes the cut outline.
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill
        SX.Name = "Dstr_BoxTM_Line"
        SX.Selected = True
        Call SetOutLineColor(0, SX)

        SX.Selected = False

        ' K線 replaces crv and SX, so it must run after the cut outline has been copied and named.
        Call K線()

        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), _
                                Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), _
                                Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxInsertHole1"), _
                                Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxInsertHole2"))

        ' The group name is what 拼版 and 拼版轉向 look up to copy the piece.
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate

    End Sub
    ''' <summary>
    ''' Same point layout as 層疊盒繪製, but it prepares its own page and sizes DOC1. It groups only the
    ''' cut and crease lines, and its holes are named InsterHole, which is not in that selection.
    ''' </summary>
    Sub 層疊盒繪製_old()

        SetNewPage()

        DOC1.MasterPage.SetSize(Wid_Size, Heig_size)
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate

        AX(0) = MoveX : AY(0) = Movey
        AX(1) = AX(0) : AY(1) = AY(0) + SH1                       ':側邊灰色1
        AX(2) = AX(1) : AY(2) = AY(1) + SD + SH1                  ':側邊灰色2
        AX(3) = AX(2) + (SE / 2) : AY(3) = AY(2)
        AX(4) = AX(3) + (SW - ((SE / 2) * 2)) : AY(4) = AY(3)     ':上緣耳朵 1
        AX(5) = AX(4) + SE / 2 : AY(5) = AY(4) - SH1 - SD         ':上緣耳朵 1

        AX(6) = AX(5) - SE / 2 : AY(6) = AY(5) - SH1
        AX(7) = AX(6) : AY(7) = AY(6)
        AX(8) = AX(0) : AY(8) = AY(0)

        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))

        Call 耳朵(AX(0) + SE / 2, AY(0), SH1, SD, SE, B_Size, InsertW, 0)
        Call 左右側邊(AX(1), AY(1), SH, SD, SE, B_Size, 0)

        Call 耳朵(AX(2) + SE / 2, AY(2), SH1, SW, SE, B_Size, InsertW, 1)
        Call LineGO1(AX, AY, 3, 4, 0)

        Call 耳朵(AX(4), AY(4), SH1, SW, SE, B_Size, InsertW, 2)

        Call 左右側邊(AX(5), AY(5), SH, SD, SE, B_Size, 1)
        Call 耳朵(AX(6), AY(6), SH1, SW, SE, B_Size, InsertW, 3)

        Call LineGO1(AX, AY, 7, 8, 0)

        Call 零件.圓角半方塊(AX(0) - SH, AY(1) + ((SD - InsertW) / 2) + InsertW, InsertW, InsertH, 0, 0)
        Call 零件.圓角半方塊(AX(0) + SW + SH, AY(1) + ((SD - InsertW) / 2) + InsertW, InsertW, InsertH, 0, 1)

        Call 插孔(AX(0), AY(1) + ((SD - InsertW) / 2), B_Size * 2, InsertW, 0, "InsterHole")
        Call 插孔(AX(0) + (SW - (B_Size * 2)), AY(1) + ((SD - InsertW) / 2), B_Size * 2, InsertW, 0, "InsterHole")

        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill
        SX.Name = "Dstr_BoxTM_Line"
        SX.Selected = True
        Call SetOutLineColor(0, SX)

        SX.Selected = False

        Call K線()

        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), _
                                Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"))

        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate

    End Sub

    ''' <summary>
    ''' Draws one corner ear as 8 points from (X, Y). RL picks the direction: 0 left and up, 1 left
    ''' and down, 2 right and down, 3 right and up. The depth used is measured from the field SD in
    ''' every case.
    ''' </summary>
    Sub 耳朵(ByVal X As Single, ByVal Y As Single, _
             ByVal H As Single, ByVal W As Single, _
             ByVal DepW As Single, ByVal DepPaper As Single, _
             ByVal insertw As Single, ByVal RL As Single)
        Dim DX(20), DY(20) As Single
        Dim NowDepth As Single
        Dim CC As Single

        Dim ToDepW As Single
        Dim ToDepWB As Single

        ' Reach of the ear is half the depth less one thickness, capped at 2H + 1.5 DepW; e.g. SD
        ' 25, thickness 0.2, H 5.8, DepW 0.5 gives 12.3 against a cap of 12.35, so 12.3 stays.
        NowDepth = SD / 2 - DepPaper
        If NowDepth > (H * 2 + SE + SE / 2) Then NowDepth = H * 2 + SE + SE / 2
        ' CC is the distance from the panel corner to the insert hole, less one thickness. The
        ' ear's return edge stops NowDepth − CC from its outer end, which in the example is 12.3 −
        ' 9.175 = 3.125.
        CC = (SD - insertw) / 2 - DepPaper

        ' Height of the ear's straight side: H less one thickness and one DepW, e.g. 5.8 − 0.2 −
        ' 0.5 = 5.1; a DepW by DepW diagonal follows.
        ToDepW = H - (DepPaper + DepW)  ' <------水平 Cutline
        ToDepWB = DepW / 2

        DX(0) = X : DY(0) = Y
        Select Case RL
            Case 0
                DX(1) = DX(0) : DY(1) = DY(0)
                DX(2) = DX(1) - (NowDepth) : DY(2) = DY(1)
                DX(3) = DX(2) : DY(3) = DY(2) + ToDepW
                DX(4) = DX(3) + (NowDepth) - CC : DY(4) = DY(3)

                DX(5) = DX(4) + DepW : DY(5) = DY(4) + DepW         ' 四邊形耳朵
                DX(6) = DX(0) : DY(6) = DY(5)
                DX(7) = DX(6) - ToDepWB : DY(7) = DY(0) + H

            Case 1
                DX(1) = DX(0) - ToDepWB : DY(1) = DY(0)             ' 四邊形耳朵
                DX(2) = DX(1) - (NowDepth) : DY(2) = DY(1)
                DX(3) = DX(2) : DY(3) = DY(2) - ToDepW
                DX(4) = DX(3) + (NowDepth) - CC : DY(4) = DY(3)

                DX(5) = DX(4) + DepW : DY(5) = DY(4) - DepW         ' 四邊形耳朵
                DX(6) = DX(0) : DY(6) = DY(5)
                DX(7) = DX(6) - ToDepWB : DY(7) = DY(0) - H
            Case 2
                DX(1) = DX(0) : DY(1) = DY(0)                       ' 四邊形耳朵
                DX(2) = DX(1) + (NowDepth) : DY(2) = DY(1)
                DX(3) = DX(2) : DY(3) = DY(2) - (ToDepW)
                DX(4) = DX(3) - ((NowDepth) - CC) : DY(4) = DY(3)

                DX(5) = DX(4) - DepW : DY(5) = DY(4) - DepW
                DX(6) = DX(1) : DY(6) = DY(5)
                DX(7) = DX(6) + ToDepWB : DY(7) = DY(0) - H
            Case 3
                DX(1) = DX(0) : DY(1) = DY(0)
                DX(2) = DX(1) + (NowDepth) : DY(2) = DY(1)
                DX(3) = DX(2) : DY(3) = DY(2) + (ToDepW)
                DX(4) = DX(3) - ((NowDepth) - CC) : DY(4) = DY(3)

                DX(5) = DX(4) - DepW : DY(5) = DY(4) + DepW
                DX(6) = DX(0) : DY(6) = DY(5)
                DX(7) = DX(6) + ToDepWB : DY(7) = DY(0) + H
        End Select

        ' Points 0 to 7 are passed as one run, so every case must fill all eight.
        Call LineGO1(DX, DY, 0, 7, 0)

    End Sub
    ''' <summary>
    ''' Draws a side panel of 12 points starting at (X, Y), going left for RL 0 or right for RL 1.
    ''' Its vertical span is DepW + NowDepth + KinK + NowDepth + DepW, which equals D exactly.
    ''' </summary>
    Sub 左右側邊(ByVal X As Single, ByVal Y As Single, _
                  ByVal H As Single, ByVal D As Single, _
                ByVal DepW As Single, ByVal DepPaper As Single, ByVal RL As Integer)
        Dim DX(20), DY(20) As Single
        Dim KinK As Single
        Dim NowDepth As Single
        Dim ToDepH As Single

        ' Outer part of the panel is the wall height less two thicknesses.
        ToDepH = (H - (DepPaper * 2))
        ' KinK is the tab length, a quarter of D. The tab stands out 3 thicknesses from the panel
        ' edge, with one-thickness slopes at each end.
        KinK = D * (1 / 4)
        ' NowDepth is the straight run on each side of the tab. For example, D 25 and DepW 0.5
        ' give KinK 6.25 and NowDepth (25 − 1 − 6.25) / 2 = 8.875.
        NowDepth = (D - DepW * 2 - KinK) / 2

        Select Case RL
            Case 0
                DX(0) = X : DY(0) = Y
                DX(1) = DX(0) - H : DY(1) = DY(0)
                DX(2) = DX(1) - DepW : DY(2) = DY(1) + DepW
                DX(3) = DX(2) - ToDepH : DY(3) = DY(2)

                DX(4) = DX(3) : DY(4) = DY(3) + (NowDepth)
                DX(5) = DX(4) - (DepPaper * 3) : DY(5) = DY(4) + (DepPaper)
                DX(6) = DX(5) : DY(6) = DY(5) + (KinK - (DepPaper * 2))
                DX(7) = DX(6) + (DepPaper * 3) : DY(7) = DY(6) + (DepPaper)

                DX(8) = DX(7) : DY(8) = DY(7) + (NowDepth)

                DX(9) = DX(2) : DY(9) = DY(8)
                DX(10) = DX(1) : DY(10) = DY(9) + DepW
                DX(11) = DX(0) : DY(11) = DY(10)
            Case 1
                DX(0) = X : DY(0) = Y
                DX(1) = DX(0) + H : DY(1) = DY(0)
                DX(2) = DX(1) + DepW : DY(2) = DY(1) + DepW
                DX(3) = DX(2) + ToDepH : DY(3) = DY(2)

                DX(4) = DX(3) : DY(4) = DY(3) + (NowDepth)
                DX(5) = DX(4) + (DepPaper * 3) : DY(5) = DY(4) + (DepPaper)
                DX(6) = DX(5) : DY(6) = DY(5) + (KinK - (DepPaper * 2))
                DX(7) = DX(6) - (DepPaper * 3) : DY(7) = DY(6) + (DepPaper)

                DX(8) = DX(7) : DY(8) = DY(7) + (NowDepth)

                DX(9) = DX(2) : DY(9) = DY(8)
                DX(10) = DX(1) : DY(10) = DY(9) + DepW
                DX(11) = DX(0) : DY(11) = DY(10)
        End Select

        Call LineGO1(DX, DY, 0, 11, 0)

    End Sub


    ''' <summary>
    ''' Builds the crease lines as one shape, Dstr_Boxk_Line, from the corner point AX(0)/AY(0) that
    ''' 層疊盒繪製 set, using a different outline colour code from the cut line.
    ''' </summary>
    Sub K線()

        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))

        KLineX(1) = AX(0) + (SE / 2) : kLineY(1) = AY(0)
        KLineX(2) = KLineX(1) : kLineY(2) = kLineY(1) + (SH1 - B_Size)
        Call LineGO1(KLineX, kLineY, 1, 2, 1)

        KLineX(3) = AX(0) : kLineY(3) = AY(0) + SH1
        ' Vertical creases along the depth are split into a lower and an upper part with a gap of
        ' InsertW between them. The gap matches the insert holes' height and position, e.g. it
        ' runs 9.375 to 15.625 above the wall line for SD 25.
        KLineX(4) = KLineX(3) : kLineY(4) = kLineY(3) + ((SD - InsertW) / 2)
        Call LineGO1(KLineX, kLineY, 3, 4, 1)

        KLineX(25) = KLineX(4) : kLineY(25) = kLineY(4) + InsertW
        KLineX(26) = KLineX(25) : kLineY(26) = kLineY(25) + ((SD - InsertW) / 2)
        Call LineGO1(KLineX, kLineY, 25, 26, 1)

        KLineX(5) = KLineX(3) - SH : kLineY(5) = kLineY(3)
        KLineX(6) = KLineX(5) : kLineY(6) = kLineY(4)
        Call LineGO1(KLineX, kLineY, 5, 6, 1)

        KLineX(27) = KLineX(5) : kLineY(27) = kLineY(6) + InsertW
        KLineX(28) = KLineX(27) : kLineY(28) = kLineY(27) + ((SD - InsertW) / 2)
        Call LineGO1(KLineX, kLineY, 27, 28, 1)

        KLineX(7) = KLineX(5) - SE : kLineY(7) = kLineY(5) + SE
        KLineX(8) = KLineX(7) : kLineY(8) = kLineY(6)
        Call LineGO1(KLineX, kLineY, 7, 8, 1)

        KLineX(29) = KLineX(7) : kLineY(29) = kLineY(27)
        ' The outermost creases are shortened by SE at each end, matching the diagonal corners of
        ' the side panels.
        KLineX(30) = KLineX(7) : kLineY(30) = kLineY(28) - SE
        Call LineGO1(KLineX, kLineY, 29, 30, 1)

        KLineX(9) = AX(0) + (SE / 2) : kLineY(9) = AY(0) + SH1 + SD + B_Size
        KLineX(10) = KLineX(9) : kLineY(10) = kLineY(9) + (SH1 - B_Size)
        Call LineGO1(KLineX, kLineY, 9, 10, 1)

        KLineX(11) = AX(0) + (SW - (SE / 2)) : kLineY(11) = AY(0)
        KLineX(12) = KLineX(11) : kLineY(12) = kLineY(11) + (SH1 - B_Size)
        Call LineGO1(KLineX, kLineY, 11, 12, 1)

        KLineX(13) = KLineX(11) + (SE / 2) : kLineY(13) = kLineY(11) + (SH1)
        KLineX(14) = KLineX(13) : kLineY(14) = kLineY(13) + ((SD - InsertW) / 2)
        Call LineGO1(KLineX, kLineY, 13, 14, 1)

        KLineX(31) = KLineX(13) : kLineY(31) = kLineY(14) + InsertW
        KLineX(32) = KLineX(31) : kLineY(32) = kLineY(31) + ((SD - InsertW) / 2)
        Call LineGO1(KLineX, kLineY, 31, 32, 1)

        KLineX(15) = KLineX(13) + SH : kLineY(15) = kLineY(13)
        KLineX(16) = KLineX(15) : kLineY(16) = kLineY(14)
        Call LineGO1(KLineX, kLineY, 15, 16, 1)

        KLineX(33) = KLineX(15) : kLineY(33) = kLineY(16) + InsertW
        KLineX(34) = KLineX(33) : kLineY(34) = kLineY(33) + ((SD - InsertW) / 2)
        Call LineGO1(KLineX, kLineY, 33, 34, 1)

        KLineX(17) = KLineX(15) + SE : kLineY(17) = kLineY(15) + SE
        KLineX(18) = KLineX(17) : kLineY(18) = kLineY(16)
        Call LineGO1(KLineX, kLineY, 17, 18, 1)

        KLineX(35) = KLineX(18) : kLineY(35) = kLineY(18) + InsertW
        KLineX(36) = KLineX(35) : kLineY(36) = kLineY(35) + ((SD - InsertW) / 2) - SE
        Call LineGO1(KLineX, kLineY, 35, 36, 1)

        KLineX(19) = AX(0) + (SW - (SE / 2)) : kLineY(19) = AY(0) + SH1 + SD + B_Size
        KLineX(20) = KLineX(19) : kLineY(20) = kLineY(19) + (SH1 - B_Size)
        Call LineGO1(KLineX, kLineY, 19, 20, 1)

        ' These two horizontal creases are the fold lines between the base and the front and back
        ' walls, each SW long.
        KLineX(21) = AX(0) : kLineY(21) = AY(0) + SH1
        KLineX(22) = KLineX(21) + SW : kLineY(22) = kLineY(21)
        Call LineGO1(KLineX, kLineY, 21, 22, 1)

        KLineX(23) = AX(0) : kLineY(23) = AY(0) + SH1 + SD
        KLineX(24) = KLineX(23) + SW : kLineY(24) = kLineY(23)
        Call LineGO1(KLineX, kLineY, 23, 24, 1)

        ' The crease curve goes into the new SX, so the cut shape named earlier keeps its own
        ' geometry.
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill
        SX.Name = "Dstr_Boxk_Line"
        SX.Selected = True
        Call SetOutLineColor(1, SX)

    End Sub

End Class
