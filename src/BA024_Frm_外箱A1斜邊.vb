' Lays out the flat pattern of an outer box with slanted, round-cornered flaps in CorelDRAW, built
' from the form's size fields, with an optional finger-hole variant. A1外箱繪製 reads the sizes, sizes
' the page, fills the fold points AX/AY(0..9), then draws the outline flap by flap, the glue tab
' and the fold lines, and finally, by checkbox, guide lines, cut marks and dimensions. Each
' drawing routine works in the same order: start a new curve in crv and a placeholder segment in
' SX, append segments to crv, then copy crv into SX and clear its fill. 導線, 裁切線 and 標示尺寸 read the
' points and sizes that A1外箱繪製 leaves in the fields, so it must run first.
Imports System.Math

Public Class BA024_Frm_外箱A1斜邊

    ''' <summary>
    ''' AX/AY hold the fold points; A1外箱繪製 fills indexes 0 to 9 only. SX has no declared type and
    ''' holds the shape that receives the finished crv.
    ''' </summary>
    Dim AX(50) As Single, AY(50) As Single, Ply As Single, SX
    ''' <summary>
    ''' Fold-line end points, filled in pairs 1–2 to 23–24 by K線.
    ''' </summary>
    Dim KLineX(40) As Single, kLineY(40) As Single
    Dim D7 As Single, D13 As Single
    Dim TunkoW As Single, TunkoH As Single
    Dim FingW As Single, FingH As Single, FingH2 As Single
    Dim PaperDep As Single, InsertSize As Single
    Dim MoveX As Single, MoveY As Single
    Dim SideSize As Single = 1.5
    Dim wid_size As Single, heig_size As Single
    Dim HX As Single
    ''' <summary>
    ''' Flap heights; A1外箱繪製 sets all eight to SW / 2.
    ''' </summary>
    Dim H1 As Single, H2 As Single, H3 As Single, H4 As Single, H5 As Single, H6 As Single, H7 As Single, H8 As Single
    '-------------------
    Public Sub 裁切線()
        ' Cut marks sit 0.5 beyond the flap tips at every fold X. Further marks sit beside the
        ' flap tips and creases, to the right of AX(4) and to the left of the glue tab. AX(9) -
        ' InsertSize equals AX(0) - InsertSize because AX(9) = AX(0).
        Draw.ActivePage.Layers(My.Resources.裁切線).Activate()
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(1), AY(1) + SH, AX(1), AY(1) + SH)
        裁切線記號(AX(0), AY(0) + H2 + 0.5, 3)
        裁切線記號(AX(1), AY(0) + H2 + 0.5, 3)
        裁切線記號(AX(2), AY(0) + H2 + 0.5, 3)
        裁切線記號(AX(3), AY(0) + H2 + 0.5, 3)
        裁切線記號(AX(4), AY(0) + H2 + 0.5, 3)
        ' The RadioA1 branch adds no marks. RadioA5 adds marks at both flap-tip levels on the
        ' right. Any other choice adds only the AY(4) - H5 mark.
        If RadioA1.Checked = True Then
        ElseIf RadioA5.Checked = True Then
            裁切線記號(AX(4), AY(4) + H2, 2)
            裁切線記號(AX(4), AY(5) - H5, 2)
        Else
            裁切線記號(AX(4), AY(4) - H5, 2)
        End If

        裁切線記號(AX(4), AY(4) + H1, 2)
        裁切線記號(AX(4), AY(4), 2)
        裁切線記號(AX(5), AY(5), 2)
        裁切線記號(AX(5), AY(5) - H1, 2)
        裁切線記號(AX(5), AY(5) - (H5 + 0.5), 0)
        裁切線記號(AX(6), AY(5) - (H5 + 0.5), 0)
        裁切線記號(AX(7), AY(5) - (H5 + 0.5), 0)
        裁切線記號(AX(8), AY(5) - (H5 + 0.5), 0)
        裁切線記號(AX(9), AY(5) - (H5 + 0.5), 0)

        If RadioA1.Checked = True Then
        ElseIf RadioA5.Checked = True Then
            裁切線記號(AX(0) - InsertSize, AY(0) + H2, 1)
            裁切線記號(AX(9) - InsertSize, AY(9) - H5, 1)
        Else
            裁切線記號(AX(9) - InsertSize, AY(9) - H5, 1)
        End If
        裁切線記號(AX(0) - InsertSize, AY(0) + H1, 1)
        裁切線記號(AX(0) - InsertSize, AY(0), 1)
        裁切線記號(AX(9) - InsertSize, AY(9), 1)
        裁切線記號(AX(9) - InsertSize, AY(9) - H1, 1)

        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()

        ' The layer is locked once the marks are drawn.
        Draw.ActivePage.Layers(My.Resources.裁切線).Editable = False

    End Sub
    '------------------------------------------------------------------------------------------------------------------------ 
    Public Overrides Sub Go開始繪製()
        Try
            ' The routine returns quietly when OpenCorelDraw reports False. Any exception from drawing
            ' or preview is shown only as its message.
            If OpenCorelDraw() = False Then Return
            ' The form is minimized before drawing starts and stays minimized through the preview.
            Me.WindowState = FormWindowState.Minimized
            A1外箱繪製()
            Me.Cursor = Cursors.Default
            全螢幕預覽()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '---------------------------
    Public Overrides Sub ExitSub()
        BA001_外箱.Show()
        ' Close raises FormClosing, which shows BA001_外箱 again and also hides A000_IconMain.
        Me.Close()
    End Sub
    ''' <summary>frmBase 關閉時已叫出主選單;這個表單回到外箱子選單。</summary>
    Private Sub BA024_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        A000_IconMain.Hide()
        BA001_外箱.Show()
    End Sub
    Public Sub A1外箱繪製()
        '----------
        SL = Val(txtSL.Text) / 10
        ' Each size field is read with Val and divided by 10. Text that is empty or not numeric
        ' gives 0.
        SW = Val(TxtSW.Text) / 10
        SH = Val(txtSH.Text) / 10

        FingW = Val(TextBox3.Text) / 10
        FingH = Val(TextBox2.Text) / 10

        ' FingH2 is the width of the gap left in a length flap's top edge for a half hole. With
        ' TextBox2 = "20", FingH = 2 and FingH2 = 2.6.
        FingH2 = (Val(TextBox2.Text) / 10) + 0.6
        Ply = 0.1
        ' The flute choice sets PaperDep, the inset used at every fold. A, B and AB flutes give
        ' 0.5, 0.3 and 0.8; otherwise Tex_PaperDepthA / 10 is used.
        If RadioButtonA1.Checked = True Then
            PaperDep = 0.5
        ElseIf RadioButtonA2.Checked = True Then
            PaperDep = 0.3
        ElseIf RadioButtonA3.Checked = True Then
            PaperDep = 0.8
        Else
            PaperDep = Val(Tex_PaperDepthA.Text) / 10
        End If

        ' The glue-tab width comes from 取得糊邊尺寸, based on SH.
        InsertSize = 取得糊邊尺寸(SH)
        H1 = SW / 2
        H2 = SW / 2
        H3 = SW / 2
        H4 = SW / 2
        H5 = SW / 2
        H6 = SW / 2
        H7 = SW / 2
        H8 = SW / 2
        ' HX sets how far the finger notches sit from a panel end. For SW = 20 and FingH = 2:
        ' 10/2/2 + 2 + 2 = 6.5.
        HX = H2 / 2 / 2 + FingH + FingH
        ' Leaves a 1-unit margin on every side. With SL = 30, SW = 20 and SH = 25, the width is
        ' 100 + InsertSize + 2 and the height is 25 + 10 + 10 + 2 = 47.
        wid_size = SL * 2 + SW * 2 + InsertSize + 2
        heig_size = SH + (H2 + H5) + 2
        ' MoveY puts the top of the body one flap plus SH above a 1-unit bottom margin: 1 + 25 +
        ' 10 = 36 in the example. Because H2 = H5, every branch gives the same value.
        If RadioA1.Checked = True Then
            MoveY = 1 + SH + H2
        ElseIf RadioA5.Checked = True Then
            MoveY = 1 + SH + H2
        Else
            MoveY = 1 + SH + H5
        End If
        ' Leaves room for the glue tab, which extends InsertSize to the left of AX(0).
        MoveX = 1 + InsertSize

        SetNewPage()
        'MasterPage
        DOC1.MasterPage.SetSize(wid_size, heig_size)

        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
        ' Points 0–4 run left to right along the top of the body. Point 5 drops SH down the right
        ' edge. Points 6–9 run back right to left, so AX(9) ends equal to AX(0).
        AX(0) = MoveX
        AY(0) = MoveY
        AX(1) = AX(0) + SL
        AY(1) = AY(0)
        AX(2) = AX(1) + SW
        AY(2) = AY(0)
        AX(3) = AX(2) + SL
        AY(3) = AY(0)
        AX(4) = AX(3) + SW
        AY(4) = AY(0)
        AX(5) = AX(4)
        AY(5) = AY(4) - SH
        AX(6) = AX(5) - SW
        AY(6) = AY(5)
        AX(7) = AX(6) - SL
        ' The bottom folds of the length panels (AY(7) and AY(9)) are raised by PaperDep,
        ' mirroring the top length flaps, which start at AY(0) - PaperDep.
        AY(7) = AY(6) + PaperDep
        AX(8) = AX(7) - SW
        AY(8) = AY(6)
        AX(9) = AX(8) - SL
        AY(9) = AY(8) + PaperDep

        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        ' Only in the finger-hole variant do the length flaps get notch type 1 or 2. Each flap's
        ' end point meets the next flap's start point, and DownL/DownR add the PaperDep step where
        ' a width flap meets a lowered length flap.
        If RadioA5.Checked = True Then
            外箱耳朵R角斜邊(AX(0), AY(0) - PaperDep, SL, H1, PaperDep, 0, False, False, 1)
            外箱耳朵R角斜邊(AX(1), AY(1), SW, H2, PaperDep, 0, True, True, 0)
            外箱耳朵R角斜邊(AX(2), AY(2) - PaperDep, SL, H3, PaperDep, 0, False, False, 2)
            外箱耳朵R角斜邊(AX(3), AY(3), SW, H4, PaperDep, 0, True, False, 0)
            ' Draws the right cut edge from AX(4) down to AX(5) between the top and bottom flap
            ' rows.
            LineGO1(AX, AY, 4, 5, 0)
            外箱耳朵R角斜邊(AX(6), AY(6), SW, H5, PaperDep, 1, True, False, 0)
            外箱耳朵R角斜邊(AX(7), AY(7), SL, H6, PaperDep, 1, False, False, 2)
            外箱耳朵R角斜邊(AX(8), AY(8), SW, H7, PaperDep, 1, True, True, 0)
            外箱耳朵R角斜邊(AX(9), AY(9), SL, H8, PaperDep, 1, False, False, 1)
        Else
            外箱耳朵R角斜邊(AX(0), AY(0) - PaperDep, SL, H1, PaperDep, 0, False, False, 0)
            外箱耳朵R角斜邊(AX(1), AY(1), SW, H2, PaperDep, 0, True, True, 0)
            外箱耳朵R角斜邊(AX(2), AY(2) - PaperDep, SL, H3, PaperDep, 0, False, False, 0)
            外箱耳朵R角斜邊(AX(3), AY(3), SW, H4, PaperDep, 0, True, False, 0)
            LineGO1(AX, AY, 4, 5, 0)
            外箱耳朵R角斜邊(AX(6), AY(6), SW, H5, PaperDep, 1, True, False, 0)
            外箱耳朵R角斜邊(AX(7), AY(7), SL, H6, PaperDep, 1, False, False, 0)
            外箱耳朵R角斜邊(AX(8), AY(8), SW, H7, PaperDep, 1, True, True, 0)
            外箱耳朵R角斜邊(AX(9), AY(9), SL, H8, PaperDep, 1, False, False, 0)
        End If
        ' The glue tab spans SH - 2·PaperDep, from AY(0) - PaperDep down to AY(9).
        PastSide(AX(0), AY(0) - PaperDep, SH - PaperDep * 2, InsertSize, "L")
        ' Full holes are centred on the width flaps at AX(3) and AX(6). Each half hole's X matches
        ' the gap that 外箱耳朵R角斜邊 leaves for notch type 1 or 2; for example, AX(2) + SL - HX - 0.3
        ' equals AX(3) - HX - 0.3.
        If RadioA5.Checked = True Then

            插孔(AX(3) + (SW - FingW) / 2, AY(3) + H2 / 2 / 2 + FingH, FingW, FingH, 1, "InsterHole")
            插孔(AX(6) + (SW - FingW) / 2, AY(6) - HX, FingW, FingH, 1, "InsterHole")

            半個插孔(AX(0) + HX - (FingH2 - 0.3), AY(0) + SW / 2 - PaperDep, FingH2, (FingW - FingH2) / 2, 0)
            半個插孔(AX(3) - HX - 0.3, AY(3) + SW / 2 - PaperDep, FingH2, (FingW - FingH2) / 2, 0)
            半個插孔(AX(6) - (HX + 0.3), AY(6) - (SW / 2 - PaperDep), FingH2, (FingW - FingH2) / 2, 1)
            半個插孔(AX(9) + HX - FingH2 + 0.3, AY(9) - SW / 2, FingH2, (FingW - FingH2) / 2, 1)
        End If

        ' The outline becomes one shape with outline colour 0. The fold lines get colour 1.
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()

        SX.Selected = True
        SetOutLineColor(0, SX)
        '-----------
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        ' Order matters: outline, then fold lines, then the optional layers, which reuse the same
        ' AX/AY values.
        K線()
        If Chk_GuideLine.Checked = True Then 導線()
        If Chk_CutLine.Checked = True Then 裁切線()
        If Chk_Dimension.Checked = True Then 標示尺寸()
    End Sub
    Public Sub K線()
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        ' Each horizontal fold stops PaperDep short of both panel ends. Length-panel folds sit on
        ' the lowered or raised AY values, and width-panel folds sit on AY itself.
        KLineX(1) = AX(0) + PaperDep
        kLineY(1) = AY(0) - PaperDep
        KLineX(2) = KLineX(1) + (SL - PaperDep * 2)
        kLineY(2) = kLineY(1)
        LineGO1(KLineX, kLineY, 1, 2, 1)
        KLineX(3) = AX(1) + PaperDep
        kLineY(3) = AY(1)
        KLineX(4) = KLineX(3) + (SW - PaperDep * 2)
        kLineY(4) = kLineY(3)
        LineGO1(KLineX, kLineY, 3, 4, 1)
        KLineX(5) = AX(2) + PaperDep
        kLineY(5) = AY(2) - PaperDep
        KLineX(6) = KLineX(5) + (SL - PaperDep * 2)
        kLineY(6) = kLineY(5)
        LineGO1(KLineX, kLineY, 5, 6, 1)
        KLineX(7) = AX(3) + PaperDep
        kLineY(7) = AY(3)
        KLineX(8) = KLineX(7) + (SW - PaperDep * 2)
        kLineY(8) = kLineY(7)
        LineGO1(KLineX, kLineY, 7, 8, 1)


        KLineX(9) = AX(6) + PaperDep
        kLineY(9) = AY(6)
        KLineX(10) = KLineX(9) + (SW - PaperDep * 2)
        kLineY(10) = kLineY(9)
        LineGO1(KLineX, kLineY, 9, 10, 1)
        KLineX(11) = AX(7) + PaperDep
        kLineY(11) = AY(7)
        KLineX(12) = KLineX(11) + (SL - PaperDep * 2)
        kLineY(12) = kLineY(11)
        LineGO1(KLineX, kLineY, 11, 12, 1)
        KLineX(13) = AX(8) + PaperDep
        kLineY(13) = AY(8)
        KLineX(14) = KLineX(13) + (SW - PaperDep * 2)
        kLineY(14) = kLineY(13)
        LineGO1(KLineX, kLineY, 13, 14, 1)
        KLineX(15) = AX(9) + PaperDep
        kLineY(15) = AY(9)
        KLineX(16) = KLineX(15) + (SL - PaperDep * 2)
        kLineY(16) = kLineY(15)
        LineGO1(KLineX, kLineY, 15, 16, 1)
        '直線
        KLineX(17) = AX(0)
        kLineY(17) = AY(0) - PaperDep
        KLineX(18) = KLineX(17)
        kLineY(18) = kLineY(17) - (SH - PaperDep * 2)
        LineGO1(KLineX, kLineY, 17, 18, 1)

        KLineX(19) = AX(1)
        kLineY(19) = AY(1) - PaperDep
        KLineX(20) = KLineX(19)
        kLineY(20) = kLineY(19) - (SH - PaperDep * 2)
        LineGO1(KLineX, kLineY, 19, 20, 1)

        KLineX(21) = AX(2)
        kLineY(21) = AY(2) - PaperDep
        KLineX(22) = KLineX(21)
        kLineY(22) = kLineY(21) - (SH - PaperDep * 2)
        LineGO1(KLineX, kLineY, 21, 22, 1)

        KLineX(23) = AX(3)
        kLineY(23) = AY(3) - PaperDep
        KLineX(24) = KLineX(23)
        kLineY(24) = kLineY(23) - (SH - PaperDep * 2)
        LineGO1(KLineX, kLineY, 23, 24, 1)


        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()

        ' The fold shape is named Dstr_Boxk_Line.
        SX.Name = "Dstr_Boxk_Line"
        SX.Selected = True
        SetOutLineColor(1, SX)
    End Sub
    Public Sub 製稿圖層()
        Draw.ActivePage.Layers(My.Resources.製稿圖層).Activate()
        ' Builds five point runs (1–5, 6–9, 10–13, 14–18 and 19–23) in local arrays, many offset
        ' 0.5 from AX/AY points, and passes each run by index range to LineGOB on the 製稿圖層 layer.
        Dim PX(80) As Single
        Dim PY(80) As Single
        PX(1) = AX(37) - 0.5
        PY(1) = AY(37) + 0.5
        PX(2) = AX(42)
        PY(2) = AY(42) + 0.5
        PX(3) = AX(27)
        PY(3) = AY(27) - 0.5
        PX(4) = AX(32) - 0.5
        PY(4) = AY(32) - 0.5


        PX(5) = AX(37) - 0.5
        PY(5) = AY(37)
        LineGOB(PX, PY, 1, 5, 0, 10, 0, 0)
        '-------
        PX(6) = AX(0)
        PY(6) = AY(0)
        PX(7) = AX(6)
        PY(7) = AY(6)
        PX(8) = AX(20)
        PY(8) = AY(20)
        PX(9) = AX(26)
        PY(9) = AY(26)
        LineGOB(PX, PY, 6, 9, 10, 10, 0, 0)
        '-----------
        PX(10) = AX(7)
        PY(10) = AY(7) + 0.5
        PX(11) = AX(12) + 0.5
        PY(11) = AY(12) + 0.5
        PX(12) = AX(13) + 0.5
        PY(12) = AY(13) - 0.5
        PX(13) = AX(19)
        PY(13) = AY(19) - 0.5
        LineGOB(PX, PY, 10, 13, 0, 10, 0, 0)
        '-------
        PX(14) = AX(0)
        PY(14) = AY(0)

        PX(15) = AX(0)
        PY(15) = AY(0) + 0.5


        PX(16) = AX(3)
        PY(16) = AY(3) + 0.5

        PX(17) = AX(6)
        PY(17) = AY(6) + 0.5

        PX(18) = AX(6)
        PY(18) = AY(6)


        LineGOB(PX, PY, 14, 18, 10, 0, 10, 0)
        '-------
        PX(19) = AX(26)
        PY(19) = AY(26)
        PX(20) = AX(20)
        PY(20) = AY(20)
        PX(21) = AX(20)
        PY(21) = AY(20) - 0.5
        PX(22) = AX(23)
        PY(22) = AY(23) - 0.5
        PX(23) = AX(26)
        PY(23) = AY(26) - 0.5
        LineGOB(PX, PY, 19, 23, 10, 0, 10, 0)
    End Sub
    '--------------------------------------------------------------------------------
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Public Sub 導線()
        ' Passing 1 as the second argument gives vertical guides at the glue-tab edge and at every
        ' top fold X; passing 0 gives horizontal guides at flap-tip and fold heights.
        GuideLine(AX(0) - InsertSize, 1)
        GuideLine(AX(0), 1)
        GuideLine(AX(1), 1)
        GuideLine(AX(2), 1)
        GuideLine(AX(3), 1)
        GuideLine(AX(4), 1)

        If RadioA1.Checked = True Then
        ElseIf RadioA5.Checked = True Then
            GuideLine(AY(0) + H2, 0)
            GuideLine(AY(9) - H5, 0)
        Else
            GuideLine(AY(9) - H5, 0)
        End If
        GuideLine(AY(0) + H1, 0)
        GuideLine(AY(0), 0)
        GuideLine(AY(9), 0)
        GuideLine(AY(9) - H8, 0)

    End Sub
    Private Sub 外箱frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = SoftTitle
        Chk_Buld.Visible = False
        ' Which radio is set here decides the plain or finger-hole path in every drawing routine.
        ' If SoftTitle matches neither resource, neither radio is set by this code.
        Select Case SoftTitle
            Case My.Resources.外箱A1型斜邊
                PictureBox1.Image = My.Resources.PIC_外箱A1斜邊平面圖
                RadioA1.Checked = True
            Case My.Resources.外箱A1型斜邊手指孔
                PictureBox1.Image = My.Resources.PIC_外箱A1斜邊手指孔平面圖
                RadioA5.Checked = True
        End Select
        RadioButtonA1.Text = "A楞"
        RadioButtonA2.Text = "B楞"
        RadioButtonA3.Text = "AB楞"
    End Sub
    Private Sub Label23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label23.Click

    End Sub
    Public Sub 外箱耳朵R角斜邊(ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single, ByVal PaperDep As Single, ByVal UpDn As Integer, ByVal DownL As Boolean, ByVal DownR As Boolean, ByVal 手指孔T As Integer)
        Dim TaDepL As Single, TaDepR As Single 'W 長  H 寬 'Y 為起點
        Dim D1(10) As Single, D2(10) As Single
        Dim HX1 As Single, D3 As Single, D4 As Single, 斜邊 As Single, R As Single
        ' TaDepL first holds the panel width between the PaperDep insets, used to get HX1, the
        ' flat top between the two corners. It is then reused as the left-end drop.
        TaDepL = W - (PaperDep * 2)
        R = H * Cos(30)
        ' D3 is 8% of the flap height and sizes the rounded corner. 斜邊 is the horizontal run of
        ' the slanted side before the corner.
        D3 = H * 0.08
        D4 = Cos(30) * D3
        斜邊 = R - D4
        HX1 = TaDepL - ((R + D3 - D4) * 2)

        If DownL = True Then
            TaDepL = PaperDep
        Else
            TaDepL = 0
        End If
        If DownR = True Then
            TaDepR = PaperDep
        Else
            TaDepR = 0
        End If
        Select Case UpDn
            ' An upward flap is traced left to right: from (X, Y - drop) to the inset base, up the
            ' slant to height H - D3, a corner curve to D(3) on the top edge, along the top to
            ' D(6), a corner down to D(7), down the slant to the base and to (X + W, Y - drop).
            Case 0
                D1(0) = X
                D2(0) = Y - TaDepL
                D1(1) = X + PaperDep
                D2(1) = Y
                D1(2) = D1(1) + 斜邊
                D2(2) = D2(1) + (H - D3)
                D1(3) = D1(2) + D3 + D4
                D2(3) = Y + H
                ' For notch types 1 and 2, points 4 and 5 mark a FingH2-wide gap in the top edge.
                ' Type 1 is measured from the flap's left end, and type 2 from its right end using
                ' SL.
                If 手指孔T = 1 Then
                    D1(4) = X + HX - (FingH2 - 0.3)
                    D2(4) = Y + H
                    D1(5) = D1(4) + FingH2
                    D2(5) = Y + H
                ElseIf 手指孔T = 2 Then
                    D1(4) = X + (SL - HX - 0.3)
                    D2(4) = Y + H
                    D1(5) = D1(4) + FingH2
                    D2(5) = Y + H
                Else
                    D1(4) = D1(3)
                    D2(4) = Y + H
                    D1(5) = D1(3)
                    D2(5) = Y + H
                End If
                D1(6) = D1(3) + HX1
                D2(6) = D2(5)
                D1(7) = D1(6) + D3 + D4
                D2(7) = D2(6) - D3
                D1(8) = X + W - PaperDep
                D2(8) = Y
                D1(9) = X + W
                D2(9) = Y - TaDepR

                LineGO1(D1, D2, 0, 2, 0)

                With crv.CreateSubPath(D1(2), D2(2))
                    ' Each corner is its own subpath. It starts at D(2) and ends exactly at D(3),
                    ' because D(2) + D3 + D4 = D1(3) and D2(2) + D3 = Y + H.
                    .AppendCurveSegment2(D1(2) + D3 + D4, D2(2) + D3, D1(2), D2(2), D1(2) + D4, D2(2) + D3)
                End With
                If 手指孔T = 0 Then
                    LineGO1(D1, D2, 3, 6, 0)
                Else
                    LineGO1(D1, D2, 3, 4, 0)
                    LineGO1(D1, D2, 5, 6, 0)
                End If
                With crv.CreateSubPath(D1(6), D2(6))
                    .AppendCurveSegment2(D1(6) + D3 + D4, D2(6) - D3, D1(6), D2(6), D1(6) + D3, D2(6))
                End With
                LineGO1(D1, D2, 7, 9, 0)
            ' Any UpDn other than 0 draws the same flap mirrored downward, with every height
            ' offset subtracted from Y instead of added.
            Case Else
                D1(0) = X
                D2(0) = Y + TaDepL
                D1(1) = X + PaperDep
                D2(1) = Y
                D1(2) = D1(1) + 斜邊
                D2(2) = D2(1) - (H - D3)
                D1(3) = D1(2) + D3 + D4
                D2(3) = Y - H
                If 手指孔T = 1 Then
                    D1(4) = X + HX - (FingH2 - 0.3)
                    D2(4) = Y - H
                    D1(5) = D1(4) + FingH2
                    D2(5) = Y - H
                ElseIf 手指孔T = 2 Then
                    D1(4) = X + (SL - (HX + 0.3))
                    D2(4) = Y - H
                    D1(5) = D1(4) + FingH2
                    D2(5) = Y - H
                Else
                    D1(4) = D1(2) + D3 + D4
                    D2(4) = Y - H
                    D1(5) = D1(2) + D3 + D4
                    D2(5) = Y - H
                End If

                D1(6) = D1(3) + HX1
                D2(6) = D2(3)
                D1(7) = D1(6) + D3 + D4
                D2(7) = D2(6) + D3
                D1(8) = X + W - PaperDep
                D2(8) = Y
                D1(9) = X + W
                D2(9) = Y + TaDepR
                LineGO1(D1, D2, 0, 2, 0)
                With crv.CreateSubPath(D1(2), D2(2))
                    .AppendCurveSegment2(D1(2) + D3 + D4, D2(2) - D3, D1(2), D2(2), D1(2) + D4, D2(2) - D3)
                End With
                If 手指孔T = 0 Then
                    LineGO1(D1, D2, 3, 6, 0)
                Else
                    LineGO1(D1, D2, 3, 4, 0)
                    LineGO1(D1, D2, 5, 6, 0)
                End If
                With crv.CreateSubPath(D1(6), D2(6))
                    .AppendCurveSegment2(D1(6) + D3 + D4, D2(6) + D3, D1(6), D2(6), D1(6) + D3, D2(6))
                End With
                LineGO1(D1, D2, 7, 9, 0)

        End Select
    End Sub
    Public Sub 標示尺寸()
        '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<< 尺寸標示
        Dim X, Y As Single

        ' The names are crossed: X takes half the page height and is used as the offset for width
        ' dimensions, and Y takes half the width and is used for height dimensions.
        X = heig_size / 2
        Y = wid_size / 2
        If Chk_Dimension.Checked = True Then
            Draw.ActivePage.Layers(My.Resources.尺寸標示).Activate()
            SizelineW1(AX(0), AY(0), AX(1), X + 1, 0)
            SizelineW1(AX(1), AY(1), AX(2), X + 1, 0)
            SizelineW1(AX(2), AY(2), AX(3), X + 1, 0)
            SizelineW1(AX(3), AY(3), AX(4), X + 1, 0)
            ' Measures the full body height SH on the right. The left-hand dimensions are negated
            ' and widened by InsertSize to clear the glue tab.
            SizelineH1(AY(4), AX(4), AY(5), Y + 2, 0, 0)
            ' From the lowered top fold down to AY(9), giving SH - 2·PaperDep, the glue-tab
            ' length.
            SizelineH1(AY(0) - PaperDep, AX(0), AY(9), -(Y + InsertSize + 2), 0, 0)
            SizelineH1(AY(0) - PaperDep + SW / 2, AX(0), AY(0) - PaperDep, -(Y + InsertSize + 2), 0, 0)
            SizelineH1(AY(9) - SW / 2, AX(9), AY(9), -(Y + InsertSize + 2), 0, 0)

            If RadioA1.Checked = True Then
            ElseIf RadioA5.Checked = True Then
                SizelineH1(AY(4), AX(4), AY(4) + H2, Y + 2, 0, 0)
                SizelineH1(AY(5), AX(5), AY(5) - H5, Y + 2, 0, 0)
            Else
            End If

            ' Once drawn, the dimension layer is locked, made non-printing and hidden.
            With Draw.ActivePage.Layers(My.Resources.尺寸標示)
                .Editable = False
                .Printable = False
                .Visible = False
            End With
        End If
    End Sub
End Class
