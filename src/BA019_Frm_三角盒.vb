' Lays out a foldable triangular-prism box on a drawing page and tiles copies of it across a
' sheet. 計算A reads the millimetre inputs and divides them by 10 to get centimetres. It derives the
' triangle and tuck-tab geometry into the shared H*, D* and A1 fields and sizes the sheet. 三角盒繪製
' turns those fields into the point table AX/AY, draws the cut outline, four tabs and (via K線) the
' crease lines, and groups them as Dstr_BoxGroup. 拼版 or 拼版轉向, chosen by the TurnTo_Flage that 計算A
' sets, then duplicate that group by name, so 計算A must run before any drawing.
Imports resources = DrawMakerEx.My.Resources.Resources
Public Class BA019_Frm_三角盒
    ''' <summary>
    ''' Outline points of one box in centimetres; 三角盒繪製 fills indexes 0 to 43, and K線 reads them
    ''' back, so K線 must run after that fill.
    ''' </summary>
    Dim AX(50) As Single
    Dim AY(50) As Single
    ''' <summary>
    ''' Material allowance, fixed at 0.1 cm by 計算A; it drops each side panel's edges by Ply from the
    ''' centre panel's and sets the slot height to Ply*2.
    ''' </summary>
    Dim Ply As Single
    ''' <summary>
    ''' Crease-line endpoints; K線 fills indexes 1 to 38 and hands most of them to LineGO1 as
    ''' consecutive pairs.
    ''' </summary>
    Dim KLineX(40) As Single
    Dim kLineY(40) As Single
    Dim D7 As Single
    Dim D13 As Single
    Dim TunkoW As Single
    Dim TunkoH As Single
    Dim Tmpx(10) As Single
    Dim Tmpy(10) As Single
    Dim H2 As Single
    Dim H3 As Single
    Dim H4 As Single
    Dim H5 As Single
    Dim H6 As Single
    Dim H7 As Single
    Dim D3 As Single
    Dim D4 As Single
    Dim H8 As Single
    Dim H9 As Single
    Dim H10 As Single
    Dim MoveX As Single
    Dim MoveY As Single
    ''' <summary>
    ''' Width of the glue flap at the far left, fixed at 1.5 cm by 計算A.
    ''' </summary>
    Dim SideSize As Single
    Dim wid_size As Single '寬度(直)
    Dim heig_size As Single '高度(橫)
    Dim D10 As Double
    Dim D9 As Double
    Dim dSW As Single
    Dim H11 As Double
    Dim D8 As Double
    Dim D11 As Double
    Dim D12 As Double
    Dim A1 As Single
    Dim H1 As Single
    Dim TonMoveSize As Single
    Dim Gap_W As Single
    Dim Gap_H As Single
    Dim AppraiseNumber As Long '總材料數
    ''' <summary>
    ''' True when the untransposed layout is taller than wide; 繪製盒型 then tiles with 拼版轉向 instead of
    ''' 拼版.
    ''' </summary>
    Dim TurnTo_Flage As Boolean
    ''' <summary>
    ''' Bounding size of one box: three panels of SW plus the glue flap across, and the depth SH
    ''' plus two triangle heights down.
    ''' </summary>
    Dim SingModel_Wd As Single
    Dim singModel_Hd As Single
    ''' <summary>
    ''' Row overlap; 計算A sets it to 0, and both the sheet height and 拼版轉向's row step subtract it.
    ''' </summary>
    Dim UseCommon_distance As Single
    Dim Paper_Gap As Single
    Dim Grip_Size As Single
    Dim Model_W As Integer '盒型數 
    Dim Model_H As Integer '盒型數  
    Dim TomSize As Single
    Dim modl As Integer
    Dim ModpW(230) As Single
    Dim ModpH(230) As Single
    Dim Modw(230) As Integer
    Dim ModH(230) As Integer
    Dim Totalmod As Integer = 0
    Dim TotalAre As Double = 0
    Dim Lin1 As Single
    Dim Paper1 As Single
    Dim Lin2(230) As Single
    Dim Paper2(230) As Single

    Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()
        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。

    End Sub
    ''' <summary>
    ''' Acts as a three-step wizard: the first two presses advance the tab page and recompute with
    ''' 分析, and only a press on the last page draws.
    ''' </summary>
    Public Overrides Sub 開始繪製()
        Select Case TabControl1.SelectedIndex
            Case 0
                TabControl1.SelectedIndex = 1
                ButtonNext.Text = resources.下一步
                分析()
            Case 1
                TabControl1.SelectedIndex = 2
                ButtonNext.Text = resources.繪製稿件
                分析()
            Case 2
                繪製盒型()
        End Select
    End Sub
    Sub 繪製盒型()
        '重新載入版面
        Try
            If Not OpenCorelDraw() Then Exit Sub
            Dim pW, pH As Single
            pW = 0
            pH = 0
            WindowState = FormWindowState.Minimized
            ' isPicture is True here, so only geometry and sheet size are recomputed; the
            ' paper-count labels are skipped and Lin1 and Paper1 are left unchanged.
            Call 計算A(Val(labModel_W.Text), Val(labModel_H.Text), pW, pH, Lin1, Paper1, True)


            SetNewPage()
            ' wid_size and heig_size already include the orientation swap, margins and grip added
            ' by 計算A.
            DOC1.MasterPage.SetSize(wid_size, heig_size)
            Draw.ActivePage.Layers(resources.尺寸台紙).Activate()
            ' Sizes are held in centimetres, so multiplying by 10 prints them in millimetres.
            Call 寫說明文字(0.3, -1, SL * 10 & " X " & SW * 10 & " X " & SH * 10 & "mm  " & "紙大: " & Val(LabPaperWd.Text) & " X " & Val(LabPaperHd.Text) & comPaperUnit.Text)

            Call 三角盒繪製()

            If TurnTo_Flage Then
                拼版轉向()
            Else
                拼版()

            End If

            全螢幕預覽()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Sub 三角盒繪製()
        Dim S As Object
        ' InitFlage is set only at the end of the Load handler, so any draw before that does
        ' nothing.
        If InitFlage = False Then Exit Sub

        AX(0) = MoveX
        AY(0) = MoveY

        ' Points 1 and 2 lie on the left triangle side, which rises at 60°, at distances D7 and D8
        ' from point 0. For SW = 10 and a 2 cm tab, D7 = 6.5 gives (D9, D10) ≈ (3.25, 5.63).
        AX(1) = AX(0) + D9
        AY(1) = AY(0) + D10

        AX(2) = AX(0) + D12
        AY(2) = AY(0) + D11

        ' Apex of the equilateral top triangle; H1 is its height.
        AX(3) = AX(0) + SW / 2
        AY(3) = AY(0) + H1

        AX(6) = AX(0) + SW
        AY(6) = AY(0)

        AX(5) = AX(6) - D9
        AY(5) = AY(1)

        AX(4) = AX(6) - D12
        AY(4) = AY(2)

        '------------
        '舌扣線
        '------------
        crv = Draw.ActiveDocument.CreateCurve()
        With Draw.ActiveLayer
            ' A zero-length segment is created only so that a shape exists whose curve CopyAssign
            ' later replaces with crv.
            S1 = .CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        End With
        ' The ranges 0–1 and 2–4 leave out the stretch from point 1 to point 2 (and 5 is drawn
        ' from next), and K線 passes those gaps with flag 1 instead of 0.
        Call LineGO1(AX, AY, 0, 1, 0)
        Call LineGO1(AX, AY, 2, 4, 0)

        AX(7) = AX(6)
        ' The right panel's top edge sits Ply below the centre panel's, and its triangle (points 8
        ' to 12) is built from H3, H4, H6, H9 and A1.
        AY(7) = AY(6) - Ply

        AX(8) = AX(6) + H4
        AY(8) = AY(7) + H3

        AX(9) = AX(7) + SW / 2
        AY(9) = AY(7) + H6

        AX(10) = AX(9) + H9
        AY(10) = AY(9) + A1

        AX(12) = AX(7) + SW
        AY(12) = AY(7)

        Tmpx(1) = AX(12) + H9
        Tmpy(1) = AY(12) + H8

        Tmpx(2) = H5
        Tmpy(2) = H1

        AX(11) = AX(12) - H10
        AY(11) = AY(12) + H11

        AX(13) = AX(12)
        ' The right panel's vertical edge runs SH − 2·Ply down, matching the Ply offsets at both
        ' its ends.
        AY(13) = AY(12) - (SH - Ply * 2)
        Call LineGO1(AX, AY, 5, 13, 0)

        AX(20) = AX(6)
        ' Points 14 to 25 mirror the top geometry below the centre panel, SH lower.
        AY(20) = AY(6) - SH
        AX(19) = AX(20)
        AY(19) = AY(20) + Ply
        AX(18) = AX(8)
        AY(18) = AY(19) - H3

        AX(17) = AX(9)
        AY(17) = AY(19) - H6

        AX(16) = AX(10)
        AY(16) = AY(17) - A1

        AX(15) = AX(11)
        AY(15) = AY(19) - H11

        AX(14) = AX(13)
        AY(14) = AY(13)

        AX(21) = AX(5)
        AY(21) = AY(20) - D10

        AX(22) = AX(4)
        AY(22) = AY(20) - D11

        AX(23) = AX(3)
        AY(23) = AY(20) - H1

        AX(26) = AX(0)
        AY(26) = AY(0) - SH
        AX(24) = AX(2)
        AY(24) = AY(22)
        AX(25) = AX(1)
        AY(25) = AY(21)
        Call LineGO1(AX, AY, 14, 21, 0)
        Call LineGO1(AX, AY, 22, 24, 0)

        AX(27) = AX(26)
        AY(27) = AY(26) + Ply
        AX(28) = AX(27) - H4
        AY(28) = AY(27) - H3

        AX(31) = AX(27) - SW / 2
        AY(31) = AY(27) - H6
        AX(30) = AX(31) - H9
        AY(30) = AY(31) - H8
        AX(29) = AX(28) - H9
        AY(29) = AY(28) - H8

        AX(32) = AX(27) - SW
        AY(32) = AY(27)

        AX(33) = AX(26) - SW
        AY(33) = AY(32)

        ' The glue flap is SideSize wide and inset 0.5 at each end, so its outer edge is SH −
        ' 2·Ply − 1 long and point 36 ends level with AY(7).
        AX(34) = AX(33) - SideSize
        AY(34) = AY(33) + 0.5

        AX(35) = AX(34)
        AY(35) = AY(34) + SH - Ply * 2 - 1

        AX(36) = AX(35) + SideSize
        AY(36) = AY(35) + 0.5

        AX(37) = AX(36)
        AY(37) = AY(7)

        AX(38) = AX(31)
        AY(38) = AY(37) + H6

        AX(39) = AX(30)
        AY(39) = AY(38) + H8

        AX(40) = AX(29)
        AY(40) = AY(8) + H8

        AX(42) = AX(0)
        AY(42) = AY(0) - Ply

        AX(41) = AX(28)
        AY(41) = AY(42) + H3

        AX(43) = AX(0)
        AY(43) = AY(0)

        零件.舌扣插孔(AX(37) + D13, AY(37), TunkoW, Ply * 2, 0)
        零件.舌扣插孔(AX(12) - D13 - TunkoW, AY(7), TunkoW, Ply * 2, 0)
        零件.舌扣插孔(AX(14) - D13 - TunkoW, AY(19), TunkoW, Ply * 2, 1)
        零件.舌扣插孔(AX(32) + D13, AY(32), TunkoW, Ply * 2, 1)

        ' The four slots sit D13 from a panel edge and are TunkoW wide, matching the breaks K線
        ' leaves in its crease lines.
        Call LineGO1(AX, AY, 25, 43, 0)

        ' Copies the accumulated curve into the placeholder, turning it into the named cut
        ' outline.
        S1.Curve.CopyAssign(crv)
        S1.Fill.ApplyNoFill()
        S1.Name = "Dstr_BoxTM_Line"
        SetOutLineColor(0, S1)

        '------------------------------
        '做舌扣及扣孔
        '------------------------------
        crv = Draw.ActiveDocument.CreateCurve()
        With Draw.ActiveLayer
            S1 = .CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        End With
        '舌扣一
        零件.舌扣三(AX(1), AY(1), TunkoW, TunkoH, Ply, 1)
        S1.Curve.CopyAssign(crv)
        S1.Fill.ApplyNoFill()
        S1.Name = "Ton1"
        SetOutLineColor(0, S1)

        S = Draw.ActiveSelectionRange
        ' RotateEx acts on whatever is in the active selection; each tab is turned about its own
        ' anchor point by the slope of the triangle edge it sits on (±60° on top, ±120° below).
        S.RotateEx(60, AX(1), AY(1))

        '舌扣二
        crv = Draw.ActiveDocument.CreateCurve()
        With Draw.ActiveLayer
            S1 = .CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        End With
        零件.舌扣三(AX(4), AY(4), TunkoW, TunkoH, Ply, 1)
        S1.Curve.CopyAssign(crv)
        S1.Fill.ApplyNoFill()
        S1.Name = "Ton2"
        SetOutLineColor(0, S1)

        S = Draw.ActiveSelectionRange
        S.RotateEx(-60, AX(4), AY(4))
        ' Deselecting keeps Ton2 out of the selection that the next RotateEx acts on.
        S1.Selected = False

        '舌扣三


        crv = Draw.ActiveDocument.CreateCurve()
        With Draw.ActiveLayer
            S1 = .CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        End With
        零件.舌扣三(AX(21), AY(21), TunkoW, TunkoH, Ply, 1)
        S1.Curve.CopyAssign(crv)
        S1.Fill.ApplyNoFill()
        S1.Name = "Ton3"
        SetOutLineColor(0, S1)
        S1.Selected = True

        S = Draw.ActiveSelectionRange
        S.RotateEx(-120, AX(21), AY(21))
        S1.Selected = False

        '舌扣四
        crv = Draw.ActiveDocument.CreateCurve()
        With Draw.ActiveLayer
            S1 = .CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        End With
        零件.舌扣三(AX(24), AY(24), TunkoW, TunkoH, Ply, 1)
        S1.Curve.CopyAssign(crv)
        S1.Fill.ApplyNoFill()
        S1.Name = "Ton4"
        SetOutLineColor(0, S1)
        S1.Selected = True

        S = Draw.ActiveSelectionRange
        S.RotateEx(120, AX(24), AY(24))
        S1.Selected = False

        Call K線()

        ' ----------整理群組
        Draw.ActiveDocument.CreateSelection( _
        Draw.ActivePage.Layers(resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), _
        Draw.ActivePage.Layers(resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), _
        Draw.ActivePage.Layers(resources.尺寸台紙).SelectableShapes("Ton1"), _
        Draw.ActivePage.Layers(resources.尺寸台紙).SelectableShapes("Ton2"), _
        Draw.ActivePage.Layers(resources.尺寸台紙).SelectableShapes("Ton3"), _
        Draw.ActivePage.Layers(resources.尺寸台紙).SelectableShapes("Ton4"))

        ' 拼版 and 拼版轉向 find this group by the exact name Dstr_BoxGroup.
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"


        Draw.ActivePage.Layers(resources.尺寸台紙).Activate()

    End Sub
    ''' <summary>
    ''' Builds one crease-line shape from point pairs, leaving a gap of TunkoW wherever a slot was
    ''' cut, and colours it with outline style 1.
    ''' </summary>
    Sub K線()
        crv = Draw.ActiveDocument.CreateCurve()
        With Draw.ActiveLayer
            sX = .CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        End With

        KLineX(1) = AX(37)
        kLineY(1) = AY(37)
        KLineX(2) = AX(37) + D13
        kLineY(2) = kLineY(1)
        Call LineGO1(KLineX, kLineY, 1, 2, 1)

        ' Resumes the crease at AX(37) + D13 + TunkoW, skipping the slot width placed there by
        ' 三角盒繪製.
        KLineX(3) = AX(37) + D13 + TunkoW
        kLineY(3) = kLineY(2)
        KLineX(4) = AX(42)
        kLineY(4) = kLineY(3)
        Call LineGO1(KLineX, kLineY, 3, 4, 1)


        KLineX(5) = AX(0)
        kLineY(5) = AY(0)
        KLineX(6) = AX(6)
        kLineY(6) = kLineY(5)
        Call LineGO1(KLineX, kLineY, 5, 6, 1)


        KLineX(7) = AX(7)
        kLineY(7) = AY(7)
        KLineX(8) = AX(12) - D13 - TunkoW
        kLineY(8) = kLineY(7)
        Call LineGO1(KLineX, kLineY, 7, 8, 1)


        KLineX(9) = AX(7)
        kLineY(9) = AY(7)
        KLineX(10) = AX(7) + D7
        kLineY(10) = kLineY(9)
        KLineX(11) = AX(12)
        kLineY(11) = AY(12)
        KLineX(12) = AX(12) - D13
        kLineY(12) = kLineY(9)
        ' Runs from AX(12) back to AX(12) − D13, the short stretch on the far side of the right
        ' panel's slot.
        Call LineGO1(KLineX, kLineY, 11, 12, 1)


        KLineX(13) = AX(32)
        kLineY(13) = AY(32)

        KLineX(14) = AX(32) + D13
        kLineY(14) = kLineY(13)

        Call LineGO1(KLineX, kLineY, 13, 14, 1)


        KLineX(15) = AX(32) + D13 + TunkoW
        kLineY(15) = AY(27)

        KLineX(16) = AX(27)
        kLineY(16) = kLineY(15)

        Call LineGO1(KLineX, kLineY, 15, 16, 1)


        KLineX(17) = AX(26)
        kLineY(17) = AY(26)

        KLineX(18) = AX(20)
        kLineY(18) = kLineY(17)

        Call LineGO1(KLineX, kLineY, 17, 18, 1)


        KLineX(19) = AX(19)
        kLineY(19) = AY(19)

        KLineX(20) = AX(14) - D13 - TunkoW
        kLineY(20) = kLineY(19)
        Call LineGO1(KLineX, kLineY, 19, 20, 1)

        KLineX(21) = AX(14)
        kLineY(21) = AY(14)
        KLineX(22) = AX(14) - D13
        kLineY(22) = kLineY(19)
        Call LineGO1(KLineX, kLineY, 21, 22, 1)


        ' Pairs 23 to 30 are the vertical folds between panels, and pairs 31 to 38 are the
        ' stretches between each tab's two anchor points.
        KLineX(23) = AX(37)
        kLineY(23) = AY(37)
        KLineX(24) = AX(32)
        kLineY(24) = AY(32)
        Call LineGO1(KLineX, kLineY, 23, 24, 1)


        KLineX(25) = AX(0)
        kLineY(25) = AY(0)
        KLineX(26) = AX(26)
        kLineY(26) = AY(26)
        Call LineGO1(KLineX, kLineY, 25, 26, 1)

        KLineX(27) = AX(7)
        kLineY(27) = AY(7)
        KLineX(28) = AX(19)
        kLineY(28) = AY(19)

        Call LineGO1(KLineX, kLineY, 27, 28, 1)

        KLineX(29) = AX(38)
        kLineY(29) = AY(38)
        KLineX(30) = AX(31)
        kLineY(30) = AY(31)

        Call LineGO1(KLineX, kLineY, 29, 30, 1)

        KLineX(31) = AX(1)
        kLineY(31) = AY(1)
        KLineX(32) = AX(2)
        kLineY(32) = AY(2)
        Call LineGO1(KLineX, kLineY, 31, 32, 1)

        KLineX(33) = AX(4)
        kLineY(33) = AY(4)
        KLineX(34) = AX(5)
        kLineY(34) = AY(5)
        Call LineGO1(KLineX, kLineY, 33, 34, 1)
        KLineX(35) = AX(21)
        kLineY(35) = AY(21)
        KLineX(36) = AX(22)
        kLineY(36) = AY(22)
        Call LineGO1(KLineX, kLineY, 35, 36, 1)
        KLineX(37) = AX(24)
        kLineY(37) = AY(24)
        KLineX(38) = AX(25)
        kLineY(38) = AY(25)
        Call LineGO1(KLineX, kLineY, 37, 38, 1)

        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        sX.Name = "Dstr_Boxk_Line"


        sX.Selected = True
        Call SetOutLineColor(1, sX)
    End Sub
    ''' <summary>
    ''' Tiles Model_W columns by Model_H rows with the original group as the bottom-left cell,
    ''' moving each duplicate by an offset from the original.
    ''' </summary>
    Sub 拼版()
        Dim i, j As Integer
        Dim DoMoveX, DoMoveY As Single
        DoMoveX = 0
        DoMoveY = 0
        For i = 1 To Model_W
            If i = 1 And j = 1 Then
                DoMoveX = 0
            Else
                If i = 1 Then
                    DoMoveX = 0
                Else
                    ' Column offsets grow by one box width plus gap; for example, with
                    ' SingModel_Wd 31.5 and Gap_W 0.3 the third column moves 63.6.
                    DoMoveX = DoMoveX + SingModel_Wd + Gap_W
                End If
            End If
            DoMoveY = 0
            For j = 1 To Model_H
                If j = 1 Then
                    If i > 1 Then
                        ' The duplicates are renamed with a suffix, so this name lookup keeps
                        ' finding the original and offsets stay measured from it.
                        S1 = Draw.ActivePage.Layers(resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & i
                        S1.Move(DoMoveX, DoMoveY)
                    End If
                Else
                    ' Rows step upward by one box height plus Gap_H.
                    DoMoveY = DoMoveY + singModel_Hd + Gap_H
                    S1 = Draw.ActivePage.Layers(resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & i
                    S1.Move(DoMoveX, DoMoveY)

                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Used when the sheet was transposed: it turns the original group a quarter turn, then lays
    ''' boxes out with width and height steps swapped.
    ''' </summary>
    Sub 拼版轉向()
        Dim i, j As Integer
        Dim DoMoveX, DoMoveY As Single
        DoMoveX = 0
        DoMoveY = 0

        S1 = Draw.ActivePage.Layers(resources.尺寸台紙).Shapes("Dstr_BoxGroup")

        S1.Rotate(-90.0)
        ' The rotation swaps the group's extent from Wd×Hd to Hd×Wd. If the turn is about its
        ' centre, this shift of (Hd − Wd)/2 right and down puts its lower-left corner back where
        ' it was (about 2.91 for 31.5 by 37.32).
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        For i = 1 To Model_H
            If i = 1 Then
                DoMoveY = 0
                DoMoveX = 0
            Else
                ' Here DoMoveY is the horizontal step and DoMoveX the vertical one, matching the
                ' swap in 計算A; Move takes them in that order.
                DoMoveY = DoMoveY + singModel_Hd - UseCommon_distance + Gap_H
                DoMoveX = 0
            End If
            For j = 1 To Model_W
                If i = 1 Then ' 判斷是第一列或非第一列
                    If j <> 1 Then
                        S1 = Draw.ActivePage.Layers(resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & i
                        DoMoveX = DoMoveX + SingModel_Wd + Gap_W
                        S1.Move(DoMoveY, DoMoveX)
                    End If
                Else
                    S1 = Draw.ActivePage.Layers(resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & i
                    If j > 1 Then
                        DoMoveX = DoMoveX + SingModel_Wd + Gap_W
                    End If
                    S1.Move(DoMoveY, DoMoveX)
                End If
            Next

        Next

    End Sub
    ''' <summary>
    ''' Converts the form inputs to centimetres, derives all shared geometry and the sheet size, and
    ''' returns boxes per sheet (0 if InitFlage is not yet set). When isPicture is False it also
    ''' fills the size and paper-count outputs.
    ''' </summary>
    Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer
        If InitFlage = False Then Exit Function
        SW = Val(txt_SizeRL.Text) / 10
        SH = Val(txt_SizeDep.Text) / 10
        TunkoW = Val(TxtTonHd.Text) / 10
        TunkoH = Val(TxtTonWd.Text) / 10

        Model_W = Model_W1

        Model_H = Model_H1

        Paper_Gap = Val(txtPaper_Gap.Text) / 10
        Grip_Size = Val(txtGrip_Size.Text) / 10
        ' The grip is first read as millimetres divided by 10, and is then replaced by a
        ' conversion from the print unit; an unmatched unit keeps the millimetre reading.
        Select Case bLabPrintUnit
            Case resources.公分
                Grip_Size = Val(txtGrip_Size.Text)
            Case resources.吋
                Grip_Size = 英吋轉公分(Val(txtGrip_Size.Text), 3)
            Case resources.寸
                Grip_Size = 台寸轉公分(Val(txtGrip_Size.Text), 3)
        End Select
        Gap_W = Val(txtGap_W.Text) / 10
        Gap_H = Val(txtGap_H.Text) / 10
        AppraiseNumber = Val(txtAppraiseNumber.Text)
        Ply = 0.1
        A1 = 0.8

        ' H1 = SW·√3/2, the height of an equilateral triangle on side SW; SW = 10 gives 8.66.
        H1 = Math.Sqrt(SW * SW - (SW / 2 * (SW / 2)))
        H2 = SW / 2
        ' (H4, H3) is the midpoint of a 60° side of length SW/2: 2.5 and 4.33 for SW = 10.
        H3 = H2 * H1 / SW
        H4 = Math.Sqrt(Math.Pow(H2, 2) - Math.Pow(H3, 2))
        H5 = SW - H4
        ' H6 is where the line from point 12 through point 8 crosses the panel centre: 4.33 / 7.5
        ' × 5 ≈ 2.89.
        H6 = H3 / H5 * (SW / 2)
        H7 = H3 - H6
        D3 = H3 + A1
        ' Extends that 60° line upward by A1; H9 = D4 − H4 ≈ 0.46 is its horizontal part and H10 ≈
        ' 0.92 its length.
        D4 = H4 * D3 / H3
        H8 = A1
        H9 = D4 - H4
        H10 = Math.Sqrt(H9 ^ 2 + H8 ^ 2)

        ' Centres the tab on the outer half of the side; SW = 10 and TunkoW = 2 give D7 = 6.5 and
        ' D13 = 10 − 6.5 − 1.8 = 1.7.
        D7 = SW / 2 + (SW / 2 - TunkoW) / 2
        D13 = SW - D7 - (TunkoW - Ply * 2)

        ' SW and H1 stand in for the 60° slope, so D10 = D7·sin60° and D9 = D7·cos60°; D11 and D12
        ' do the same for D8.
        D10 = D7 * H1 / SW
        D9 = Math.Sqrt(D7 ^ 2 - D10 ^ 2)

        dSW = (H2 + H10) * SW / H2
        H11 = Math.Tan(60 * Math.PI / 180) * H10
        ' D8 − D7 = TunkoW − 2·Ply, the slot length left open between points 1 and 2.
        D8 = D7 + TunkoW - Ply * 2

        D11 = D8 * H1 / SW
        D12 = Math.Sqrt(D8 ^ 2 - D11 ^ 2)


        '--------------- 盒數大計----------------------
        SideSize = 1.5
        UseCommon_distance = 0
        ' For SW = 10 and SH = 20, one box is 31.5 by 37.32.
        SingModel_Wd = SW * 3 + SideSize
        singModel_Hd = SH + H1 * 2
        '寬
        wid_size = SingModel_Wd * Model_W + (Gap_W * (Model_W - 1))
        '長
        heig_size = (singModel_Hd * Model_H + (Gap_H * (Model_H - 1))) - (UseCommon_distance * (Model_H - 1))
        '-----------------------------------------------
        '寬<長
        If heig_size > wid_size Then
            Dim tmp As Single
            tmp = heig_size
            heig_size = wid_size
            wid_size = tmp
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If

        ' Places point 0 so the left panel and glue flap start Paper_Gap from the left edge, and
        ' the lower triangle apex sits Paper_Gap above the bottom.
        MoveX = SW + SideSize + Paper_Gap
        MoveY = SH + H1 + Paper_Gap

        wid_size = wid_size + Paper_Gap * 2
        ' Height gets one Paper_Gap, a fixed 0.5 and the grip; the 0.5 is taken back off when
        ' ChkTonToGrp is checked.
        heig_size = heig_size + Paper_Gap + 0.5
        heig_size = heig_size + Grip_Size
        If ChkTonToGrp.Checked Then
            heig_size = heig_size - 0.5
        End If
        '----------------------
        If Not isPicture Then
            pmw = wid_size
            pmh = heig_size
            ' An unmatched print unit falls through to the same conversion as 寸.
            Select Case bLabPrintUnit
                Case resources.公分
                    pmw = wid_size
                    pmh = heig_size
                Case resources.吋
                    pmw = 公分轉英吋(wid_size, 3)
                    pmh = 公分轉英吋(heig_size, 3)
                Case resources.寸
                    pmw = 公分轉台寸(wid_size, 3)
                    pmh = 公分轉台寸(heig_size, 3)
                Case Else
                    pmw = 公分轉台寸(wid_size, 3)
                    pmh = 公分轉台寸(heig_size, 3)
            End Select '----------------------
            Dim PaperCount As Double
            ' The check below rounds a fractional sheet count up. For example, 1000 boxes at 6 per
            ' sheet gives 166.67 and then 167.
            PaperCount = AppraiseNumber / (Model_W * Model_H)


            If PaperCount <> Int(PaperCount) Then
                PaperCount = Int(PaperCount) + 1
            End If

            ' Splits the sheet count into whole 500-sheet units and a remainder; 750 sheets gives
            ' LabPaper 250 and labLin 1.
            LabPaper.Text = Int(PaperCount Mod 500)
            If PaperCount >= 500 Then
                labLin.Text = (PaperCount - Val(LabPaper.Text)) / 500
            Else
                labLin.Text = CStr(0)
            End If
            LIN1 = Val(labLin.Text)
            PAPER1 = Val(LabPaper.Text)
        End If
        計算A = Model_W * Model_H


    End Function

  
    ''' <summary>
    ''' Loads default sizes (100 by 200 mm, tabs 15 and 20), hides inputs this box does not use, and
    ''' shows the flat diagram.
    ''' </summary>
    Private Sub BA019_Frm_三角盒_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txt_SizeRL.Text = (100)
        txt_SizeDep.Text = (200)
        TxtTonWd.Text = (15)
        TxtTonHd.Text = (20)

        Label2.Text = resources.高度H
        Label3.Visible = False
        Label6.Visible = False
        txt_SizeHieght.Visible = False
        GroupBox7.Visible = False
        GroupBoxStyle.Visible = False
        GroupBoxEarStyle.Visible = False

        PictureBox1.Image = My.Resources.三角盒平面圖 '載入說明圖
        ' The flag must be set before 分析 runs, because 計算A and 三角盒繪製 exit early while it is False.
        InitFlage = True
        分析()
    End Sub

End Class
