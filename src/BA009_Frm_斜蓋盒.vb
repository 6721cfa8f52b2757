''' <summary>
''' Draws a slanted-lid box die line in CorelDraw and tiles copies of it across one sheet. 計算A reads
''' the form's millimetre inputs and converts them to centimetres. From them it derives the panel,
''' ear and overlap sizes, the size of one tile and of the sheet, and whether the layout has to be
''' turned. 開始繪製 runs it, opens a page of that size, and calls 插底糊底盒斜蓋盒. That method builds the cut
''' outline from the points set by 座標值 and the creases from k線, then groups both as "Dstr_BoxGroup".
''' 拼版 or 拼版轉向 then duplicates that group across the grid. Every size passes between these steps
''' through class fields, so 計算A must run before any drawing method.
''' </summary>
Public Class BA009_Frm_斜蓋盒
    ''' <summary>
    ''' All of these are in centimetres once 計算A has run, because it divides the millimetre text
    ''' boxes by 10.
    ''' </summary>
    Dim SL, SW, SH, TonWd, TonHe, A_Size, B_Size, Yb, InsertSize, EarSize, Wid_Size, Heig_Size, MoveY, MoveX As Single
    ''' <summary>
    ''' 座標值 fills the Ax/Ay outline points. k線 fills Cx/Cy with crease endpoints, two consecutive
    ''' slots per crease.
    ''' </summary>
    Dim Ax(100), Ay(100), Bx(100), By(100), Cx(50), Cy(50), tt, Dx(50), Dy(50), kx1, ky1, kx2 As Single '各點定位座標
    Dim Startindex As Boolean
    Dim SW2 As Single
    ''' <summary>
    ''' This is the fixed 1 cm offset that places point 9 diagonally from point 7.
    ''' </summary>
    Dim eW As Single = 1
    Dim Sb, Kline_X1, Kline_Y1, Kline_X2, Kline_Y2 As Single
    ''' <summary>
    ''' Slots 1–2 get the lid crease from UP_lid1. Slots 3–6 get the bottom creases from 糊底底片, and
    ''' k線 draws those only for the glued-bottom style.
    ''' </summary>
    Dim KLineX(10), KLineY(10), TonMoveSize, Gap_W, Gap_H As Single
    Dim AppraiseNumber As Long
    ''' <summary>
    ''' 計算A sets this to True when the stacked height exceeds the width. 開始繪製 then tiles with 拼版轉向.
    ''' </summary>
    Dim TurnTo_Flage As Boolean
    Dim SingModel_Wd As Single
    Dim singModel_Hd As Single = 0.0
    ''' <summary>
    ''' These are how far neighbouring rows overlap when every second row is turned 180°. Both
    ''' evaluate to Sb + InsertSize − EarSize.
    ''' </summary>
    Dim UseCommon_distance, UseCommon_distance2, Paper_Gap, Grip_Size As Single
    Dim Model_W, Model_H As Integer
    Dim TomSize As Single
    Dim modl As Integer
    Dim ModpW(230) As Single
    Dim ModpH(230) As Single
    Dim Modw(230) As Integer
    Dim ModH(230) As Integer
    Dim Totalmod As Integer = 0
    Dim TotalAre As Double = 0.0
    ''' <summary>
    ''' 開始繪製 passes these ByRef to 計算A. Because it passes isPicture = True, 計算A leaves them
    ''' unchanged.
    ''' </summary>
    Dim Lin1, Paper1 As Single
    Dim Lin2(230) As Single
    Dim Paper2(230) As Single

    Public Overrides Sub ShowPicture()
        ' The preview image follows the bottom style: the tuck-in bottom for RadioStyls1,
        ' otherwise the glued bottom.
        If RadioStyls1.Checked Then
            PictureBox1.Image = My.Resources.斜邊蓋盒插底左糊平面圖
        Else
            PictureBox1.Image = My.Resources.斜邊蓋盒糊底左糊平面圖
        End If

    End Sub

    Public Overrides Sub 開始繪製()

        Try
            Dim pW, pH As Single
            pW = 0.0
            pH = 0.0
            ' If CorelDraw cannot be opened, the method stops before any size is computed or page
            ' is made.
            If mainModule.OpenCorelDraw() = False Then Exit Sub
            WindowState = FormWindowState.Minimized
            計算A(Val(labModel_W.Text), Val(labModel_H.Text), pW, pH, Lin1, Paper1, True)
            ' The page is created before its size is set, and the size comes from 計算A, so the
            ' order of these steps matters.
            SetNewPage()
            ' Wid_Size and Heig_Size already include the paper gap, the 0.5 cm margin and the
            ' grip, and are already swapped if the layout is turned.
            mod_Module1.DOC1.MasterPage.SetSize(Wid_Size, Heig_Size)
            寫說明文字(0, -(Heig_Size / 2 - 0.5), SL * 10 & " X " & SW * 10 & " X " & SH * 10 & "mm")
            插底糊底盒斜蓋盒()
            ' The first tile drawn above stays in place. Both tiling methods only add duplicates
            ' of it.
            If TurnTo_Flage Then
                拼版轉向()
            Else
                拼版()
            End If


            mod_DrawStar1.全螢幕預覽()

        Catch ex As Exception
            ' Any failure from CorelDraw or the calculations is shown as a message and not
            ' rethrown.
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Sub 拼版()
        Dim i, J As Integer
        Dim x1, y1 As Single
        x1 = 0.0
        y1 = 0.0
        For i = 1 To Model_W '行數

            ' Column offsets accumulate one tile width plus Gap_W per column, e.g. column 3 sits
            ' at 2 × (SingModel_Wd + Gap_W).
            If i = 1 And J = 1 Then x1 = 0.0 Else If i = 1 Then x1 = 0 Else x1 = x1 + SingModel_Wd + Gap_W
            y1 = 0

            If i Mod 2 = 0 Then
            Else

            End If
            ' Each row offset is built up from the previous row's offset. For 3 rows, row 2 sits
            ' at Hd + Gap_H − overlap and row 3 at 2·Hd + 2·Gap_H − overlap. This matches the
            ' single overlap 計算A subtracts for 3 rows.
            For J = 1 To Model_H ' 列數

                If J = 1 Then
                    '第一列
                    If i > 1 Then
                        ' Cell (1,1) is the original group, so only later columns duplicate in the
                        ' first row. Move is relative, so the offset counts from the original's
                        ' position.
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        ' The copies get a numeric suffix, so the name "Dstr_BoxGroup" used for
                        ' lookups keeps pointing at the original.
                        S1.Name = "Dstr_BoxGroup" & i
                        S1.Move(x1, y1)
                    End If


                Else
                    '其他列
                    If J Mod 2 = 0 Then
                        y1 = y1 + singModel_Hd + Gap_H - UseCommon_distance
                    Else
                        If RadioButton5.Checked Then
                            If J Mod 2 = 0 Then
                                y1 = y1 + singModel_Hd + Gap_H - UseCommon_distance2
                            Else
                                y1 = y1 + singModel_Hd + Gap_H
                            End If
                        Else
                            y1 = y1 + singModel_Hd + Gap_H
                        End If
                    End If

                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & i
                    ' Even rows are turned 180° so that their lids nest into the row below. This
                    ' is why only even rows subtract the overlap.
                    If J Mod 2 <> 1 Then
                        S1.Rotate(180.0)
                    End If
                    S1.Move(x1, y1)
                End If

            Next
        Next i
    End Sub

    Public Sub 拼版轉向()
        Dim i, J As Integer
        Dim x1, y1 As Single
        Dim x2, y2 As Single
        x1 = 0.0
        y1 = 0.0
        x2 = 0.0
        y2 = 0.0

        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        ' In the turned layout the tile is a quarter-turn. Shifting it by half the difference of
        ' its two sizes on each axis compensates for the swap of width and height.
        S1.Rotate(-90.0)
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)

        ' Here the outer loop runs over Model_H and steps along x. The inner loop runs over
        ' Model_W and steps along y, because the grid has been turned.
        For i = 1 To Model_H '行數
            If i = 1 Then
                x2 = 0.0
            Else
                If i Mod 2 = 0 Then
                    ' Even columns nest into the one before, so they advance by one tile height
                    ' minus UseCommon_distance2. Odd columns advance by the full height plus
                    ' Gap_H.
                    x2 = x2 + singModel_Hd - UseCommon_distance2 + Gap_H
                Else
                    If RadioButton5.Checked Then
                        x2 = x2 + singModel_Hd + Gap_H
                    Else
                        x2 = x2 + singModel_Hd + Gap_H
                    End If
                End If
            End If


            If i = 1 Then x1 = 0.0
            x1 = 0.0

            For J = 1 To Model_W ' 列數
                ' In the first column the rotated original fills the first cell, so only later
                ' cells duplicate.
                If i = 1 Then
                    If J <> 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & i

                        x1 = x1 + SingModel_Wd + Gap_W

                        S1.Move(x2, x1)


                    End If
                Else

                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate

                    ' Even columns are flipped 180° to nest with their neighbours, mirroring how
                    ' 拼版 flips even rows.
                    If i Mod 2 = 0 Then
                        S1.Rotate(180)
                    End If

                    S1.Name = "Dstr_BoxGroup" & i

                    If J > 1 Then

                        x1 = x1 + SingModel_Wd + Gap_W
                    End If

                    ' x2 is the horizontal offset and x1 the vertical one. The argument order
                    ' looks swapped compared with 拼版, but it follows from the turned grid.
                    S1.Move(x2, x1)

                End If
            Next
        Next i
    End Sub

    '插底糊底盒
    Sub 插底糊底盒斜蓋盒_old()

        座標值()


        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate
        crv = Draw.ActiveDocument.CreateCurve ' 開始記入座標點

        sX = Draw.ActiveLayer.CreateLineSegment(Ax(0), Ay(0), Ax(0), Ay(0)) '  起點
        LineGO1(Ax, Ay, 0, 1, 0)

        BoxEarNew1(Ax(1), Ay(1), EarSize, SW2, A_Size, B_Size, 1, 0)
        LineGO1(Ax, Ay, 8, 10, 0)
        LineGO1(Ax, Ay, 11, 12, 0)


        UP_lid1(Ax(12), Ay(12), SL, SW2, InsertSize, TonWd, 0, Kline_X, Kline_Y)
        KLineX(1) = mod_DrawStar1.Kline_X(1)
        KLineY(1) = mod_DrawStar1.Kline_Y(1)
        KLineX(2) = mod_DrawStar1.Kline_X(2)
        KLineY(2) = mod_DrawStar1.Kline_Y(2)


        LineGO1(Ax, Ay, 19, 20, 0)
        LineGO1(Ax, Ay, 21, 23, 0)
        BoxEarNew1(Ax(23), Ay(23), EarSize, SW2, A_Size, B_Size, 6, 0)
        LineGO1(Ax, Ay, 30, 31, 0)

        ' Here the bottom style is chosen by RadioButton5, and the tuck-in bottom gets SH, SW, SL
        ' in that order.
        If RadioButton5.Checked Then
            插底底片(Ax(39), Ay(39), 0.0, SH, SW, SL, B_Size, 0)
        Else
            糊底底片(Ax(39), Ay(39), 0.0, SH, SW, SL, A_Size, Me)
            KLineX(3) = mod_DrawStar1.Kline_X(1)
            KLineY(3) = mod_DrawStar1.Kline_Y(1)
            KLineX(4) = mod_DrawStar1.Kline_X(2)
            KLineY(4) = mod_DrawStar1.Kline_Y(2)

            KLineX(5) = mod_DrawStar1.Kline_X(3)
            KLineY(5) = mod_DrawStar1.Kline_Y(3)


            KLineX(6) = mod_DrawStar1.Kline_X(4)
            KLineY(6) = mod_DrawStar1.Kline_Y(4)

        End If

        PastSide(Ax(0), Ay(0), SH, InsertSize, "L")


        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        sX.Name = "Dstr_BoxTM_Line"
        sX.Selected = True

        SetOutLineColor(0, sX)

        k線()

        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))

        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate

    End Sub

    '插底糊底盒
    Sub 插底糊底盒斜蓋盒()


        座標值()

        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate
        ' The outline is traced in a fixed order around the box: start edge, first ear, side
        ' panel, lid, second ear, back panel, bottom, glue side. It is then copied into sX in one
        ' step.
        crv = Draw.ActiveDocument.CreateCurve ' 開始記入座標點

        ' The segment starts with zero length at the start point. CopyAssign later replaces its
        ' geometry with the whole traced path.
        sX = Draw.ActiveLayer.CreateLineSegment(Ax(0), Ay(0), Ax(0), Ay(0)) '  起點
        LineGO1(Ax, Ay, 0, 1, 0)

        BoxEarNew1(Ax(1), Ay(1), EarSize, SW2, A_Size, B_Size, 1, 0)
        LineGO1(Ax, Ay, 8, 10, 0)
        LineGO1(Ax, Ay, 11, 12, 0)


        UP_lid1(Ax(12), Ay(12), SL, SW2, InsertSize, TonWd, 0, Kline_X, Kline_Y)
        ' These are copied right after UP_lid1 because Kline_X(1) and Kline_X(2) are read again
        ' after 糊底底片 for KLineX(3) and KLineX(4).
        KLineX(1) = mod_DrawStar1.Kline_X(1)
        KLineY(1) = mod_DrawStar1.Kline_Y(1)
        KLineX(2) = mod_DrawStar1.Kline_X(2)
        KLineY(2) = mod_DrawStar1.Kline_Y(2)


        LineGO1(Ax, Ay, 19, 20, 0)
        LineGO1(Ax, Ay, 21, 23, 0)
        BoxEarNew1(Ax(23), Ay(23), EarSize, SW2, A_Size, B_Size, 6, 0)
        LineGO1(Ax, Ay, 30, 31, 0)

        If RadioStyls1.Checked Then
            ' The hook checkbox only changes the last argument of 插底底片, from 0 to 1.
            If chkInsertHook.Checked Then
                插底底片(Ax(39), Ay(39), 0.0, SL, SW, SH, B_Size, 1)

            Else
                插底底片(Ax(39), Ay(39), 0.0, SL, SW, SH, B_Size, 0)

            End If
        Else
            糊底底片(Ax(39), Ay(39), 0.0, SH, SW, SL, A_Size, Me)
            KLineX(3) = mod_DrawStar1.Kline_X(1)
            KLineY(3) = mod_DrawStar1.Kline_Y(1)
            KLineX(4) = mod_DrawStar1.Kline_X(2)
            KLineY(4) = mod_DrawStar1.Kline_Y(2)

            KLineX(5) = mod_DrawStar1.Kline_X(3)
            KLineY(5) = mod_DrawStar1.Kline_Y(3)


            KLineX(6) = mod_DrawStar1.Kline_X(4)
            KLineY(6) = mod_DrawStar1.Kline_Y(4)

        End If

        ' The glue side is drawn last, from the start point, using SH for its length and
        ' InsertSize for its width.
        PastSide(Ax(0), Ay(0), SH, InsertSize, "L")


        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        ' k線 and the grouping step below look this name up, so it has to be set before they run.
        sX.Name = "Dstr_BoxTM_Line"
        sX.Selected = True

        SetOutLineColor(0, sX)

        k線()

        ' The group needs both named shapes to exist, so this must follow k線.
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))

        S1 = Draw.ActiveSelection.Group
        ' 拼版 and 拼版轉向 find the tile by this exact name.
        S1.Name = "Dstr_BoxGroup"
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate

    End Sub

    Sub 座標值()

        ' The start point is offset right by InsertSize + Paper_Gap, since MoveY is negative,
        ' leaving room for the glue side. It is offset up by TomSize + SH + Paper_Gap, leaving
        ' room for the lid above.
        Ax(0) = -MoveY : Ay(0) = MoveX ' 起點

        ' Horizontally the panels run SL, SW, SL, SW from the start. This gives the 2·(SL + SW)
        ' that, plus InsertSize, makes SingModel_Wd.
        Ax(1) = Ax(0) + SL : Ay(1) = Ay(0)
        ' The B_Size/2 and A_Size offsets come from the board thickness preset chosen in 計算A. They
        ' keep ears and creases clear of the fold.
        Ax(2) = Ax(1) + A_Size : Ay(2) = Ay(1) - B_Size / 2

        Ax(8) = Ax(1) + SW2 : Ay(8) = Ay(1)
        Ax(7) = Ax(8) - B_Size : Ay(7) = Ay(8) - B_Size / 2
        Ax(9) = Ax(7) + eW : Ay(9) = Ay(7) + eW

        Ax(10) = Ax(1) + SW : Ay(10) = Ay(1)
        ' Point 11 is half the depth below the top edge. Points 12 and 13 then rise Sb and a
        ' further SW2 above it to frame the slanted lid.
        Ax(11) = Ax(10) : Ay(11) = Ay(10) - (SW2)

        Ax(12) = Ax(11) : Ay(12) = Ay(11) + Sb
        Ax(13) = Ax(11) : Ay(13) = Ay(11) + Sb + SW2

        ' Points 18–21 repeat points 13–10 shifted by one length SL, so the second side panel
        ' matches the first.
        Ax(18) = Ax(13) + SL : Ay(18) = Ay(13)
        Ax(19) = Ax(12) + SL : Ay(19) = Ay(12)
        Ax(20) = Ax(11) + SL : Ay(20) = Ay(11)
        Ax(21) = Ax(10) + SL : Ay(21) = Ay(10)

        Ax(23) = Ax(21) + SW2 : Ay(23) = Ay(21)

        Ax(24) = Ax(23) + B_Size : Ay(24) = Ay(23) - B_Size / 2
        Ax(22) = Ax(23) - 1 : Ay(22) = Ay(23) + 1

        Ax(30) = Ax(21) + (SW) : Ay(30) = Ay(21)
        Ax(29) = Ax(30) - A_Size : Ay(29) = Ay(30) - B_Size / 2

        ' Point 31 and the points after it sit SH below the top edge, along the line where the
        ' bottom flaps begin.
        Ax(31) = Ax(30) : Ay(31) = Ay(30) - SH
        Ax(32) = Ax(31) - A_Size : Ay(32) = Ay(31)

        Ax(34) = Ax(21) : Ay(34) = Ay(21) - SH
        Ax(33) = Ax(34) + B_Size : Ay(33) = Ay(34)

        Ax(35) = Ax(10) : Ay(35) = Ay(10) - SH
        Ax(36) = Ax(35) - B_Size : Ay(36) = Ay(35)
        Ax(38) = Ax(1) : Ay(38) = Ay(1) - SH
        Ax(37) = Ax(38) + A_Size : Ay(37) = Ay(38)

        Ax(39) = Ax(0) : Ay(39) = Ay(0) - SH

        Ax(40) = Ax(0) : Ay(40) = Ay(0) - SH
        ' Points 41 and 42 move InsertSize both across and vertically from the left edge. This
        ' cuts the glue strip's corners at 45°.
        Ax(41) = Ax(40) - (InsertSize) : Ay(41) = Ay(40) + (InsertSize)
        Ax(42) = Ax(0) - (InsertSize) : Ay(42) = Ay(0) - (InsertSize)
        Ax(43) = Ax(0) : Ay(43) = Ay(0)

    End Sub


    Sub k線()

        crv = Draw.ActiveDocument.CreateCurve ' 開始記入座標點
        ' LineGO1 takes a pair of arrays and a start and end index, so each crease's two endpoints
        ' are copied into consecutive Cx/Cy slots first.
        sX = Draw.ActiveLayer.CreateLineSegment(Cx(1), Cy(1), Cx(1), Cy(1)) '  起點

        Cx(1) = Ax(2) : Cy(1) = Ay(2)
        Cx(2) = Ax(7) : Cy(2) = Ay(7)
        LineGO1(Cx, Cy, 1, 2, 1)

        Cx(3) = Ax(8) : Cy(3) = Ay(8)
        Cx(4) = Ax(11) : Cy(4) = Ay(11)
        LineGO1(Cx, Cy, 3, 4, 1)


        Cx(5) = Ax(11) : Cy(5) = Ay(11)
        ' Reusing Cy(5) keeps this crease exactly horizontal.
        Cx(6) = Ax(20) : Cy(6) = Cy(5)
        LineGO1(Cx, Cy, 5, 6, 1)

        Cx(7) = Ax(12) : Cy(7) = Ay(12)
        Cx(8) = Ax(19) : Cy(8) = Cy(7)
        LineGO1(Cx, Cy, 7, 8, 1)

        Cx(9) = Ax(20) : Cy(9) = Ay(20)
        Cx(10) = Ax(23) : Cy(10) = Ay(23)
        LineGO1(Cx, Cy, 9, 10, 1)


        Cx(11) = Ax(24) : Cy(11) = Ay(24)
        Cx(12) = Ax(29) : Cy(12) = Cy(11)
        LineGO1(Cx, Cy, 11, 12, 1)

        Cx(13) = Ax(39) : Cy(13) = Ay(39)
        Cx(14) = Ax(38) : Cy(14) = Ay(38)
        LineGO1(Cx, Cy, 13, 14, 1)

        Cx(15) = Ax(37) : Cy(15) = Ay(37)
        Cx(16) = Ax(36) : Cy(16) = Ay(36)
        LineGO1(Cx, Cy, 15, 16, 1)

        Cx(17) = Ax(35) : Cy(17) = Ay(35)
        Cx(18) = Ax(34) : Cy(18) = Ay(34)
        LineGO1(Cx, Cy, 17, 18, 1)

        Cx(19) = Ax(33) : Cy(19) = Ay(33)
        Cx(20) = Ax(32) : Cy(20) = Ay(32)
        LineGO1(Cx, Cy, 19, 20, 1)

        ' The lid crease saved after UP_lid1 is drawn for every style.
        LineGO1(KLineX, KLineY, 1, 2, 1)

        ' Only the glued bottom fills slots 3–6, so they are drawn just for that style.
        If RadioStyls2.Checked Then
            LineGO1(KLineX, KLineY, 3, 4, 1)
            LineGO1(KLineX, KLineY, 5, 6, 1)
        End If

        ' These four vertical creases run from the top edge down SH at each panel boundary: x =
        ' Ax(0), Ax(1), Ax(11) and Ax(20).
        Cx(21) = Ax(0) : Cy(21) = Ay(0) ' 左側
        Cx(22) = Ax(39) : Cy(22) = Ay(39) ' 下面長度線
        LineGO1(Cx, Cy, 21, 22, 1)
        Cx(23) = Ax(1) : Cy(23) = Ay(1)
        Cx(24) = Ax(38) : Cy(24) = Ay(38)
        LineGO1(Cx, Cy, 23, 24, 1)

        Cx(25) = Ax(11) : Cy(25) = Ay(11)
        Cx(26) = Ax(35) : Cy(26) = Ay(35)
        LineGO1(Cx, Cy, 25, 26, 1)

        Cx(27) = Ax(20) : Cy(27) = Ay(20)
        Cx(28) = Ax(34) : Cy(28) = Ay(34)
        LineGO1(Cx, Cy, 27, 28, 1)


        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        ' The grouping step in 插底糊底盒斜蓋盒 selects the crease path by this name.
        sX.Name = "Dstr_Boxk_Line"
        SetOutLineColor(1, sX)


    End Sub

    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer
        ' Before the form's Load has finished this returns 0, and the ByRef outputs are left as
        ' passed.
        If InitFlage = False Then Exit Function

        SL = Val(txt_SizeRL.Text) / 10
        SW = Val(txt_SizeDep.Text) / 10
        SH = Val(txt_SizeHieght.Text) / 10
        Paper_Gap = Val(txtPaper_Gap.Text) / 10
        ' The grip margin is typed in the print unit, so it is converted to centimetres. Unlike
        ' the box sizes, it is not divided by 10.
        Select Case bLabPrintUnit
            Case My.Resources.公分 : Grip_Size = Val(txtGrip_Size.Text)
            Case My.Resources.吋 : Grip_Size = 英吋轉公分(Val(txtGrip_Size.Text), 3)
            Case My.Resources.寸 : Grip_Size = 台寸轉公分(Val(txtGrip_Size.Text), 3)
        End Select

        Gap_W = Val(txtGap_W.Text) / 10
        Gap_H = Val(txtGap_H.Text) / 10
        AppraiseNumber = Val(txtAppraiseNumber.Text)
        Model_W = Model_W1
        Model_H = Model_H1
        SW2 = (SW) / 2
        If TongBuckChkBox.Checked Then
            TonWd = Val(TxtTonWd.Text) / 10
            TonHe = Val(TxtTonHd.Text) / 10
        Else
            TonWd = 0
            TonHe = 0
        End If

        If RadioButton1.Checked Then
            A_Size = 0.0
            B_Size = 0.1
            Yb = 0.0
        ElseIf RadioButton2.Checked Then
            A_Size = 0.2
            B_Size = 0.2
            Yb = 0.1
        ElseIf RadioButton3.Checked Then
            A_Size = 0.3
            B_Size = 0.3
            Yb = 0.15
        ElseIf RadioButton4.Checked Then
            A_Size = Val(TxtUserDefPaperDep.Text) / 10
            B_Size = Val(TxtUserDefPaperDep.Text) / 10
            Yb = Val(TxtUserDefPaperDep.Text) / 2 / 10
        End If

        InsertSize = 取得糊邊尺寸(SW)

        ' EarSize scales with the height, e.g. SH = 9.8 falls in the 7–10 band and gives 9.8 ×
        ' 0.55 = 5.39. With SW = 8.6 this reaches SW/2 = 4.3, so the cap below reduces it to 4.1.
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
        Dim Ksa, Ksb As Single
        ' Values are truncated to two decimals before use. For SW = 8.6, 8.6/3 = 2.8667 becomes
        ' 2.86, so Ksa = 5.72. For SL = 12, Ksb = 3.00, which is under the SW/2 cap.
        Ksa = Int(SW / 3 * 100) / 100 * 2
        Ksb = Int(SL / 4 * 100) / 100
        If Ksb > SW / 2 Then Ksb = SW / 2

        Dim Ksd, Ksc As Single
        Ksc = Int(SL / 2 * 100) / 100
        Ksd = Ksb + (Ksb / 2)
        If Ksd > Ksc Then Ksd = Ksc
        ' The tuck-in style takes the larger of Ksa and Ksd, e.g. Ksd = 3 + 1.5 = 4.5, so TomSize
        ' = 5.72. The glued style always uses Ksa.
        If RadioStyls1.Checked Then
            If Ksa > Ksd Then
                TomSize = Ksa
            Else
                TomSize = Ksd
            End If
        Else

            TomSize = Ksa

        End If

        If EarSize >= SW / 2 Then
            EarSize = SW / 2 - 0.2
        End If
        ' For SW2 = 4.3 this is √(18.49 + 8.6) ≈ 5.20.
        Sb = Math.Sqrt((SW2) ^ 2 + (SW2) * 2)

        ' The SW terms cancel, so the overlap is Sb + InsertSize − EarSize.
        UseCommon_distance = Sb - SW + SW + InsertSize - EarSize

        If RadioButton6.Checked Then
            UseCommon_distance2 = Sb - (SW / 2) + SW / 2 + InsertSize - EarSize
        Else
            UseCommon_distance2 = Sb - (SW / 2) + SW / 2 + InsertSize - EarSize
        End If



        SingModel_Wd = (SL + SW) * 2 + (InsertSize)
        ' The SW/2 terms cancel, so a tile is Ksa + SH + Sb + InsertSize tall.
        singModel_Hd = Ksa + (SH - SW / 2) + Sb + SW / 2 + InsertSize

        Wid_Size = (SingModel_Wd) * (Model_W) + (Gap_W) * (Model_W - 1)
        If Model_H Mod 2 = 0 Then
            ' Only every second row overlaps, so the overlap is subtracted floor(rows/2) times,
            ' e.g. once for 3 rows and twice for 4.
            Heig_Size = singModel_Hd * (Model_H) + Gap_H * (Model_H - 1) - UseCommon_distance2 * ((Model_H - Model_H Mod 2) / 2)
        Else
            Heig_Size = singModel_Hd * (Model_H) + Gap_H * (Model_H - 1) - UseCommon_distance2 * ((Model_H - Model_H Mod 2) / 2)
        End If
        ' If the stacked height would exceed the width, the two sizes are swapped so the sheet
        ' stays landscape, and the flag selects 拼版轉向.
        If Heig_Size > Wid_Size Then
            Dim T1 As Single
            T1 = Heig_Size
            Heig_Size = Wid_Size
            Wid_Size = T1
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If

        MoveY = -InsertSize - Paper_Gap : MoveX = TomSize + SH + Paper_Gap

        Wid_Size = Wid_Size + (Paper_Gap * 2)
        ' The gap is added once to the height against twice to the width. The extra 0.5 cm here,
        ' with the caption's offset, makes up the 1 cm total noted.
        Heig_Size = Heig_Size + (Paper_Gap) + 0.5 '正負值加0.5cm 上下左右一起共為1cm
        Heig_Size = Heig_Size + Grip_Size
        If ChkTonToGrp.Checked Then Heig_Size = Heig_Size - 0.5  '同步線是有做拼接時要減去0.5cm

        ' Only the estimate path, not drawing, converts the sheet size back to the print unit and
        ' fills the sheet counts.
        If isPicture = False Then
            pmw = Wid_Size
            pmh = Heig_Size
            Select Case bLabPrintUnit
                Case My.Resources.公分
                    pmw = Wid_Size
                    pmh = Heig_Size
                Case My.Resources.吋
                    pmw = 公分轉英吋(Wid_Size, 3)
                    pmh = 公分轉英吋(Heig_Size, 3)
                Case My.Resources.寸
                    pmw = 公分轉台寸(Wid_Size, 3)
                    pmh = 公分轉台寸(Heig_Size, 3)
                ' Any unit not matched above is treated like 寸.
                Case Else
                    pmw = 公分轉台寸(Wid_Size, 3)
                    pmh = 公分轉台寸(Heig_Size, 3)
            End Select
            Dim 張數 As Double
            ' Sheets per order is the quantity ÷ (columns × rows). Any fraction rounds up to a
            ' whole sheet. For 1000 ÷ 6: 166.67 becomes 167.
            張數 = AppraiseNumber / (Model_W * Model_H)

            If 張數 <> Int(張數) Then 張數 = Int(張數) + 1
            ' Sheets are split into whole 500-sheet bundles and a remainder, e.g. 1200 sheets
            ' gives 200 here and 2 in labLin.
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

    End Function
    Private Sub BA009_Frm_斜蓋盒_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SoftTitle decides below which bottom style and hook option the form opens with.
        Me.Text = SoftTitle
        GroupBoxTon1.Visible = False
        GroupBoxEarStyle.Visible = False

        ' These defaults are in millimetres, like all the size boxes that 計算A divides by 10.
        txt_SizeRL.Text = 120 ' 材料的長度 具體到你的實物寬度和厚度 
        txt_SizeDep.Text = 86
        txt_SizeHieght.Text = 98 '高度

        ChkMale_Female.Visible = False
        ChkMale_Female.Checked = False
        CheckBoxChangeSide.Visible = False
        CheckBoxChangeSide.Checked = False
        Select Case SoftTitle
            Case My.Resources.斜蓋盒插底型
                RadioStyls1.Checked = True

                chkInsertHook.Visible = False
                RadioButton6.Visible = False
            Case My.Resources.斜蓋盒勾插底型


                RadioStyls1.Checked = True
                chkInsertHook.Checked = True
            Case My.Resources.斜蓋盒糊底型
                RadioStyls2.Checked = True

        End Select

        Select Case SoftFunction
            Case 4

            Case 3

                RadioButton6.Visible = False

            Case 2

                RadioButton6.Visible = False

            Case 1

            Case 0
                ' A SoftFunction value of 0 shows this message, and End then terminates the whole
                ' application.
                MsgBox("體驗版到期")
                End

        End Select

        ' 計算A returns immediately until this flag is set, so calculations during form setup are
        ' skipped.
        InitFlage = True
        ShowPicture() '開表單時的圖在選項依標題設好之前就換了,這裡再換一次
        分析()


    End Sub


End Class
