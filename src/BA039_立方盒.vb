' Lays out a flat cube box pattern and tiles copies of it on a print sheet in a drawing document.
' 計算A turns the entered side (mm) and the copies across and down into a sheet size in cm, a layout
' direction, and a count of reams and sheets. 開始繪製 reruns 計算A to refresh the shared size fields,
' makes a page of that size, and has 立方盒繪製 draw one box (outline, holes and the fold lines from
' K線) as the group "Dstr_BoxGroup". It then copies that group with 拼版, or with 拼版轉向 when the
' layout is taller than wide. The drawing methods read only fields that 計算A fills, so 計算A must run
' first.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Public Class BA039_立方盒
    Inherits DrawMakerFrmBas1


    ''' <summary>
    ''' Spacing between copies across and down, in cm once 計算A divides the entered mm by 10.
    ''' </summary>
    Dim Gap_W As Single
    Dim Gap_H As Single
    Dim SW2 As Single '邊長的一半


    Dim Paper_Gap As Single
    Dim Grip_Size As Single
    Dim Model_W As Integer, Model_H As Integer

    Dim AppraiseNumber As Long

    Dim Ply As Single

    Dim SX
    Dim SD As Single '深度,等於 SW
    Dim W1 As Double, R1 As Double, R2 As Double, R3 As Double, H1 As Double, H2 As Double, W2 As Double, W3 As Double


    Dim Ha1 As Single, Ha2 As Single

    ''' <summary>
    ''' Set by 計算A when the untouched layout is taller than wide; 開始繪製 then tiles with 拼版轉向 instead
    ''' of 拼版.
    ''' </summary>
    Dim TurnTo_Flage As Boolean
    ''' <summary>
    ''' Page size in cm from 計算A, and the point where the outline's first corner is placed.
    ''' </summary>
    Dim Wid_Size As Single, Heig_size As Single, MoveX As Single, Movey As Single

    ''' <summary>
    ''' One box fills 3 × SW across and 5.5 × SW down: three panels wide plus half-side tips.
    ''' </summary>
    Dim SingModel_Wd As Single, singModel_Hd As Single
    ''' <summary>
    ''' Vertical overlap between rows, equal to SW2, used in the page height and in both tiling
    ''' methods.
    ''' </summary>
    Dim UseCommon_distance As Single
    Dim InsertSize As Single

    Dim Lin1 As Single
    Dim Paper1 As Single

    Dim Lin2(230) As Single, Paper2(230) As Single

    ''' <summary>
    ''' Outline points 0 to 24 filled by 立方盒繪製; point 24 lands back on point 0, closing the shape.
    ''' </summary>
    Dim Ax(60) As Single, Ay(60) As Single
    ''' <summary>
    ''' Stays 0 here, so its term in the column step of 拼版 adds nothing.
    ''' </summary>
    Dim W3A As Single = 0

    ''' <summary>
    ''' Fills in a 60 mm side, hides the depth, height and style inputs a cube does not need, and
    ''' only then sets InitFlage, so any earlier call to 計算A returns 0 and changes no field.
    ''' </summary>
    Private Sub BA039_立方盒_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = My.Resources.立方盒
        Me.PictureBox1.Image = My.Resources.pic_立方盒平面圖
        Me.txt_SizeRL.Text = 60
        Me.txt_SizeDep.Text = 100
        Me.txt_SizeHieght.Text = 260
        Me.TxtUserDefPaperDep.Text = 2
        Me.GroupBoxStyle.Visible = False
        Me.GroupBoxTon1.Visible = False
        Me.GroupBoxEarStyle.Visible = False
        Me.txt_SizeDep.Visible = False
        Me.txt_SizeHieght.Visible = False
        Me.Label2.Visible = False
        Me.Label3.Visible = False

        Me.Label5.Visible = False
        Me.Label6.Visible = False
        InitFlage = True
        Call 分析()
    End Sub

    ''' <summary>
    ''' Returns the copies per sheet (Model_W × Model_H) and leaves the sheet size in Wid_Size and
    ''' Heig_size (cm). With isPicture False it also writes the size in the print unit to pmw/pmh
    ''' and the sheet and ream counts to the labels and to LIN1/PAPER1.
    ''' </summary>
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer
        If InitFlage = False Then Exit Function

        ' The side is entered in mm and used in cm. 60 gives SW = 6 and SW2 = 3. A cube is as deep
        ' and as high as its side, so the size label shows SD and SH from SW.
        SW = Val(Me.txt_SizeRL.Text) / 10
        SW2 = SW / 2
        SD = SW : SH = SW


        Ply = 0.1
        ' Unless automatic window sizing is on, the window fields follow the side: for the
        ' defaults 60 and 260 they become 48, 248 and 6.
        If Chk_AutoWindSize.Checked = False Then
            TextBoxSW.Text = Val(Me.txt_SizeRL.Text) * 0.8
            TextBoxSL.Text = Val(Me.txt_SizeHieght.Text) - Val(Me.txt_SizeRL.Text) * 0.2
            TextBoxSR.Text = Val(TextBoxSW.Text) / 8
        End If
        Paper_Gap = Val(txtPaper_Gap.Text) / 10


        '單位轉換================================================
        Select Case bLabPrintUnit
            Case My.Resources.公分
                Grip_Size = Val(txtGrip_Size.Text)       '咬邊距離
            Case My.Resources.吋
                Grip_Size = 英吋轉公分(Val(txtGrip_Size.Text), 3)
            Case My.Resources.寸

                Grip_Size = 台寸轉公分(Val(txtGrip_Size.Text), 3)
        End Select

        '單位轉換================================================

        Model_W = Model_W1
        Model_H = Model_H1
        Gap_W = Val(txtGap_W.Text) / 10
        Gap_H = Val(txtGap_H.Text) / 10
        AppraiseNumber = Val(txtAppraiseNumber.Text)

        Ply = 0.1


        ' With the fourth option the entered thickness in mm is divided by 10, so the default 2
        ' gives 0.2; if no option is checked both sizes keep their previous values.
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


        ' The outline's top-left corner is at (1, 5 × SW + 1); its tips reach 5.5 × SW + 1 and its
        ' bottom edge is y = 1, so SW = 6 fills x 1–19 and y 1–34.
        Movey = SW * 5 + 1
        MoveX = 1


        SingModel_Wd = SW * 3
        singModel_Hd = SW * 5 + SW2        '立方盒為單模寬
        UseCommon_distance = SW2

        ' Neighbouring columns overlap by one side SW. For SW = 6, two across and no gap: 18 × 2 −
        ' 6 = 30.
        Wid_Size = (SingModel_Wd) * Model_W + Gap_W * (Model_W - 1) - SW * (Model_W - 1)
        ' Rows overlap by SW2, and one more SW2 leaves room for the even columns that 拼版 raises by
        ' SW2. For SW = 6 and one row: 33 + 3 = 36.
        Heig_size = (singModel_Hd) * Model_H + Gap_H * (Model_H - 1) - UseCommon_distance * (Model_H - 1) + SW2


        ' A taller layout is turned sideways; with the numbers above, 36 > 30, so width becomes
        ' 36, height 30, and TurnTo_Flage is set.
        If Heig_size > Wid_Size Then
            Dim size1 As Single
            size1 = Heig_size
            Heig_size = Wid_Size
            Wid_Size = size1
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If
        ' Margin on both sides across, plus one margin, 0.5 and the grip allowance down; the 0.5
        ' is removed again when ChkTonToGrp is checked.
        Wid_Size = Wid_Size + Paper_Gap * 2


        Heig_size = Heig_size + Paper_Gap + 0.5


        Heig_size = Heig_size + Grip_Size
        If ChkTonToGrp.Checked = True Then
            Heig_size = Heig_size - 0.5
        End If

        ' 開始繪製 passes isPicture True, so only the size fields are refreshed and the labels stay as
        ' they are.
        If isPicture = False Then

            pmw = Wid_Size
            pmh = Heig_size

            '單位轉換================================================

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
                ' Any other unit gives the 寸 conversion.
                Case Else
                    pmw = 公分轉台寸(Wid_Size, 3)
                    pmh = 公分轉台寸(Heig_size, 3)
            End Select
            '單位轉換================================================


            Dim 張數 As Double
            ' Sheets are rounded up to a whole sheet, so 1000 / 3 = 333.3 gives 334 and 2001 / 40
            ' = 50.025 gives 51.
            張數 = AppraiseNumber / (Model_W * Model_H)
            If 張數 <> Int(張數) Then
                張數 = Int(張數) + 1
            End If
            ' Sheets are split into full reams of 500 plus a remainder. For 張數 = 1234: LabPaper =
            ' 234 and labLin = (1234 - 234) / 500 = 2.
            LabPaper.Text = Int(張數 Mod 500)

            ' Below 500 sheets there is no full ream, so labLin is 0 and LabPaper holds the whole
            ' count.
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

    Public Overrides Sub 開始繪製()
        If OpenCorelDraw() = False Then Exit Sub
        Try
            Dim PaperWd As Single
            PaperWd = 0
            Dim PaperHd As Single
            PaperHd = 0
            Me.WindowState = FormWindowState.Minimized
            計算A(Val(labModel_W.Text), Val(labModel_H.Text), PaperWd, PaperHd, Lin1, Paper1, True)


        Draw.Unit = cdrCentimeter
        Dim doc1
        doc1 = Draw.CreateDocument
        doc1.Unit = cdrCentimeter

        ' Page size is the cm sheet size, already swapped when TurnTo_Flage is set, so it fits the
        ' tiling method chosen below.
        doc1.MasterPage.SetSize(Wid_Size, Heig_size)
        LR1 = doc1.Pages(1).CreateLayer(My.Resources.尺寸台紙) '建立該頁面之背景層
        寫說明文字(0.3, -1, SD * 10 & " X " & SW * 10 & " X " & SH * 10 & "mm  紙大: " & _
        RoundA(Val(LabPaperWd.Text), 2, 0) & " X " & RoundA(Val(LabPaperHd.Text), 2, 0) & comPaperUnit.Text)
        立方盒繪製()
        If TurnTo_Flage = True Then
            Call 拼版轉向()
        Else
            Call 拼版()
        End If

            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Editable = False      '鎖定尺寸台紙圖層
        全螢幕預覽()

        Catch Err As Exception
            MsgBox(Err.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the closed outline from Ax/Ay, adds eight holes and the fold lines, and groups all
    ''' three as "Dstr_BoxGroup" on the 尺寸台紙 layer. The tiling methods copy this group.
    ''' </summary>
    Public Sub 立方盒繪製()
        Ply = 0.1

        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate

        Ax(0) = MoveX
        Ay(0) = Movey

        ' Odd-looking points such as 1, 4, 7 and 10 are triangle tips half a side beyond the edge
        ' between their neighbours; the rest trace the panel corners.
        Ax(1) = Ax(0) + SW2
        Ay(1) = Ay(0) + SW2

        Ax(2) = Ax(0) + SW
        Ay(2) = Ay(0)

        Ax(3) = Ax(2) + SW
        Ay(3) = Ay(2)

        Ax(4) = Ax(3) + SW2
        Ay(4) = Ay(3) + SW2

        Ax(5) = Ax(3) + SW
        Ay(5) = Ay(3)

        Ax(6) = Ax(5)
        Ay(6) = Ay(5) - SW

        Ax(7) = Ax(6) - SW2
        Ay(7) = Ay(6) - SW2

        Ax(8) = Ax(6) - SW
        Ay(8) = Ay(6)

        Ax(9) = Ax(8)
        Ay(9) = Ay(8) - SW

        Ax(10) = Ax(9) + SW2
        Ay(10) = Ay(9) - SW2

        Ax(11) = Ax(9)
        Ay(11) = Ay(9) - SW

        Ax(12) = Ax(11)
        Ay(12) = Ay(11) - SW

        Ax(13) = Ax(12) + SW2
        Ay(13) = Ay(12) - SW2

        Ax(14) = Ax(12)
        Ay(14) = Ay(12) - SW

        Ax(15) = Ax(14) - SW
        Ay(15) = Ay(14)

        Ax(16) = Ax(15) - SW2
        Ay(16) = Ay(15) + SW2

        Ax(17) = Ax(15)
        Ay(17) = Ay(15) + SW


        Ax(18) = Ax(17)
        Ay(18) = Ay(17) + SW

        Ax(19) = Ax(18) - SW2
        Ay(19) = Ay(18) + SW2

        Ax(20) = Ax(18)
        Ay(20) = Ay(18) + SW

        Ax(21) = Ax(20)
        Ay(21) = Ay(20) + SW

        Ax(22) = Ax(21) - SW2
        Ay(22) = Ay(21) - SW2

        Ax(23) = Ax(21) - SW
        Ay(23) = Ay(21)

        Ax(24) = Ax(23)
        Ay(24) = Ay(23) + SW

        ' A zero-length segment is created only to hold a shape; its curve is then replaced by
        ' crv, which LineGO1 builds from points 0 to 24.
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(Ax(0), Ay(0), Ax(0), Ay(0))
        LineGO1(Ax, Ay, 0, 24, 0)

        '設定成線條
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill
        SX.Name = "Dstr_BoxTM_Line"
        SX.Selected = True
        SetOutLineColor(0, SX)
        SX.Selected = False

        ' Each hole has radius 0.25 and sits 1.25 in from a triangle tip toward that triangle's
        ' base; with SW under 25 mm, SW2 is below 1.25 and the hole falls past the base.
        SX = Draw.ActiveLayer.CreateEllipse2(Ax(1), Ay(1) - 1.25, 0.25, 0.25, 90, 90, False)
        SetOutLineColor(0, SX)
        SX.Name = "Dstr_BoxHole"

        SX = Draw.ActiveLayer.CreateEllipse2(Ax(4), Ay(4) - 1.25, 0.25, 0.25, 90, 90, False)
        SetOutLineColor(0, SX)
        SX.Name = "Dstr_BoxHole"


        SX = Draw.ActiveLayer.CreateEllipse2(Ax(7), Ay(7) + 1.25, 0.25, 0.25, 90, 90, False)
        SetOutLineColor(0, SX)
        SX.Name = "Dstr_BoxHole"

        SX = Draw.ActiveLayer.CreateEllipse2(Ax(22), Ay(22) + 1.25, 0.25, 0.25, 90, 90, False)
        SetOutLineColor(0, SX)
        SX.Name = "Dstr_BoxHole"

        SX = Draw.ActiveLayer.CreateEllipse2(Ax(10) - 1.25, Ay(10), 0.25, 0.25, 90, 90, False)
        SetOutLineColor(0, SX)
        SX.Name = "Dstr_BoxHole"

        SX = Draw.ActiveLayer.CreateEllipse2(Ax(13) - 1.25, Ay(13), 0.25, 0.25, 90, 90, False)
        SetOutLineColor(0, SX)
        SX.Name = "Dstr_BoxHole"

        SX = Draw.ActiveLayer.CreateEllipse2(Ax(16) + 1.25, Ay(16), 0.25, 0.25, 90, 90, False)
        SetOutLineColor(0, SX)
        SX.Name = "Dstr_BoxHole"

        SX = Draw.ActiveLayer.CreateEllipse2(Ax(19) + 1.25, Ay(19), 0.25, 0.25, 90, 90, False)
        SetOutLineColor(0, SX)
        SX.Name = "Dstr_BoxHole"

        K線()

        ' Both curves and the circles are found by name and grouped as "Dstr_BoxGroup". 拼版 and
        ' 拼版轉向 duplicate that name, so these names must stay in step.
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxHole"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"))
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate
    End Sub
    ''' <summary>
    ''' Draws the fold lines as a second curve, named "Dstr_Boxk_Line", with outline setting 1
    ''' instead of 0. Each pair copies two outline corners, e.g. 0 and 2 for the base of the first
    ''' tip and 2 and 21 for a long panel edge.
    ''' </summary>
    Public Sub K線()
        Dim bx(30) As Single, by(30) As Single
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(Ax(0), Ay(0), Ax(0), Ay(0))

        bx(1) = Ax(0)
        by(1) = Ay(0)

        bx(2) = Ax(2)
        by(2) = Ay(2)
        LineGO1(bx, by, 1, 2, 1)
        bx(3) = Ax(3)
        by(3) = Ay(3)
        bx(4) = Ax(5)
        by(4) = Ay(5)
        LineGO1(bx, by, 3, 4, 1)

        bx(5) = Ax(23)
        by(5) = Ay(23)
        bx(6) = Ax(21)
        by(6) = Ay(21)
        LineGO1(bx, by, 5, 6, 1)

        bx(7) = Ax(8)
        by(7) = Ay(8)
        bx(8) = Ax(6)
        by(8) = Ay(6)
        LineGO1(bx, by, 7, 8, 1)

        bx(9) = Ax(8)
        by(9) = Ay(8)
        bx(10) = Ax(21)
        by(10) = Ay(21)
        LineGO1(bx, by, 8, 10, 1)

        bx(11) = Ax(11)
        by(11) = Ay(11)
        bx(12) = Ax(18)
        by(12) = Ay(18)
        LineGO1(bx, by, 11, 12, 1)
        bx(13) = Ax(12)
        by(13) = Ay(12)
        bx(14) = Ax(17)
        by(14) = Ay(17)
        LineGO1(bx, by, 13, 14, 1)

        bx(15) = Ax(9)
        by(15) = Ay(9)
        bx(16) = Ax(20)
        by(16) = Ay(20)
        LineGO1(bx, by, 15, 16, 1)


        bx(17) = Ax(2)
        by(17) = Ay(2)
        bx(18) = Ax(21)
        by(18) = Ay(21)
        LineGO1(bx, by, 17, 18, 1)

        bx(19) = Ax(3)
        by(19) = Ay(3)
        bx(20) = Ax(8)
        by(20) = Ay(8)
        LineGO1(bx, by, 19, 20, 1)

        bx(21) = Ax(9)
        by(21) = Ay(9)
        bx(22) = Ax(11)
        by(22) = Ay(11)
        LineGO1(bx, by, 21, 22, 1)

        bx(23) = Ax(18)
        by(23) = Ay(18)
        bx(24) = Ax(20)
        by(24) = Ay(20)
        LineGO1(bx, by, 23, 24, 1)

        bx(25) = Ax(12)
        by(25) = Ay(12)
        bx(26) = Ax(14)
        by(26) = Ay(14)
        LineGO1(bx, by, 25, 26, 1)
        bx(27) = Ax(15)
        by(27) = Ay(15)
        bx(28) = Ax(17)
        by(28) = Ay(17)
        LineGO1(bx, by, 27, 28, 1)

        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill
        SX.Name = "Dstr_Boxk_Line"
        SX.Selected = True
        SetOutLineColor(1, SX)
    End Sub

    ''' <summary>
    ''' Copies the original group to every other position. Shape.Move is relative and each copy is
    ''' duplicated from the unmoved original, so PX and PY are offsets from the first box, which
    ''' itself stays in place.
    ''' </summary>
    Public Sub 拼版()
        Try
            Dim PX As Single, PY As Single, Model_num_w As Short, Model_num_H As Integer
            PX = 0 : PY = 0
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate


            For Model_num_w = 1 To Model_W
                If Model_num_w = 1 And Model_num_H = 1 Then
                    PX = 0
                Else
                    If Model_num_w = 1 Then
                        PX = 0
                    Else
                        ' Column step is 3 × SW − SW + Gap_W, so columns overlap by one side: for
                        ' SW = 6 and no gap PX goes 0, 12, 24.
                        PX = PX + (SingModel_Wd - W3A / 2 + Gap_W * 1) - SW

                    End If
                End If
                PY = 0

                For Model_num_H = 1 To Model_H
                    If Model_num_H = 1 Then

                        If Model_num_w > 1 Then

                            With Draw.ActivePage.Layers(My.Resources.尺寸台紙)
                                S1 = .Shapes("Dstr_BoxGroup").Duplicate
                                S1.Name = "Dstr_BoxGroup" & Model_num_w
                                ' Even columns are turned 180° and raised by SW2 so their tips
                                ' fall between those of the next column; PY keeps this SW2 for the
                                ' column's later rows.
                                If Model_num_w Mod 2 <> 1 Then
                                    S1.Rotate(180)
                                    PY = PY + SW2
                                End If

                                S1.Move(PX, PY)
                            End With
                        End If
                    Else
                        ' Row step is 5.5 × SW + Gap_H − SW2, i.e. 30 for SW = 6 and no gap.
                        PY = PY + singModel_Hd + Gap_H - UseCommon_distance
                        With Draw.ActivePage.Layers(My.Resources.尺寸台紙)
                            S1 = .Shapes("Dstr_BoxGroup").Duplicate
                            S1.Name = "Dstr_BoxGroup" & Model_num_w
                            If Model_num_w Mod 2 = 0 Then S1.Rotate(180)
                            S1.Move(PX, PY)
                        End With
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Tiles the layout turned sideways: the original is turned −90° and moved back to its start
    ''' corner, then copies are placed with row offsets on the page's x axis and column offsets on
    ''' its y axis.
    ''' </summary>
    Public Sub 拼版轉向()
        Dim Model_num_w As Integer, Model_num_H As Integer
        Dim PX As Single, PY As Single
        PX = 0 : PY = 0
        '左右分離

        With Draw.ActivePage.Layers(My.Resources.尺寸台紙)
            S1 = .Shapes("Dstr_BoxGroup")
            S1.Rotate(-90)

            ' Turning swaps the group's width and height; moving by half their difference, 1.25 ×
            ' SW on each axis (7.5 for SW = 6), puts its lower-left corner back at (1, 1).
            S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        End With
        For Model_num_H = 1 To Model_H

            If Model_num_H = 1 Then
                PY = 0
            Else
                PY = PY + singModel_Hd - UseCommon_distance + Gap_H

            End If

            PX = 0
            For Model_num_w = 1 To Model_W
                If Model_num_H = 1 Then
                    If Model_num_w <> 1 Then
                        With Draw.ActivePage.Layers(My.Resources.尺寸台紙)
                            S1 = .Shapes("Dstr_BoxGroup").Duplicate

                            S1.Name = "Dstr_BoxGroup" & Model_num_H
                            ' Column step along y is 2 × SW + Gap_W, as in 拼版; in the first row PY
                            ' alternates 0, +SW2, 0, +SW2 so turned columns interlock.
                            PX = PX + SingModel_Wd + Gap_W - SW
                            If Model_num_w Mod 2 = 0 Then
                                S1.Rotate(180)
                                PY = PY + SW2
                            Else

                                PY = PY - SW2

                            End If


                            ' Arguments are swapped on purpose: PY is the horizontal offset and PX
                            ' the vertical one.
                            S1.Move(PY, PX)
                        End With
                    End If
                Else
                    With Draw.ActivePage.Layers(My.Resources.尺寸台紙)
                        S1 = .Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & Model_num_H

                        If Model_num_w Mod 2 = 0 Then
                            S1.Rotate(180)

                            ' Row offsets are computed directly: for SW = 6, no gap and row 2, odd
                            ' columns get 33 − 3 = 30 and even columns 33, which keeps their SW2
                            ' shift.
                            PY = (singModel_Hd + Gap_H) * (Model_num_H - 1) - SW2 * (Model_num_H - 2)
                            PX = PX - SW
                        Else
                            If Model_num_w = 1 Then
                                PX = 0
                            Else
                                PX = PX - SW

                            End If
                            PY = (singModel_Hd + Gap_H) * (Model_num_H - 1) - SW2 * (Model_num_H - 1)
                        End If

                        If Model_num_w > 1 Then PX = PX + SingModel_Wd + Gap_W

                        S1.Move(PY, PX)
                    End With
                End If
            Next
        Next

    End Sub


End Class
