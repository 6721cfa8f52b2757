''' <summary>
''' Builds a square middle-fold box die line in CorelDraw and tiles copies of it across a sheet. 計算A
''' reads the size fields, derives the fold lengths H1–H8, the cell size, the sheet size and, for
''' estimates, the sheet count; it also sets TurnTo_Flage and the origin MoveX/MoveY. 繪製盒型 sizes the
''' page, then 方形中摺盒 fills AX/AY and draws the cut outline, calls k線 for the creases and groups both
''' shapes as Dstr_BoxGroup. 拼版 or 拼版轉向, picked by TurnTo_Flage, duplicates that named group, and
''' all of these routines depend on the state 計算A leaves in the fields.
''' </summary>
Public Class BA018_Frm_方型中折盒
    ''' <summary>
    ''' Outline points 0 to 48. 方形中摺盒 computes them from MoveX/MoveY, and k線 reads them again, so
    ''' its lines only make sense after 方形中摺盒 has run.
    ''' </summary>
    Dim AX(50), AY(50) As Single
    Dim InsertSize As Single, earsize As Single, PLY As Single
    ''' <summary>
    ''' Fold-curve lengths set by 計算A from SW and PLY. For SW 15 they come out as H2 0.4, H4 5, H5
    ''' about 3.33, H6 5, H7 about 1.67 and H8 1.25.
    ''' </summary>
    Dim H1, H2, H3, H4, H5, H6, H7, H8 As Single
    ''' <summary>
    ''' Crease endpoints. k線 writes slots 1 to 22, while 方形中摺盒 stores the two tongue creases in
    ''' slots 23 to 26, which k線 never overwrites.
    ''' </summary>
    Dim KLineX(40), KLineY(40) As Single
    Dim TunkoW As Single, TunkoH As Single
    Dim MoveX, MoveY As Single
    Dim SideSize As Single = 1.5
    Dim wid_size, heig_size As Single
    Dim TonMoveSize As Single
    Dim Gap_W, Gap_H As Single
    Dim AppraiseNumber As Long
    ''' <summary>
    ''' 計算A sets this when the laid-out height exceeds the width. The sizes are then swapped, and
    ''' 繪製盒型 tiles with 拼版轉向 instead of 拼版.
    ''' </summary>
    Dim TurnTo_Flage As Boolean
    Dim SingModel_Wd As Single, singModel_Hd As Single = 0
    ''' <summary>
    ''' H4 + SH + SW, the distance by which an upturned row nests back into the row before it in
    ''' both tiling routines.
    ''' </summary>
    Dim UseCommon_distance As Single
    Dim Paper_Gap As Single, Grip_Size As Single
    Dim Model_W, Model_H As Integer
    Dim TomSize As Single
    Dim modl As Integer
    Dim ModpW(230), ModpH(230) As Single
    Dim Modw(230), ModH(230) As Integer
    Dim Totalmod As Integer = 0
    Dim TotalAre As Double = 0
    Dim Lin1, Paper1 As Single
    Dim Lin2(230) As Single
    Dim Paper2(230) As Single

    ''' <summary>
    ''' The first two clicks only advance the tab and rerun 分析; a click on the last tab draws.
    ''' </summary>
    Public Overrides Sub 開始繪製()
        Select Case TabControl1.SelectedIndex
            Case 0
                TabControl1.SelectedIndex = 1
                ButtonNext.Text = My.Resources.下一步
                分析()
            Case 1
                TabControl1.SelectedIndex = 2
                ButtonNext.Text = My.Resources.繪製稿件
                分析()
            Case 2
                繪製盒型()

        End Select

    End Sub
    ''' <summary>
    ''' Lays out Model_H rows of Model_W boxes. Each even row is turned 180 degrees, starts TunkoH -
    ''' PLY/2 to the right and nests back by UseCommon_distance, while later odd rows overlap by
    ''' TunkoH - PLY/2. With cell 41.45, no gaps, UseCommon_distance 25 and tongue 1.45, row 2 sits
    ''' at 16.45 and row 3 at 56.45.
    ''' </summary>
    Sub 拼版()
        Dim n1 As Single
        Dim h1, v1 As Integer
        Dim h2 As Single = 0
        n1 = 0
        Dim a As Integer
        ' The base group stays as the first box. Every other box is a Duplicate of it, moved by an
        ' offset from the base, so n1 and h2 are totals rather than steps.
        mod_Module1.S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        mod_Module1.S1.Rotate(-90.0)
        ' 計算A gives SingModel_Wd and singModel_Hd the same formula, so this move is zero and only
        ' the quarter turn takes effect.
        mod_Module1.S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        For h1 = 1 To Model_H
            If h1 = 1 And h1 = 1 Then
                n1 = 0
            ElseIf h1 = 1 Then
                n1 = 0
            ElseIf h1 Mod 2 = 0 Then
                h2 = h2 + singModel_Hd + Gap_H - UseCommon_distance
            Else
                h2 = h2 + singModel_Hd + Gap_H - (TunkoH - PLY / 2)
            End If
            If h1 Mod 2 = 0 Then
                n1 = TunkoH - PLY / 2
            Else
                n1 = 0
            End If
            If h1 Mod 2 = 0 Then
            Else
            End If
            For v1 = 1 To Model_W
                If v1 = 1 Then
                    If h1 > 1 Then
                        mod_Module1.S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        mod_Module1.S1.Name = "Dstr_BoxGroup" & a
                        If h1 Mod 2 = 0 Then
                            mod_Module1.S1.Rotate(180.0)
                        End If
                        mod_Module1.S1.Move(n1, h2)
                    End If
                Else
                    ' Each further column advances by one cell plus Gap_W, less the tongue
                    ' overlap. With cell 41.45, no gap and tongue 1.45, that is 40 per column.
                    n1 = n1 + SingModel_Wd + Gap_W - (TunkoH - PLY / 2)
                    mod_Module1.S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    mod_Module1.S1.Name = "Dstr_BoxGroup" & a
                    If h1 Mod 2 = 0 Then
                        mod_Module1.S1.Rotate(180.0)
                    End If
                    mod_Module1.S1.Move(n1, h2)
                End If
            Next v1
        Next h1
    End Sub

    ''' <summary>
    ''' Transposed layout: columns run in the outer loop and rows in the inner one. Each duplicate
    ''' is moved by (h2, n2), so the row offset goes along x and the column offset along y.
    ''' </summary>
    Sub 拼版轉向()
        Dim h1, v1 As Integer
        Dim n2 As Single = 0
        Dim h2 As Single = 0
        mod_Module1.S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        mod_Module1.S1.Rotate(-90.0)
        mod_Module1.S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        For v1 = 1 To Model_W
            If v1 = 1 Then
                h2 = 0
                n2 = 0
            Else
                ' Once each column's row shifts have cancelled, even and odd columns step by cell
                ' + Gap_W less TunkoH - PLY/2 or less TunkoH. With cell 41.45 and tongue 1.5,
                ' column 2 starts at 40 and column 3 at 79.95.
                If v1 Mod 2 = 0 Then
                    n2 = n2 + SingModel_Wd + Gap_W - (TunkoH - PLY / 2)
                Else
                    n2 = n2 + SingModel_Wd - TunkoH + Gap_W
                End If
            End If
            If v1 Mod 2 = 0 Then
                h2 = 0
            Else
                h2 = 0
            End If
            For h1 = 1 To Model_H
                If h1 = 1 Then
                    If h1 <> 1 Then
                        mod_Module1.S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        mod_Module1.S1.Name = "Dstr_BoxGroup" & h1
                        If v1 = 1 Then
                        Else
                            h2 = h2 + singModel_Hd + Gap_H
                        End If
                        mod_Module1.S1.Move(h2, n2)
                    Else
                        ' On the first row the base group serves column 1. Later columns each get
                        ' a duplicate at the column start, with h2 still 0.
                        If v1 <> 1 Then
                            mod_Module1.S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                            mod_Module1.S1.Name = "Dstr_BoxGroup" & h1
                            If h1 > 1 Then
                                h2 = h2 + singModel_Hd + Gap_H
                            End If
                            mod_Module1.S1.Move(h2, n2)
                        End If
                    End If
                Else
                    mod_Module1.S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    mod_Module1.S1.Name = "Dstr_BoxGroup" & h1
                    ' Rows alternate the column offset by one tongue: an even row is turned and
                    ' shifted by +(TunkoH - PLY/2), and the following odd row shifts back, so n2
                    ' returns to the column line after each pair.
                    If h1 Mod 2 = 0 Then
                        mod_Module1.S1.Rotate(180)
                        n2 = n2 + (TunkoH - PLY / 2)
                    Else
                        n2 = n2 - (TunkoH - PLY / 2)
                    End If
                    ' Same row spacing as 拼版: even rows nest back by UseCommon_distance, odd rows
                    ' by the tongue overlap.
                    If h1 Mod 2 = 0 Then
                        h2 = h2 + singModel_Hd - UseCommon_distance + Gap_H
                    Else
                        h2 = h2 + singModel_Hd + Gap_H - (TunkoH - PLY / 2)
                    End If
                    mod_Module1.S1.Move(h2, n2)
                End If
            Next h1
            ' An even last row leaves n2 one tongue up; the next column starts from its own line.
            If Model_H Mod 2 = 0 Then n2 = n2 - (TunkoH - PLY / 2)
        Next v1
    End Sub

    ''' <summary>
    ''' 計算A runs here with isPicture True, which refreshes the geometry and sheet size without
    ''' touching the result labels or the ByRef outputs.
    ''' </summary>
    Public Sub 繪製盒型()
        Dim pW, pH As Single
        Try
            ' Drawing stops quietly when OpenCorelDraw returns False.
            If OpenCorelDraw() = False Then Exit Sub
            pW = 0
            pH = 0
            計算A(Val(labModel_W.Text), Val(labModel_H.Text), pW, pH, Lin1, Paper1, True)
            SetNewPage()
            ' The page takes the sheet size from 計算A, already swapped when TurnTo_Flage is set and
            ' enlarged by Paper_Gap and the grip.
            DOC1.MasterPage.SetSize(wid_size, heig_size)

            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
            寫說明文字(0.3, -1, mod_DrawStar1.SL * 10 & " X " & mod_DrawStar1.SW * 10 & " X " & mod_DrawStar1.SH * 10 & "mm  紙大: " & Val(LabPaperWd.Text) & " X " & Val(LabPaperHd.Text) & comPaperUnit.Text)
            Me.WindowState = FormWindowState.Minimized
            方形中摺盒()
            ' The flag comes from the 計算A call above, so the layout routine matches the page
            ' orientation just set.
            If TurnTo_Flage = True Then
                拼版轉向()
            Else
                拼版()
            End If


            mod_DrawStar1.全螢幕預覽()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Computes the outline points and draws the cut line into one curve: notched flap edges with
    ''' curves between points 1–10 and 12–21, straight runs, two tongues and two tongue slots.
    ''' Relative to point 0 with SW 15 and SH 5, point 1 is (0, 5), 10 is (15, 20), 11 is (20, 20),
    ''' 12 is (20, 25), 21 is (35, 40) and 22 is (40, 40), so the body spans 2 × (SW + SH).
    ''' </summary>
    Sub 方形中摺盒()
        mod_Module1.crv = Draw.ActiveDocument.CreateCurve
        ' The segment only holds the result: CopyAssign later replaces its curve with crv, so its
        ' start coordinates do not matter.
        mod_Module1.sX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        AX(0) = MoveX
        AY(0) = MoveY
        AX(1) = AX(0)
        AY(1) = AY(0) + mod_DrawStar1.SH
        ' Points 2 to 5 form a notch H2 wide across the diagonal flap edge, H4 in from point 1.
        ' Points 6 to 9 mirror it H4 back from point 10.
        AX(2) = AX(1) + H4 - H2
        AY(2) = AY(1) + H4
        AX(3) = AX(1) + H4 - H2 / 2
        AY(3) = AY(1) + H4 - H2 / 2
        AX(4) = AX(1) + H4 + H2 / 2
        AY(4) = AY(1) + H4 + H2 / 2
        AX(5) = AX(1) + H4
        AY(5) = AY(1) + H4 + H2
        AX(10) = AX(1) + mod_DrawStar1.SW
        AY(10) = AY(1) + mod_DrawStar1.SW
        AX(6) = AX(10) - H4 - H2
        AY(6) = AY(10) - H4
        AX(7) = AX(10) - H4 - H2 / 2
        AY(7) = AY(10) - H4 - H2 / 2
        AX(8) = AX(10) - H4 + H2 / 2
        AY(8) = AY(10) - H4 + H2 / 2
        AX(9) = AX(10) - H4
        AY(9) = AY(10) - H4 + H2
        AX(11) = AX(10) + mod_DrawStar1.SH
        AY(11) = AY(10)
        AX(12) = AX(11)
        AY(12) = AY(11) + mod_DrawStar1.SH
        AX(13) = AX(12) + H4 - H2
        AY(13) = AY(12) + H4
        AX(14) = AX(12) + H4 - H2 / 2
        AY(14) = AY(12) + H4 - H2 / 2
        AX(15) = AX(12) + H4 + H2 / 2
        AY(15) = AY(12) + H4 + H2 / 2
        AX(16) = AX(12) + H4
        AY(16) = AY(12) + H4 + H2
        AX(21) = AX(12) + mod_DrawStar1.SW
        AY(21) = AY(12) + mod_DrawStar1.SW
        AX(17) = AX(21) - H4 - H2
        AY(17) = AY(21) - H4
        AX(18) = AX(21) - H4 - H2 / 2
        AY(18) = AY(21) - H4 - H2 / 2
        AX(19) = AX(21) - H4 + H2 / 2
        AY(19) = AY(21) - H4 + H2 / 2
        AX(20) = AX(21) - H4
        AY(20) = AY(21) - H4 + H2
        AX(22) = AX(21) + mod_DrawStar1.SH
        AY(22) = AY(21)
        AX(23) = AX(22)
        ' Points 23 and 24 leave (SW - TunkoW)/2 at each end of the SW-long right edge, centring
        ' the tongue drawn at point 23.
        AY(23) = AY(22) - (mod_DrawStar1.SW - TunkoW) / 2
        AX(25) = AX(22)
        AY(25) = AY(12)
        AX(24) = AX(22)
        AY(24) = AY(25) + (mod_DrawStar1.SW - TunkoW) / 2
        AX(26) = AX(25) - mod_DrawStar1.SH
        AY(26) = AY(25)
        AX(27) = AX(26)
        AY(27) = AY(11)
        ' The inner run from point 28 starts PLY left of and below point 27.
        AX(28) = AX(27) - PLY
        AY(28) = AY(27) - PLY
        AX(29) = AX(28) + (mod_DrawStar1.SH - PLY) / 2
        AY(29) = AY(28)
        AX(30) = AX(28) + (mod_DrawStar1.SH - PLY)
        AY(30) = AY(28) - (mod_DrawStar1.SH - PLY) / 2
        AX(31) = AX(30)
        AY(31) = AY(30) - (mod_DrawStar1.SW - PLY * 2 - (mod_DrawStar1.SH - PLY) / 2)
        AX(32) = AX(28)
        AY(32) = AY(31)
        AX(33) = AX(28)
        AY(33) = AY(31)
        AX(34) = AX(33)
        AY(34) = AY(33) - (mod_DrawStar1.SH - PLY)
        AX(35) = AX(34) - (mod_DrawStar1.SW - PLY - (mod_DrawStar1.SH - PLY) / 2)
        AY(35) = AY(34)
        AX(36) = AX(35) - (mod_DrawStar1.SH - PLY) / 2
        AY(36) = AY(35) + (mod_DrawStar1.SH - PLY) / 2
        AX(37) = AX(36)
        AY(37) = AY(32)
        AX(38) = AX(37)
        AY(38) = AY(1)
        AX(39) = AX(10)
        AY(39) = AY(38)
        AX(40) = AX(39)
        AY(40) = AY(39)
        AX(41) = AX(40)
        AY(41) = AY(40) - mod_DrawStar1.SH
        ' Points 42 and 43 centre the bottom tongue on the SW-long edge from point 44 to point 41,
        ' which lies on AY(0); MoveY leaves room for the tongue below it.
        AX(42) = AX(41) - (mod_DrawStar1.SW - TunkoW) / 2
        AY(42) = AY(41)
        AX(44) = AX(0)
        AY(44) = AY(0)
        AX(43) = AX(44) + (mod_DrawStar1.SW - TunkoW) / 2
        AY(43) = AY(44)
        AX(45) = AX(37) + (mod_DrawStar1.SW - TunkoW) / 2
        AY(45) = AY(37)
        AX(46) = AX(45) + TunkoW
        AY(46) = AY(45)
        AX(47) = AX(28)
        AY(47) = AY(27) - (mod_DrawStar1.SW - TunkoW) / 2
        AX(48) = AX(47)
        AY(48) = AY(47) - TunkoW

        LineGO1(AX, AY, 0, 1, 0)
        mod_Module1.crv.CreateSubPath(AX(1), AY(1)).AppendCurveSegment2(AX(2), AY(2), AX(1), AY(1) + H5, AX(2) - H5, AY(2))
        LineGO1(AX, AY, 2, 5, 0)
        mod_Module1.crv.CreateSubPath(AX(5), AY(5)).AppendCurveSegment2(AX(6), AY(6), AX(5) + H8, AY(5) + H7, AX(6) - H7, AY(6) - H8)
        LineGO1(AX, AY, 6, 9, 0)
        mod_Module1.crv.CreateSubPath(AX(9), AY(9)).AppendCurveSegment2(AX(10), AY(10), AX(9), AY(9) + H5, AX(10) - H5, AY(10))
        LineGO1(AX, AY, 10, 12, 0)
        mod_Module1.crv.CreateSubPath(AX(12), AY(12)).AppendCurveSegment2(AX(13), AY(13), AX(12), AY(12), AX(13) - H7, AY(13) - H8)
        LineGO1(AX, AY, 13, 16, 0)
        mod_Module1.crv.CreateSubPath(AX(16), AY(16)).AppendCurveSegment2(AX(17), AY(17), AX(16), AY(16) + H5, AX(17) - H5, AY(17))
        LineGO1(AX, AY, 17, 20, 0)
        mod_Module1.crv.CreateSubPath(AX(20), AY(20)).AppendCurveSegment2(AX(21), AY(21), AX(20) + H8, AY(20) + H7, AX(21), AY(21))
        LineGO1(AX, AY, 21, 23, 0)
        舌扣一(AX(23), AY(23), TunkoW, TunkoH, PLY, 2)
        ' Kline_X/Kline_Y are copied right after each 舌扣一 call, before the next one, and kept in
        ' slots 23 to 26 for k線.
        KLineX(23) = Kline_X(1)
        KLineY(23) = Kline_Y(1)
        KLineX(24) = Kline_X(2)
        KLineY(24) = Kline_Y(2)
        LineGO1(AX, AY, 24, 42, 0)
        舌扣一(AX(43), AY(43), TunkoW, TunkoH, PLY, 0)
        KLineX(25) = Kline_X(1)
        KLineY(25) = Kline_Y(1)
        KLineX(26) = Kline_X(2)
        KLineY(26) = Kline_Y(2)
        LineGO1(AX, AY, 43, 44, 0)
        零件.舌扣插孔(AX(45), AY(45), TunkoW, PLY * 2, 1)
        零件.舌扣插孔(AX(47), AY(47), TunkoW, PLY * 2, 2)
        sX.Curve.CopyAssign(mod_Module1.crv)
        sX.Fill.ApplyNoFill()
        sX.Name = "Dstr_BoxTM_Line"
        sX.Selected = True
        ' The cut outline takes outline colour index 0 and k線's creases take index 1, which tells
        ' the two shapes apart.
        mod_Module1.SetOutLineColor(0, mod_Module1.sX)
        k線()
        ' Both shapes are found by name on the size layer and grouped. The tiling routines look
        ' the group up as Dstr_BoxGroup, so these names must stay in step.
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))
        mod_Module1.S1 = Draw.ActiveSelection.Group
        mod_Module1.S1.Name = "Dstr_BoxGroup"
        With Draw.ActivePage
            .Layers(My.Resources.尺寸台紙).Activate()
        End With
    End Sub

    ''' <summary>
    ''' Draws each crease from a pair of KLineX/KLineY slots, copied from AX/AY points, into a
    ''' second curve. It needs the AX/AY values and slots 23–26 left by 方形中摺盒.
    ''' </summary>
    Sub k線()
        mod_Module1.crv = Draw.ActiveDocument.CreateCurve
        mod_Module1.sX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        KLineX(1) = AX(10)
        KLineY(1) = AY(10)
        KLineX(2) = AX(40)
        KLineY(2) = AY(40)
        LineGO1(KLineX, KLineY, 1, 2, 1)
        KLineX(3) = AX(11)
        KLineY(3) = AY(11)
        KLineX(4) = AX(37)
        KLineY(4) = AY(37)
        LineGO1(KLineX, KLineY, 3, 4, 1)
        KLineX(5) = AX(21)
        KLineY(5) = AY(21)
        KLineX(6) = AX(26)
        KLineY(6) = AY(26)
        LineGO1(KLineX, KLineY, 5, 6, 1)
        KLineX(7) = AX(28)
        KLineY(7) = AY(28)
        KLineX(8) = AX(47)
        KLineY(8) = AY(47)
        LineGO1(KLineX, KLineY, 7, 8, 1)
        KLineX(9) = AX(12)
        KLineY(9) = AY(12)
        KLineX(10) = AX(26)
        KLineY(10) = AY(26)
        LineGO1(KLineX, KLineY, 9, 10, 1)
        KLineX(11) = AX(11)
        KLineY(11) = AY(11)
        KLineX(12) = AX(27)
        KLineY(12) = AY(27)
        LineGO1(KLineX, KLineY, 11, 12, 1)
        KLineX(13) = AX(37)
        KLineY(13) = AY(37)
        KLineX(14) = AX(45)
        KLineY(14) = AY(45)
        LineGO1(KLineX, KLineY, 13, 14, 1)
        KLineX(15) = AX(1)
        KLineY(15) = AY(1)
        KLineX(16) = AX(40)
        KLineY(16) = AY(40)
        LineGO1(KLineX, KLineY, 15, 16, 1)
        KLineX(17) = AX(11)
        KLineY(17) = AY(11)
        KLineX(18) = AX(33)
        KLineY(18) = AY(33)
        LineGO1(KLineX, KLineY, 17, 18, 1)
        KLineX(19) = AX(48)
        KLineY(19) = AY(48)
        KLineX(20) = AX(32)
        KLineY(20) = AY(32)
        LineGO1(KLineX, KLineY, 19, 20, 1)
        KLineX(21) = AX(46)
        KLineY(21) = AY(46)
        KLineX(22) = AX(33)
        KLineY(22) = AY(33)
        LineGO1(KLineX, KLineY, 21, 22, 1)
        LineGO1(KLineX, KLineY, 23, 24, 1)
        LineGO1(KLineX, KLineY, 25, 26, 1)
        sX.Curve.CopyAssign(mod_Module1.crv)
        sX.Fill.ApplyNoFill()
        sX.Name = "Dstr_Boxk_Line"
        sX.Selected = True
        mod_Module1.SetOutLineColor(1, mod_Module1.sX)
    End Sub

    ''' <summary>
    ''' Reads the fields, sets the shared geometry and returns the boxes per sheet, Model_W ×
    ''' Model_H. Text sizes are divided by 10, and 繪製盒型's caption multiplies them back into mm.
    ''' While InitFlage is False it returns 0 and changes nothing.
    ''' </summary>
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Int32
        Dim tmp As Single
        Dim 張數 As Double
        If InitFlage = False Then
            Return 0
        End If
        mod_DrawStar1.SW = Val(txt_SizeRL.Text) / 10
        mod_DrawStar1.SH = Val(txt_SizeDep.Text) / 10
        ' TunkoW comes from TxtTonHd and is used as the tongue's length along its edge. TunkoH
        ' comes from TxtTonWd and feeds the layout overlap TunkoH - PLY/2.
        TunkoW = Val(TxtTonHd.Text) / 10
        TunkoH = Val(TxtTonWd.Text) / 10
        Paper_Gap = Val(txtPaper_Gap.Text) / 10
        ' The grip is entered in the press unit, like the other press sizes.
        Select Case bLabPrintUnit
            ' A unit outside these three cases leaves Grip_Size at its previous value.
            Case My.Resources.公分
                Grip_Size = Val(txtGrip_Size.Text)
            Case My.Resources.吋
                Grip_Size = 英吋轉公分(Val(txtGrip_Size.Text), 3)
            Case My.Resources.寸
                Grip_Size = 台寸轉公分(Val(txtGrip_Size.Text), 3)
        End Select
        Gap_W = Val(txtGap_W.Text) / 10
        Gap_H = Val(txtGap_H.Text) / 10
        AppraiseNumber = Val(txtAppraiseNumber.Text)
        Model_W = Model_W1
        Model_H = Model_H1
        PLY = 0.1
        ' H1 is the diagonal of an SW square, and H4 = H3/√2 reduces to SW/3. For SW 15: H1 ≈
        ' 21.21, H3 ≈ 7.07 and H4 = 5, leaving H6 = 5 between the two H4 stretches.
        H1 = Math.Sqrt(mod_DrawStar1.SW ^ 2 + mod_DrawStar1.SW ^ 2)
        H2 = PLY * 4
        H3 = H1 / 3
        H4 = Math.Sqrt((H3 ^ 2) / 2)
        H5 = H4 / 3 * 2
        H6 = mod_DrawStar1.SW - H4 * 2
        H7 = H6 / 3
        H8 = H6 / 4
        InsertSize = 取得糊邊尺寸(mod_DrawStar1.SH)
        ' earsize shrinks with depth in bands: SH 12 gives 4.2, SH 8 gives 4.4 and SH 3 gives 2.1.
        ' The result is capped at SW/2 - 0.2.
        If mod_DrawStar1.SH >= 10 Then
            earsize = mod_DrawStar1.SH * 0.35
        ElseIf mod_DrawStar1.SH >= 7 And mod_DrawStar1.SH < 10 Then
            earsize = mod_DrawStar1.SH * 0.55
        ElseIf mod_DrawStar1.SH > 5 And mod_DrawStar1.SH < 7 Then
            earsize = mod_DrawStar1.SH * 0.7
        ElseIf mod_DrawStar1.SH <= 5 And mod_DrawStar1.SH > 2 Then
            earsize = mod_DrawStar1.SH * 0.7
        ElseIf mod_DrawStar1.SH <= 2 Then
            earsize = mod_DrawStar1.SH * 0.8
        End If
        If earsize >= mod_DrawStar1.SW / 2 Then
            earsize = mod_DrawStar1.SW / 2 - 0.2
        End If
        UseCommon_distance = H4 + mod_DrawStar1.SH + mod_DrawStar1.SW
        ' The outline is 2 × (SW + SH) in both directions, plus one tongue less half a PLY. For SW
        ' 15, SH 5 and TunkoH 1.5 that is 41.45.
        SingModel_Wd = (mod_DrawStar1.SW + mod_DrawStar1.SH) * 2 + TunkoH - PLY / 2
        singModel_Hd = (mod_DrawStar1.SW + mod_DrawStar1.SH) * 2 + TunkoH - PLY / 2
        ' Neighbouring columns overlap by TunkoH - PLY/2. For odd Model_W every join overlaps and
        ' one tongue is added back: three columns of 41.45 with tongue 1.45 give 124.35 - 2.9 +
        ' 1.45 = 122.9. For even Model_W only Model_W/2 overlaps are taken, and a tongue is added
        ' back when Model_H is also even.
        If Model_W Mod 2 = 1 Then
            wid_size = SingModel_Wd * Model_W + Gap_W * (Model_W - 1) - (TunkoH - PLY / 2) * (Model_W - 1) + (TunkoH - PLY / 2)
        ElseIf Model_H Mod 2 = 1 Then
            wid_size = SingModel_Wd * Model_W + Gap_W * (Model_W - 1) - (TunkoH - PLY / 2) * ((Model_W - Model_W Mod 2) / 2)
        Else
            wid_size = SingModel_Wd * Model_W + Gap_W * (Model_W - 1) - (TunkoH - PLY / 2) * ((Model_W - Model_W Mod 2) / 2) + (TunkoH - PLY / 2)
        End If
        If Model_H Mod 2 = 1 Then
            ' Each pair of rows nests, saving UseCommon_distance plus TunkoH. For Model_H = 2 (the
            ' Else branch), cell 41.45, no gap and UseCommon_distance 25, the height is 82.9 - 25 -
            ' 1.5 + 1.45 = 57.85.
            heig_size = singModel_Hd * Model_H + Gap_H * (Model_H - 1) - (UseCommon_distance * ((Model_H - Model_H Mod 2) / 2)) - (TunkoH * ((Model_H - Model_H Mod 2) / 2))
        Else
            heig_size = singModel_Hd * Model_H + Gap_H * (Model_H - 1) - (UseCommon_distance * ((Model_H - Model_H Mod 2) / 2)) - (TunkoH * ((Model_H - Model_H Mod 2) / 2)) + (TunkoH - PLY / 2)
        End If
        ' The longer side becomes wid_size, and after a swap one extra tongue is added to the new
        ' height.
        If heig_size > wid_size Then
            tmp = heig_size
            heig_size = wid_size
            wid_size = tmp
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If
        If TurnTo_Flage = True Then
            heig_size = heig_size + (TunkoH - PLY / 2)
        Else
        End If
        ' The outline starts Paper_Gap in from the left and one tongue plus Paper_Gap up, leaving
        ' room for the bottom tongue below AY(0).
        MoveY = TunkoH - PLY / 2 + Paper_Gap
        MoveX = Paper_Gap
        wid_size = wid_size + Paper_Gap * 2
        ' Height gains one Paper_Gap, 0.5 and the grip; the 0.5 is taken off again when
        ' ChkTonToGrp is checked.
        heig_size = heig_size + Paper_Gap + 0.5
        heig_size = heig_size + Grip_Size
        If ChkTonToGrp.Checked = True Then
            heig_size = heig_size - 0.5
        End If
        If isPicture = False Then
            pmw = wid_size
            pmh = heig_size
            ' Only the reported size is converted to the print unit; wid_size and heig_size stay
            ' unconverted for the page. An unknown unit is converted like 寸.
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
            ' Any fraction of a sheet is rounded up. For 1000 boxes at 3 per sheet: 333.33 becomes
            ' 334, and 2001 boxes at 40 per sheet: 50.025 becomes 51.
            張數 = AppraiseNumber / (Model_W * Model_H)
            If 張數 <> Int(張數) Then
                張數 = Int(張數) + 1
            End If
            ' The sheet count is split into whole 500s and a remainder: 1234 sheets gives LabPaper
            ' 234 and labLin 2, returned through PAPER1 and LIN1.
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
    ''' Fills default sizes, hides the height field and style groups, and sets InitFlage before 分析,
    ''' so 計算A no longer returns 0 early.
    ''' </summary>
    Private Sub BA018_Frm_方型中折盒_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txt_SizeRL.Text = 150
        txt_SizeDep.Text = 50
        Label3.Visible = False
        Label6.Visible = False
        txt_SizeHieght.Visible = False
        GroupBox7.Visible = False

        GroupBoxStyle.Visible = False
        GroupBoxEarStyle.Visible = False
        PictureBox1.Image = My.Resources.方形中摺盒平面圖
        InitFlage = True
        分析()

    End Sub
End Class
