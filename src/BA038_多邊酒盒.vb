' Sizes and draws the die line for a polygon-section wine box in CorelDraw, with the form's sizes
' entered in millimetres and worked in centimetres. 計算A turns the inputs into one box's footprint,
' the footprint of a Model_W by Model_H grid, the padded sheet size and the sheet count, and keeps
' the results in form fields. 開始繪製 reruns 計算A and opens a page of that sheet size. It then has
' 多邊酒盒繪製 set the shared AX/AY points, draw the cut outline and call K線 for the creases, and groups
' both as "Dstr_BoxGroup". Depending on TurnTo_Flage, 拼版 or 拼版轉向 then tiles duplicates of that
' group.
Partial Public Class BA038_多邊酒盒
    Inherits DrawMakerFrmBas1



    Dim Gap_W As Single   '設定間距
    Dim Gap_H As Single   '設定間距
    ''' <summary>
    ''' Margin in cm, added at both sides of the width and once to the height.
    ''' </summary>
    Dim Paper_Gap As Single
    ''' <summary>
    ''' Held in cm after conversion from the print unit; unlike the other sizes it is not divided by
    ''' ten.
    ''' </summary>
    Dim Grip_Size As Single

    Dim Model_W As Integer
    Dim Model_H As Integer
    Dim AppraiseNumber As Long
    Dim Ply As Single
    Dim SX As Object
    Dim SD As Single
    Dim HD As Single = 0
    Dim W1, R1, R2, R3, H1, H2, W2, W3 As Double
    Dim Ha1, Ha2 As Single
    ''' <summary>
    ''' Set by 計算A when it swaps the grid's sides so the longer one is the sheet width; picks 拼版轉向
    ''' over 拼版.
    ''' </summary>
    Dim TurnTo_Flage As Boolean

    ''' <summary>
    ''' Wid_Size and Heig_size are the final sheet size in cm after the swap and padding; 開始繪製 sizes
    ''' the page from them.
    ''' </summary>
    Dim Wid_Size, Heig_size, MoveX, Movey As Single
    Dim SingModel_Wd, singModel_Hd As Single
    ''' <summary>
    ''' UseCommon_distance is how far vertically adjacent boxes overlap; InsertSize is the glue
    ''' allowance from 取得糊邊尺寸.
    ''' </summary>
    Dim UseCommon_distance, InsertSize As Single
    Dim Lin1, Paper1 As Single
    Dim Lin2(230) As Single
    Dim Paper2(230) As Single
    ''' <summary>
    ''' Outline vertices written by 多邊酒盒繪製 and read by K線; indices 0 to 19 are used.
    ''' </summary>
    Dim AX(50) As Single
    Dim AY(50) As Single
    Dim SH1, SH2, SW2, EarSize As Single

    Private Sub BA038_多邊酒盒_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.Text = My.Resources.多邊酒盒
        Me.PictureBox1.Image = My.Resources.pic_多邊酒盒平面圖
        Me.txt_SizeRL.Text = 50
        Me.txt_SizeDep.Text = 200
        Me.TxtUserDefPaperDep.Text = 2

        Me.GroupBoxStyle.Visible = False
        Me.GroupBoxTon1.Visible = False
        Me.GroupBoxEarStyle.Visible = False
        ' 計算A returns at once while InitFlage is False, so it is set before 分析 runs.
        Me.InitFlage = True
        Me.分析()
    End Sub
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, _
                                 ByRef pmw As Single, ByRef pmh As Single, _
                                 ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer

        ' In an Integer function, Return Nothing yields 0.
        If InitFlage = False Then Return Nothing

        Dim TMP_Amount As Single

        ' Text boxes hold millimetres, so dividing by ten gives cm: the defaults 50 and 200 give
        ' SW 5 and SH 20.
        SW = Val(txt_SizeRL.Text) / 10
        SH = Val(txt_SizeDep.Text) / 10
        SD = Val(txt_SizeDep.Text) / 10
        SH2 = SH / 2
        SW2 = SW / 2
        Ply = 0.1


        ' Board allowance A_Size/B_Size in cm; the custom value is typed in mm. If no button is
        ' checked, the earlier values stay.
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
        ' Ear depth is half a panel less B_Size: SW 5 and B_Size 0.15 give 2.35.
        EarSize = SW / 2 - B_Size
        If EarSize > SW - B_Size Then EarSize = SW - B_Size

        InsertSize = 取得糊邊尺寸(SW)
        Paper_Gap = Val(txtPaper_Gap.Text) / 10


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

        Ply = 0.1
        ' One box spans six panels (SW 5 gives 30). Its height is the panel length plus a lid of
        ' SW+InsertSize at each end: with InsertSize 1, 20+12 = 32.
        SingModel_Wd = SW * 6
        singModel_Hd = SH + (SW + InsertSize) * 2

        ' Origin sits 1 cm in from the left and above the bottom lid, which is SW+InsertSize deep,
        ' plus 1 cm.
        Movey = SW + InsertSize + 1
        MoveX = 1
        ' Row overlap, with the figures above: 5+1-2.35 = 3.65.
        UseCommon_distance = SW + InsertSize - EarSize


        ' Adjacent columns share one panel width SW. Two columns with no gap give 30*2-5 = 55; two
        ' rows give 32*2-3.65 = 60.35.
        Wid_Size = SingModel_Wd * Model_W + Gap_W * (Model_W - 1) - SW * (Model_W - 1)
        Heig_size = singModel_Hd * Model_H + Gap_H * (Model_H - 1) - UseCommon_distance * (Model_H - 1)

        ' The longer side becomes the width: 60.35 > 55, so the example swaps and sets
        ' TurnTo_Flage.
        If Heig_size > Wid_Size Then
            TMP_Amount = Heig_size
            Heig_size = Wid_Size
            Wid_Size = TMP_Amount
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If


        ' Padding follows the swap so it lands on the sheet's sides: Paper_Gap on both width
        ' edges; Paper_Gap, 0.5 and the grip on the height.
        Wid_Size = Wid_Size + Paper_Gap * 2
        Heig_size = Heig_size + Paper_Gap + 0.5
        Heig_size = Heig_size + Grip_Size

        ' Ticking ChkTonToGrp takes back the 0.5 cm added above.
        If ChkTonToGrp.Checked = True Then
            Heig_size = Heig_size - 0.5
        End If


        ' With isPicture True, as 開始繪製 passes, only the fields are updated; pmw, pmh, the labels
        ' and the counts are untouched.
        If isPicture = False Then
            pmw = Wid_Size
            pmh = Heig_size

            ' Any unit other than cm or inch falls through to 台寸.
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

            ' Sheets needed is the quantity over boxes per sheet, rounded up: 1001 over 4 is
            ' 250.25, which becomes 251.
            Dim 張數 As Double
            張數 = AppraiseNumber / (Model_W * Model_H)
            If 張數 <> Int(張數) Then
                張數 = Int(張數) + 1
            End If

            ' Splits sheets into whole 500s and a remainder: 1250 puts 250 on LabPaper and 2 on
            ' labLin; below 500, labLin is 0.
            LabPaper.Text = Int(張數 Mod 500)
            If 張數 >= 500 Then
                labLin.Text = (張數 - Val(LabPaper.Text)) / 500
            Else
                labLin.Text = 0
            End If

            LIN1 = Val(labLin.Text)
            PAPER1 = Val(LabPaper.Text)
        End If

        ' Boxes per sheet.
        Return Model_W * Model_H

    End Function

    Public Overrides Sub 開始繪製()

        ' Nothing is drawn when OpenCorelDraw returns False.
        If OpenCorelDraw() = False Then Exit Sub

        Try

            Dim Doc As Object
            Dim Paper_W As Single = 0
            Dim Paper_H As Single = 0

            'Get Draw Parameter
            WindowState = FormWindowState.Minimized

            計算A(Val(labModel_W.Text), Val(labModel_H.Text), Paper_W, Paper_H, Lin1, Paper1, True)

            '定義使用單位
            Draw.Unit = cdrCentimeter
            ' The page takes the padded, possibly swapped size just stored by 計算A, so that call
            ' must come first.
            Doc = Draw.CreateDocument
            Doc.Unit = cdrCentimeter
            Doc.MasterPage.SetSize(Wid_Size, Heig_size)

            'Create Paper Layer.
            LR1 = Doc.Pages(1).CreateLayer(My.Resources.尺寸台紙)
            寫說明文字(0.3, -1, SD * 10 & " X " & SW * 10 & " X " & SH * 10 & "mm  紙大: " & RoundA(Val(LabPaperWd.Text), 2, 0) & " X " & RoundA(Val(LabPaperHd.Text), 2, 0) & comPaperUnit.Text)


            多邊酒盒繪製()

            If TurnTo_Flage = True Then
                拼版轉向()
            Else
                拼版()
            End If

            ' Locked only after tiling, because tiling looks up and duplicates shapes on this
            ' layer.
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Editable = False
            全螢幕預覽()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Fills the grid by duplicating the original group, which stays in the first cell; each Move
    ''' is relative to the original's position.
    ''' </summary>
    Sub 拼版()
        Try

            Dim j As Integer
            Dim TurnX, turnY As Single

            TurnX = 0
            turnY = 0

            ' Column offset is (i-1)*(SingModel_Wd + Gap_W - SW): with 30, 0 and 5, each column
            ' moves 25 cm, overlapping the one before by a panel.
            For i As Integer = 1 To Model_W
                If i = 1 And j = 1 Then
                    TurnX = 0
                Else
                    If i = 1 Then TurnX = 0 _
                    Else : TurnX = SingModel_Wd * (i - 1) + Gap_W * (i - 1) - SW * (i - 1)

                End If
                '換行時Y軸歸零
                turnY = 0

                For j = 1 To Model_H
                    If j = 1 Then
                        '複製另一個Group
                        If i > 1 Then
                            ' Copies are renamed so later Shapes("Dstr_BoxGroup") lookups still
                            ' return the original, keeping offsets measured from it.
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                            S1.Name = "Dstr_BoxGroup" & i
                            S1.Move(TurnX, turnY)
                        End If
                    Else
                        ' Row pitch is singModel_Hd + Gap_H - UseCommon_distance: 32-3.65 gives
                        ' 28.35 per row.
                        turnY = singModel_Hd * (j - 1) + Gap_H * (j - 1) - UseCommon_distance * (j - 1)
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & i
                        S1.Move(TurnX, turnY)
                    End If
                Next j
            Next i


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Transposed tiling for a swapped sheet: the original is turned a quarter turn, then row
    ''' offsets go along x and column offsets along y.
    ''' </summary>
    Sub 拼版轉向()
        Dim TurnX, turnY As Single

        TurnX = 0
        turnY = 0

        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        S1.Rotate(-90.0)
        ' Rotate turns the group about its centre, swapping its box around that point; shifting
        ' half the size difference right and down puts the lower-left corner back. With 32 and 30
        ' the shift is 1 and -1.
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)

        For j As Integer = 1 To Model_H

            If j = 1 Then
                turnY = 0
            Else
                ' Same row pitch as 拼版, applied here along x.
                turnY = singModel_Hd * (j - 1) - UseCommon_distance * (j - 1) + Gap_H * (j - 1)
            End If
            If j = 1 Then
                TurnX = 0
            End If

            TurnX = 0
            For i As Integer = 1 To Model_W
                ' In the first row, i=1 is the rotated original itself, so no copy is made.
                If j = 1 Then
                    If i <> 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & j

                        TurnX = SingModel_Wd * (i - 1) + Gap_W * (i - 1) - SW * (i - 1)
                        ' Arguments are swapped relative to 拼版: row offset to x, column offset to
                        ' y.
                        S1.Move(turnY, TurnX)
                    End If
                Else
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & j
                    ' TurnX was reset to 0 before this loop, so the first copy of each later row
                    ' gets a y offset of 0.
                    If i > 1 Then TurnX = SingModel_Wd * (i - 1) + Gap_W * (i - 1) - SW * (i - 1)

                    S1.Move(turnY, TurnX)
                End If
            Next i
        Next j
    End Sub

    ''' <summary>
    ''' Builds one box: sets the outline points, draws the cut path into crv, stores it as a named
    ''' shape, adds the creases through K線 and groups both.
    ''' </summary>
    Sub 多邊酒盒繪製()

        Draw.ActiveDocument.MasterPage.SetSize(Wid_Size, Heig_size)
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate

        ' Points 0 and 8 to 13 lie on the bottom edge y=AY(0); points 2 to 7 lie on the top edge
        ' y=AY(0)+SH, each SW apart. With MoveX 1 and SW 5, the top runs 6 to 31 and the bottom
        ' returns from 26 to 1, so point 13 meets point 0.
        AX(0) = MoveX
        AY(0) = Movey

        AX(1) = AX(0) + SW2
        AY(1) = AY(0) + SH2
        AX(2) = AX(0) + SW
        AY(2) = AY(0) + SH
        AX(3) = AX(2) + SW
        AY(3) = AY(2)
        AX(4) = AX(3) + SW
        AY(4) = AY(3)
        AX(5) = AX(4) + SW
        AY(5) = AY(4)
        AX(6) = AX(5) + SW
        AY(6) = AY(5)
        AX(7) = AX(6) + SW
        AY(7) = AY(6)
        AX(8) = AX(7) - SW
        AY(8) = AY(0)
        AX(9) = AX(8) - SW
        AY(9) = AY(0)
        AX(10) = AX(9) - SW
        AY(10) = AY(0)
        AX(11) = AX(10) - SW
        AY(11) = AY(0)
        AX(12) = AX(11) - SW
        AY(12) = AY(0)
        AX(13) = AX(12) - SW
        AY(13) = AY(0)
        ' Points 14 to 19 sit at mid-height SH2; K線 uses 14 as a crease end.
        AX(14) = AX(8) + SW2
        AY(14) = AY(1)
        AX(15) = AX(1) + SW
        AY(15) = AY(1)
        AX(16) = AX(15) + SW
        AY(16) = AY(15)
        AX(17) = AX(16) + SW
        AY(17) = AY(16)
        AX(18) = AX(17) + SW
        AY(18) = AY(17)
        AX(19) = AX(18) + SW
        AY(19) = AY(18)


        crv = Draw.ActiveDocument.CreateCurve

        ' Zero-length placeholder; its curve is replaced from crv once the path is done.
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))

        ' The path goes up the slanted left end (0–2) and right along the top, with ears at 3 and
        ' 5 and a lid at 6. It comes down the slanted right end (7–8), then runs left along the
        ' bottom, with a lid at 8 and ears at 9 and 11, ending at 13.
        LineGO1(AX, AY, 0, 3, 0)

        BoxEarNew2(AX(3), AY(3), EarSize, SW, A_Size, B_Size, 1, 0)

        LineGO1(AX, AY, 4, 5, 0)

        BoxEarNew2(AX(5), AY(5), EarSize, SW, A_Size, B_Size, 0, 0)

        UP_lid1(AX(6), AY(6), SW, SW, InsertSize, 0, 0, Kline_X, Kline_Y)
        LineGO1(AX, AY, 7, 8, 0)

        UP_lid1(AX(8), AY(8), SW, SW, InsertSize, 0, 1, Kline_X, Kline_Y)
        '------

        BoxEarNew2(AX(9), AY(9), EarSize, SW, A_Size, B_Size, 2, 0)


        LineGO1(AX, AY, 10, 11, 0)
        BoxEarNew2(AX(11), AY(11), EarSize, SW, A_Size, B_Size, 3, 0)


        '第一刀完成

        LineGO1(AX, AY, 12, 13, 0)

        ' Must follow the last outline call and come before K線, which starts a new crv and reuses
        ' SX.
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_BoxTM_Line"
        SX.Selected = True
        SetOutLineColor(0, SX)
        SX.Selected = False

        K線()

        ' Both shapes are picked up by name and grouped; the tiling routines find the group as
        ' "Dstr_BoxGroup".
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"))




        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"

        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()

    End Sub

    ''' <summary>
    ''' Draws creases from the AX/AY points into a fresh crv, so it must run after they are set; the
    ''' result is stored as "Dstr_Boxk_Line".
    ''' </summary>
    Sub K線()


        Dim LineX(40), LineY(40) As Single

        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        ' Each crease copies two outline points into its own LineX/LineY pair; the last argument
        ' is 1 here, where the cut path passes 0.
        LineX(1) = AX(1) : LineY(1) = AY(1)
        LineX(2) = AX(14) : LineY(2) = AY(14)
        ' Mid-height crease, from x 3.5 to 28.5 in the example.
        LineGO1(LineX, LineY, 1, 2, 1)

        LineX(3) = AX(1) : LineY(3) = AY(1)
        LineX(4) = AX(12) : LineY(4) = AY(12)
        ' 1–12 and 2–11 to 5–8 slant one way between top and bottom; 3–12 to 6–9 slant the other,
        ' so the diagonals cross in each panel.
        LineGO1(LineX, LineY, 3, 4, 1)

        LineX(5) = AX(2) : LineY(5) = AY(2)
        LineX(6) = AX(11) : LineY(6) = AY(11)
        LineGO1(LineX, LineY, 5, 6, 1)

        LineX(7) = AX(3) : LineY(7) = AY(3)
        LineX(8) = AX(10) : LineY(8) = AY(10)
        LineGO1(LineX, LineY, 7, 8, 1)

        LineX(9) = AX(4) : LineY(9) = AY(4)
        LineX(10) = AX(9) : LineY(10) = AY(9)
        LineGO1(LineX, LineY, 9, 10, 1)

        LineX(11) = AX(5) : LineY(11) = AY(5)
        LineX(12) = AX(8) : LineY(12) = AY(8)
        LineGO1(LineX, LineY, 11, 12, 1)

        LineX(13) = AX(6) : LineY(13) = AY(6)
        LineX(14) = AX(14) : LineY(14) = AY(14)
        LineGO1(LineX, LineY, 13, 14, 1)

        LineX(15) = AX(3) : LineY(15) = AY(3)
        LineX(16) = AX(12) : LineY(16) = AY(12)
        LineGO1(LineX, LineY, 15, 16, 1)

        LineX(17) = AX(4) : LineY(17) = AY(4)
        LineX(18) = AX(11) : LineY(18) = AY(11)
        LineGO1(LineX, LineY, 17, 18, 1)

        LineX(19) = AX(5) : LineY(19) = AY(5)
        LineX(20) = AX(10) : LineY(20) = AY(10)
        LineGO1(LineX, LineY, 19, 20, 1)

        LineX(21) = AX(6) : LineY(21) = AY(6)
        LineX(22) = AX(9) : LineY(22) = AY(9)
        LineGO1(LineX, LineY, 21, 22, 1)

        ' Edge creases where ears and lids join, each ending B_Size lower in x than the next
        ' point. On top, 3 runs from 11 to 15.85; on the bottom x falls, so 11 runs to 5.85.
        LineX(23) = AX(3) : LineY(23) = AY(3)
        LineX(24) = AX(4) - B_Size : LineY(24) = AY(4)
        LineGO1(LineX, LineY, 23, 24, 1)

        LineX(25) = AX(5) : LineY(25) = AY(5)
        LineX(26) = AX(6) - B_Size : LineY(26) = AY(6)
        LineGO1(LineX, LineY, 25, 26, 1)

        LineX(27) = AX(11) : LineY(27) = AY(11)
        LineX(28) = AX(12) - B_Size : LineY(28) = AY(12)
        LineGO1(LineX, LineY, 27, 28, 1)

        LineX(29) = AX(9) : LineY(29) = AY(9)
        LineX(30) = AX(10) - B_Size : LineY(30) = AY(10)
        LineGO1(LineX, LineY, 29, 30, 1)

        LineX(31) = AX(6) : LineY(31) = AY(6)
        LineX(32) = AX(7) - B_Size : LineY(32) = AY(7)
        LineGO1(LineX, LineY, 31, 32, 1)

        LineX(33) = AX(8) : LineY(33) = AY(8)
        LineX(34) = AX(9) - B_Size : LineY(34) = AY(9)
        LineGO1(LineX, LineY, 33, 34, 1)


        ' Slots 33 and 34 are reused after the earlier pair was passed to LineGO1. This crease
        ' crosses the top lid SW-B_Size above the top edge, inset 0.8 cm each end: 26.8 to 30.2.
        LineX(33) = AX(6) + 0.8 : LineY(33) = AY(6) + (SW - B_Size)
        LineX(34) = AX(7) - 0.8 : LineY(34) = LineY(33)
        LineGO1(LineX, LineY, 33, 34, 1)


        ' Matching crease across the bottom lid, SW-B_Size below the bottom edge, from 25.2 to
        ' 21.8.
        LineX(35) = AX(8) - 0.8 : LineY(35) = AY(8) - (SW - B_Size)
        LineX(36) = AX(9) + 0.8 : LineY(36) = LineY(35)
        LineGO1(LineX, LineY, 35, 36, 1)

        ' Same placeholder pattern as the cut path; the crease shape stays selected on return.
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_Boxk_Line"
        SX.Selected = True
        SetOutLineColor(1, SX)

    End Sub
End Class
