''' <summary>
''' Builds a flat dieline for one box from width, depth and height entered in mm, lays copies of it
''' out on a sheet in CorelDRAW, and reports sheet counts. 計算A converts the form inputs to
''' centimetres and fills the shared fields (SW, SH, SD, A_Size, B_Size, gaps, page size,
''' TurnTo_Flage) that every drawing method reads, so it must run first. 開始繪製 then creates a page of
''' Wid_Size by Heig_size and draws one box through 畚箕盒繪製, 左右側邊 and K線, grouping it as
''' "Dstr_BoxGroup". It then calls 拼版 or 拼版轉向, which duplicate that named group into a Model_W by
''' Model_H grid.
''' </summary>
Public Class BA028_畚箕盒2
    Private Gap_W As Single, Gap_H As Single, Paper_Gap As Single, Grip_Size As Single
    Private Model_W As Integer, Model_H As Integer
    Private AppraiseNumber As Long, Ply As Single, SX
    Dim SD As Single, HD As Single = 0
    Dim W1 As Double, R1 As Double, R2 As Double, R3 As Double
    Dim H1 As Double, H2 As Double, W2 As Double, W3 As Double
    Dim Ha1 As Single, Ha2 As Single
    Private TurnTo_Flage As Boolean
    Private Wid_Size As Single
    Private Heig_size As Single
    Private MoveX As Single
    Private Movey As Single
    Private SingModel_Wd As Single
    Private singModel_Hd As Single
    Private UseCommon_distance As Single
    Private InsertSize As Single
    Private mLin1 As Single
    Private mPaper1 As Single
    Dim Lin2(230) As Single
    Dim Paper2(230) As Single
    Dim AX(50) As Single
    Dim AY(50) As Single
    Dim EarSize As Single
    Dim Yb As Single = 0
    Public Sub 拼版()
        Try
            Dim Gx As Single = 0, Gy As Single = 0
            Dim N As Integer
            For M = 1 To Model_W
                If M = 1 And N = 1 Then
                    Gx = 0
                Else
                    If M = 1 Then
                        Gx = 0
                    Else
                        Gx = SingModel_Wd * (M - 1) + Gap_W * (M - 1)
                    End If
                End If
                Gy = 0
                For N = 1 To Model_H
                    If N = 1 Then
                        If M > 1 Then
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                            S1.Name = "Dstr_BoxGroup" & M
                            S1.Move(Gx, Gy)
                        End If
                    Else
                        ' Row offset grows by one box height plus one gap for each row. For
                        ' example, with singModel_Hd 12, Gap_H 0.3 and no shared distance, row 3
                        ' sits at 12*2+0.3*2 = 24.6.
                        Gy = singModel_Hd * (N - 1) + Gap_H * (N - 1) - UseCommon_distance * (N - 1)
                        ' Each copy is taken from the original "Dstr_BoxGroup", so the offsets are
                        ' absolute from the first box rather than cumulative.
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & M
                        S1.Move(Gx, Gy)
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub 拼版轉向()
        Dim Gx As Single = 0, Gy As Single = 0
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        S1.Rotate(-90.0)
        ' After the -90 degree turn, the group is shifted by half the height–width difference on
        ' each axis. With width 32 and height 12, the shift is Move(-10, 10).
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        For I = 1 To Model_H
            If I = 1 Then
                Gy = 0
            Else
                Gy = singModel_Hd * (I - 1) - UseCommon_distance * (I - 1) + Gap_H * (I - 1)
            End If
            If I = 1 Then Gx = 0
            Gx = 0
            For J = 1 To Model_W
                If I = 1 Then

                    If J <> 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & I
                        Gx = SingModel_Wd * (J - 1) + Gap_W * (J - 1)
                        ' In the rotated layout, the row offset Gy is applied on x and the column
                        ' offset Gx on y, because the turned boxes stack the other way.
                        S1.Move(Gy, Gx)
                    End If
                Else
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & I
                    If J > 1 Then
                        ' Gx accumulates one box width plus one gap per column. It restarts at 0
                        ' for each row, set just above the loop.
                        Gx = Gx + SingModel_Wd + Gap_W
                    End If
                    S1.Move(Gy, Gx)
                End If
            Next
        Next
    End Sub
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer
        ' Until the form has loaded, the function returns 0 and leaves every ByRef output
        ' untouched.
        If Not InitFlage Then Exit Function ' 如果還沒初始化就不執行
        ' Inputs are typed in mm and divided by 10 to work in centimetres. The title text at the
        ' start of drawing multiplies them back by 10 and labels them mm.
        SW = Val(txt_SizeRL.Text) / 10
        SH = Val(txt_SizeDep.Text) / 10
        SD = Val(txt_SizeHieght.Text) / 10 '備註寬 X 深 X 高
        Ply = 0.1
        If RadioButton1.Checked Then
            A_Size = 0
            B_Size = 0.1
        ElseIf RadioButton2.Checked Then
            A_Size = 0.15
            B_Size = 0.15
        ElseIf RadioButton3.Checked Then
            A_Size = 0.2
            B_Size = 0.2
        ElseIf RadioButton4.Checked Then
            A_Size = Val(TxtUserDefPaperDep.Text) / 10
            B_Size = Val(TxtUserDefPaperDep.Text) / 10
        End If
        ' The ear width is the side height minus the B_Size paper allowance. For example, SH 6 and
        ' B_Size 0.2 give 5.8.
        EarSize = SH - B_Size

        Wid_Size = SW + (SH * 2) + 2
        Heig_size = SH + SD + 2
        Movey = SD + 1
        MoveX = 1
        Ply = 0.1
        Paper_Gap = Val(txtPaper_Gap.Text) / 10

        Movey = SD + Paper_Gap
        MoveX = 0 + Paper_Gap
        ' Grip_Size is converted to centimetres according to the print unit. It is not divided by
        ' 10 like the other inputs.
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
        ' One box spans the width plus both sides horizontally, and side plus height vertically.
        ' For example, SW 20, SH 6 and SD 6 give 32 by 12.
        SingModel_Wd = SW + (SH * 2)
        singModel_Hd = SH + SD
        UseCommon_distance = 0
        ' The grid size is boxes plus gaps between them. Two columns of 32 with a 0.3 gap give
        ' 64.3.
        Wid_Size = (SingModel_Wd * Model_W) + (Gap_W * (Model_W - 1))
        Heig_size = (singModel_Hd * Model_H) + (Gap_H * (Model_H - 1)) - (UseCommon_distance * (Model_H - 1))
        ' The longer dimension is always made the sheet width. TurnTo_Flage records the swap so
        ' that drawing uses the rotated layout.
        If Heig_size > Wid_Size Then
            Dim tmp As Single = Heig_size
            Heig_size = Wid_Size
            Wid_Size = tmp
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If
        ' The margins are Paper_Gap on both sides of the width, and on the height one Paper_Gap,
        ' 0.5 and the grip. ChkTonToGrp removes the 0.5.
        Wid_Size = Wid_Size + (Paper_Gap * 2)
        Heig_size = Heig_size + Paper_Gap + 0.5
        Heig_size = (Heig_size + Grip_Size)
        If ChkTonToGrp.Checked Then Heig_size = Heig_size - 0.5

        ' 開始繪製 passes True because it needs only the shared size fields, not the unit-converted
        ' outputs or sheet counts.
        If Not isPicture Then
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
            Dim 張數#
            ' Sheets = quantity / boxes per sheet, rounded up: 1000 / 3 gives 333.3, then 334, and
            ' 100.04 gives 101.
            張數 = AppraiseNumber / (Model_W * Model_H)
            If 張數 <> Int(張數) Then
                張數 = Int(張數) + 1
            End If
            ' Sheets are split into full units of 500 and a remainder. For example, 1234 sheets
            ' give a remainder of 234 and 2 units.
            LabPaper.Text = Int(張數 Mod 500)
            If 張數 >= 500 Then
                labLin.Text = (張數 - Val(LabPaper.Text)) / 500
            Else
                labLin.Text = 0
            End If
            LIN1 = Val(labLin.Text)
            PAPER1 = Val(LabPaper.Text)
        End If
        ' The return value is the number of boxes per sheet.
        Return (Model_W * Model_H)
    End Function
    Public Overrides Sub 開始繪製()
        If Not mainModule.OpenCorelDraw Then Exit Sub
        Try
            Dim pmw1! = 0, pmh1! = 0
            Dim myDoc
            WindowState = FormWindowState.Minimized

            計算A(Val(labModel_W.Text), Val(labModel_H.Text), pmw1, pmh1, mLin1, mPaper1, True)
            ' Both the application and the document use centimetres, so the computed sizes map
            ' directly to page units.
            Draw.Unit = cdrCentimeter

            myDoc = Draw.CreateDocument
            myDoc.Unit = cdrCentimeter
            myDoc.MasterPage.SetSize(Wid_Size, Heig_size) '設定繪圖頁面尺寸
            LR1 = myDoc.Pages(1).CreateLayer(My.Resources.尺寸台紙) 'definging a layer
            寫說明文字(0.3, -1, SD * 10 & " X " & SW * 10 & " X " & SH * 10 & "mm  紙大: " & RoundA(Val(LabPaperWd.Text), 2, 0) &
                " X " & RoundA(Val(LabPaperHd.Text), 2, 0) & comPaperUnit.Text)
            畚箕盒繪製()
            ' The page was already sized with the swapped dimensions when TurnTo_Flage is set, so
            ' the rotated imposition must match it.
            If TurnTo_Flage Then
                拼版轉向()
            Else
                拼版()
            End If

            ' The layer is locked only after every duplicate has been placed.
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Editable = False
            全螢幕預覽()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '****************************************************
    Sub 畚箕盒繪製()
        '產生實際尺寸紙器---------------------------------
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate
        ' The origin is raised by SD so the flaps drawn SD below it land at y = Paper_Gap, inside
        ' the page margin.
        AX(0) = MoveX
        AY(0) = Movey
        AX(4) = AX(0) + SH + Yb
        AY(4) = AY(0) + SH

        AX(5) = AX(4) + SW - Yb * 2
        AY(5) = AY(4)
        ' AX(8) is the right edge of the full outline, one width and two sides from the origin.
        AX(8) = AX(0) + SW + SH + SH
        AY(8) = AY(0)
        AX(9) = AX(8)
        AY(9) = AY(8)
        AX(10) = AX(0) + SH
        AY(10) = AY(0) - SD
        AX(11) = AX(10) + SW
        AY(11) = AY(10)
        ' All outline segments are appended to crv, and that curve is then copied into the
        ' placeholder segment SX.
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))

        左右側邊(AX(0) + SH, AY(0), SW, SD, SH, B_Size, 0)
        Call BoxEarNew4(AX(0) + SH, AY(0) + SH, EarSize, SH, A_Size, B_Size, 3, 1)

        Call LineGO1(AX, AY, 4, 5, 0)
        Call BoxEarNew4(AX(8) - SH, AY(8) + SH, EarSize, SH, A_Size, B_Size, 1, 1)

        左右側邊(AX(9) - SH, AY(9), SW, SD, SH, B_Size, 1)
        Call LineGO1(AX, AY, 10, 11, 0)
        ' The curve geometry replaces the zero-length placeholder, and the shape is named so the
        ' grouping step can find it.
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_BoxTM_Line"
        SX.Selected = True
        Call SetOutLineColor(0, SX)
        SX.Selected = False

        K線()
        ' The cut outline and K線's fold lines are grouped under the name that both imposition
        ' methods duplicate. K線 must therefore run before this step.
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"))
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        With Draw.ActivePage
            .Layers(My.Resources.尺寸台紙).Activate
        End With
    End Sub
    '------------------------------------------------------
    Public Sub 左右側邊(ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal D As Single, ByVal H As Single, ByVal PaperDep As Single, ByVal RL%) '傳入左右下角尺寸
        ' Draws one side outline: out by SH, down D−M, then a curve stepping M back and M down,
        ' then a horizontal run of H−M. Any RL other than 0 or 1 draws nothing.
        Dim FBX(10), FBY(10) As Single '前面寬度
        ' The corner curve uses a quarter of the side height. H 6 gives M 1.5, so with D 6 the
        ' straight drop is 4.5.
        Dim M As Single = H / 4
        Select Case RL
            Case 0
                FBX(0) = X
                FBY(0) = Y
                FBX(1) = FBX(0) - SH
                FBY(1) = FBY(0)
                FBX(2) = FBX(1)
                FBY(2) = FBY(1) - (D - M)
                FBX(3) = FBX(2) + M
                FBY(3) = FBY(2) - M
                FBX(4) = FBX(3) + (H - M)
                FBY(4) = FBY(3)
                Call LineGO1(FBX, FBY, 0, 2, 0)
                With crv.CreateSubPath(FBX(2), FBY(2))
                    ' The single control point lies straight below the curve start, which bends
                    ' the path from vertical to horizontal.
                    .AppendCurveSegment2(FBX(3), FBY(3), FBX(2), FBY(2) - M, FBX(3), FBY(3))
                End With
                Call LineGO1(FBX, FBY, 3, 4, 0)
            Case 1
                FBX(0) = X
                FBY(0) = Y
                FBX(1) = FBX(0) + SH
                FBY(1) = FBY(0)
                FBX(2) = FBX(1)
                FBY(2) = FBY(1) - (D - M)
                FBX(3) = FBX(2) - M
                FBY(3) = FBY(2) - M
                ' The mirrored case reverses each x step, so the side extends to the right and
                ' curves back inward.
                FBX(4) = FBX(3) - (H - M)
                FBY(4) = FBY(3)
                Call LineGO1(FBX, FBY, 0, 2, 0)
                With crv.CreateSubPath(FBX(2), FBY(2))
                    .AppendCurveSegment2(FBX(3), FBY(3), FBX(2), FBY(2) - M, FBX(3), FBY(3))
                End With
                Call LineGO1(FBX, FBY, 3, 4, 0)
        End Select
    End Sub

    Sub K線()
        Dim FBX(12), FBY(12) As Single '前面寬度
        ' K線 builds its own curve and placeholder, reusing the shared crv and SX fields. The
        ' outline shape has already been finished by this point.
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        ' The two vertical lines sit B_Size/2 inside each ear edge. They run from 1.5*B_Size above
        ' the base to SH−B_Size above it, so B_Size 0.2 and SH 6 give 0.3 to 5.8.
        FBX(1) = AX(0) + SH + B_Size / 2
        FBY(1) = AY(0) + (B_Size * 1.5)
        FBX(2) = FBX(1)
        FBY(2) = FBY(1) + (SH - (B_Size * 1.5) - B_Size)
        Call LineGO1(FBX, FBY, 1, 2, 1)

        FBX(3) = AX(0) + SH + SW - B_Size / 2
        FBY(3) = FBY(1)
        FBX(4) = FBX(3)
        FBY(4) = FBY(2)
        Call LineGO1(FBX, FBY, 3, 4, 1)

        ' The horizontal line along the base of the width panel separates the ear area from the
        ' lower panel.
        FBX(5) = AX(0) + SH
        FBY(5) = AY(0)
        FBX(6) = FBX(5) + SW
        FBY(6) = FBY(5)
        Call LineGO1(FBX, FBY, 5, 6, 1)

        ' Two verticals of length SD mark both edges of the width panel below the base.
        FBX(7) = AX(0) + SH
        FBY(7) = AY(0)
        FBX(8) = FBX(7)
        FBY(8) = FBY(7) - SD
        Call LineGO1(FBX, FBY, 7, 8, 1)

        FBX(9) = AX(0) + SH + SW
        FBY(9) = AY(0)
        FBX(10) = FBX(9)
        FBY(10) = FBY(9) - SD
        Call LineGO1(FBX, FBY, 9, 10, 1)

        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_Boxk_Line"
        SX.Selected = True
        ' Style 1 is passed here, while the outline used 0, so the fold lines get a different
        ' outline colour from the cut lines.
        Call SetOutLineColor(1, SX)
    End Sub

    Private Sub BA028_畚箕盒2_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = My.Resources.畚箕盒II
        PictureBox1.Image = My.Resources.PIC_畚箕盒平面圖型2
        txt_SizeRL.Text = 60

        txt_SizeHieght.Visible = True
        txt_Size2Side.Visible = True
        Label35.Visible = True
        Label38.Visible = True

        TxtUserDefPaperDep.Text = 2
        GroupBoxStyle.Visible = False
        GroupBoxTon1.Visible = False
        GroupBoxEarStyle.Visible = False

        txt_SizeDep.Text = 60
        txt_SizeRL.Text = 200

        ' InitFlage is set only after the default values are in place. This is because 計算A exits
        ' early while it is False.
        InitFlage = True
        分析()
    End Sub
End Class
