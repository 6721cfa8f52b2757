''' <summary>
''' Draws the cutting layout of an open triangular box in CorelDRAW and repeats it across a print
''' sheet. 計算A turns the form's millimetre entries into centimetre geometry, sheet size and sheet
''' counts, and stores them in fields. 開始繪製 runs 計算A and creates the document. 三角盒開放式繪製, with 上蓋 and
''' 左右耳朵, then builds the cut outline, K線 builds the fold lines, and the parts are grouped as
''' "Dstr_BoxGroup". 拼版 or 拼版轉向 then copies that group into a grid. The fields 計算A sets must be
''' current before any drawing method runs, and both layout methods find the group by its name.
''' </summary>
Public Class BA037_三角盒開放式
    Private Gap_W, Gap_H, Paper_Gap As Single '模型與模型紙張的距離
    Private Grip_Size As Single '-咬口
    '*****模型個數
    Private Model_W As Integer
    Private Model_H As Integer
    '欲出貨數量
    Private AppraiseNumber As Long '出貨束數量
    Private Ply As Single, SX As Object, SD As Single
    Private W1, R1, R2, R3, H1, H2, W2, W3 As Double
    ''' <summary>
    ''' TurnTo_Flage is set by 計算A when the grid is taller than it is wide. 開始繪製 reads it to choose
    ''' 拼版轉向 over 拼版.
    ''' </summary>
    Private Ha1, Ha2 As Single, TurnTo_Flage As Boolean '是否拼版轉向
    ''' <summary>
    ''' Final sheet width and height in centimetres, including gaps, margin and grip. These are also
    ''' the page size given to CorelDRAW.
    ''' </summary>
    Private Wid_Size, Heig_size As Single
    ''' <summary>
    ''' Offset of the first box's body corner (AX(0), AY(0)) from the page origin. It leaves room
    ''' for the side panel, the ear margin and the bottom flap below and to the left.
    ''' </summary>
    Private MoveX, Movey As Single
    ''' <summary>
    ''' Footprint of one box in centimetres, used as the grid step in both layout methods.
    ''' </summary>
    Private SingModel_Wd, singModel_Hd As Single
    ''' <summary>
    ''' Overlap allowed between rows, which is subtracted from the row step. 計算A sets it to 0, so
    ''' rows do not overlap.
    ''' </summary>
    Private UseCommon_distance As Single
    Private InsertSize As Single
    Private Lin1, Paper1 As Single
    Private Lin2(230), Paper2(230) As Single
    ''' <summary>
    ''' Key points of the body panel, filled by 三角盒開放式繪製 and read again by K線, so K線 must run after
    ''' them.
    ''' </summary>
    Private AX(50), AY(50) As Single
    Private Hd, TonW, TonH, R As Single

    Private Sub BA037_三角盒開放式_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.三角盒開放式
        PictureBox1.Image = My.Resources.PIC_三角盒開放式平面圖
        txt_SizeRL.Text = 60 '寬度
        TxtUserDefPaperDep.Text = 2 '自訂紙厚
        GroupBoxStyle.Visible = False '緊壓面型式分類
        GroupBoxTon1.Visible = False
        GroupBoxEarStyle.Visible = False '印刷模型類別_榫部型式分類
        txt_SizeDep.Text = 60 '深度
        txt_SizeRL.Text = 200 '寬度
        txt_SizeHieght.Visible = False '高度
        Label6.Visible = False
        Label3.Visible = False
        ' 計算A exits at once while InitFlage is False, so the flag is set only after the default
        ' sizes are in the text boxes.
        InitFlage = True
        分析()
    End Sub

    Public Sub 拼版()
        Dim X, Y As Single
        Dim j As Integer
        Try
            X = 0
            Y = 0
            For i = 1 To Model_W
                ' Both branches of the test give 0 for the first column, so column i starts at
                ' (SingModel_Wd + Gap_W)·(i − 1). For example, with a width of 30.61 and a gap of
                ' 0.5, column 3 starts at 61.22.
                If i = 1 And j = 1 Then X = 0 Else If i = 1 Then X = 0 Else X = (SingModel_Wd * (i - 1)) + (Gap_W * (i - 1))

                Y = 0 '公邊為0

                For j = 1 To Model_H
                    ' The cell at column 1, row 1 is the original group, which is left in place.
                    ' Every other cell is a duplicate moved by an offset from it.
                    If j = 1 Then
                        If i > 1 Then
                            ' Duplicate copies the original from its own position, so Move shifts
                            ' the copy by (X, Y) relative to the first box. The copies get a
                            ' column-number suffix, so Shapes("Dstr_BoxGroup") still finds the
                            ' original.
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                            S1.Name = "Dstr_BoxGroup" & i
                            S1.Move(X, Y)

                        End If
                    Else
                        ' The row step is the box height plus the gap, less any shared edge. For
                        ' example, with a height of 20 and a gap of 0.5, row 3 sits at 41.
                        Y = (singModel_Hd * (j - 1)) + (Gap_H * (j - 1)) - (UseCommon_distance * (j - 1))
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & i
                        S1.Move(X, Y)

                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub 拼版轉向()
        Dim X, Y As Single
        X = 0
        Y = 0
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        ' The original group is turned first, so every later Duplicate is already rotated.
        S1.Rotate(-90.0)
        ' When the rotation is about the shape's centre, the box's left edge moves by −(Hd − Wd)/2
        ' and its bottom edge by +(Hd − Wd)/2. This shift puts the lower-left corner back where it
        ' was before the turn.
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        For i = 1 To Model_H
            If i = 1 Then Y = 0 Else Y = Y + singModel_Hd - UseCommon_distance + Gap_H '間距
            If i = 1 Then X = 0
            X = 0
            For j = 1 To Model_W
                If i = 1 Then
                    If j <> 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & i
                        X = (SingModel_Wd * (j - 1)) + (Gap_W * (j - 1))
                        S1.Move(Y, X)
                    End If
                Else
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & i
                    If j > 1 Then X = X + SingModel_Wd + Gap_W
                    S1.Move(Y, X)
                End If
            Next
        Next
    End Sub

    Public Overrides Function 計算A(Model_W1 As Single, Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, isPicture As Boolean) As Integer
        Dim 張數 As Double
        Dim rR As Single
        If Not InitFlage Then Exit Function
        '***附檔
        SW = Val(txt_SizeRL.Text) / 10 '模型寬度
        SD = Val(txt_SizeDep.Text) / 10 ' 模型深度
        Ply = 0.1
        '********************
        InsertSize = 取得糊邊尺寸(SW)
        ' Math.Sin works in radians, so 45° is Math.PI / 4 and the factor is ≈ 0.707: the two Hd
        ' sides meet square under the SD-deep lid. With a 60 mm depth (SD 6) Hd ≈ 4.24 cm.
        Hd = (SD * Math.Sin(Math.PI / 4))
        ' R and H2 mirror the values 左右耳朵 computes locally for its rounded corner.
        R = InsertSize * 0.2
        H2 = (Math.Sin(Math.PI / 4)) * R
        '************************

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

        ' The tab width is one eighth of the body width, and its height is a quarter of that. For
        ' example, SW 20 gives TonW 2.5 and TonH 0.625, the same tab that 上蓋 draws.
        TonW = SW / 8 '套蓋分佈面寬
        TonH = TonW * 0.25

        H1 = InsertSize * (Math.Sin(Math.PI / 4))

        Paper_Gap = Val(txtPaper_Gap.Text) / 10 '模型與模型紙張的距離
        ' The grip is entered in the chosen print unit and converted to centimetres. Any other
        ' unit leaves Grip_Size at its previous value.
        Select Case bLabPrintUnit
            Case My.Resources.公分 '公分
                Grip_Size = Val(txtGrip_Size.Text)
            Case My.Resources.吋 '吋
                Grip_Size = 英吋轉公分(Val(txtGrip_Size.Text), 3)
            Case My.Resources.寸 '寸
                Grip_Size = 台寸轉公分(Val(txtGrip_Size.Text), 3)
        End Select
        Model_W = Model_W1
        Model_H = Model_H1
        Gap_W = Val(txtGap_W.Text) / 10
        Gap_H = Val(txtGap_H.Text) / 10
        AppraiseNumber = Val(txtAppraiseNumber.Text)
        Ply = 0.1

        ' Body plus a side panel and a quarter-Hd ear margin each side, e.g. SW 20, Hd 4.24: 20 +
        ' 8.49 + 2.12 ≈ 30.61 cm.
        SingModel_Wd = SW + (Hd * 2) + ((Hd / 4) * 2)
        ' The height stacks the lower panel and the flap below the body corner, and the upper
        ' panel, the lid and the tab above it. This matches how far 三角盒開放式繪製 and 上蓋 draw from
        ' AY(0).
        singModel_Hd = Hd + Hd + SD + InsertSize + TonH
        Movey = Hd + InsertSize + Paper_Gap
        MoveX = (Hd / 4) + Hd + Paper_Gap

        UseCommon_distance = 0

        Wid_Size = SingModel_Wd * Model_W + Gap_W * (Model_W - 1)
        Heig_size = singModel_Hd * Model_H + Gap_H * (Model_H - 1) - UseCommon_distance * (Model_H - 1)
        '如果台紙高度大於台紙寬度.則有旋轉動作
        If Heig_size > Wid_Size Then
            rR = Heig_size
            Heig_size = Wid_Size
            Wid_Size = rR
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If
        ' Adds the paper gap on both sides, the gap plus 0.5 cm on top, and the grip. The 0.5 cm
        ' is taken back when the grip is shared with the group (ChkTonToGrp).
        Wid_Size = Wid_Size + Paper_Gap * 2
        Heig_size = Heig_size + Paper_Gap + 0.5 '上緣台紙

        Heig_size = Heig_size + Grip_Size '加上咬口
        If ChkTonToGrp.Checked Then '咬口在同組
            Heig_size = Heig_size - 0.5
        End If

        ' When drawing (isPicture True), only the fields are refreshed, and pmw, pmh and the
        ' labels stay untouched.
        If isPicture = False Then

            pmw = Wid_Size
            pmh = Heig_size
            ' Converts the centimetre sheet size into the display unit. Any unit not listed is
            ' treated as 寸.
            Select Case bLabPrintUnit
                Case My.Resources.公分 '公分
                    pmw = Wid_Size
                    pmh = Heig_size
                Case My.Resources.吋 '吋
                    pmw = 公分轉英吋(Wid_Size, 3)
                    pmh = 公分轉英吋(Heig_size, 3)
                Case My.Resources.寸 '寸
                    pmw = 公分轉台寸(Wid_Size, 3)
                    pmh = 公分轉台寸(Heig_size, 3)
                Case Else
                    pmw = 公分轉台寸(Wid_Size, 3)
                    pmh = 公分轉台寸(Heig_size, 3)
            End Select
            張數 = AppraiseNumber / (Model_W * Model_H)
            ' Rounds the sheet count up to a whole sheet, e.g. 1000 boxes / 12 per sheet gives
            ' 83.3, then 84, and 2001 / 40 = 50.025 gives 51.
            If 張數 <> Int(張數) Then 張數 = Int(張數) + 1
            ' Splits the sheet count into whole blocks of 500 and a remainder. For example, 1234
            ' sheets gives LabPaper 234 and labLin (1234 − 234) / 500 = 2.
            LabPaper.Text = Int(張數 Mod 500) '
            If 張數 >= 500 Then
                labLin.Text = (張數 - Val(LabPaper.Text)) / 500
            Else
                labLin.Text = 0
            End If
            LIN1 = Val(labLin.Text)
            PAPER1 = Val(LabPaper.Text)

        End If
        計算A = Model_W * Model_H '回傳總模數
    End Function

    Public Overrides Sub 開始繪製()
        Dim Doc01 As Object '新文件
        Dim X As Single
        Dim Y As Single
        ' Stops if OpenCorelDraw returns False, before any sizes are computed or any document is
        ' created.
        If Not OpenCorelDraw() Then Exit Sub '檢查Corel
        Try
            X = 0
            Y = 0
            WindowState = FormWindowState.Minimized
            計算A(Val(labModel_W.Text), Val(labModel_H.Text), X, Y, Lin1, Paper1, True)
            Draw.Unit = cdrCentimeter '單位設定成"公分"  

            Doc01 = Draw.CreateDocument '建立文件
            Doc01.Unit = cdrCentimeter '單位設定成"公分" 
            Doc01.MasterPage.SetSize(Wid_Size, Heig_size) '台紙大小 
            LR1 = Doc01.Pages(1).CreateLayer(My.Resources.尺寸台紙) '剪裁線
            寫說明文字(0.3, -1, SD * 10 & " X " & SW * 10 & " X " & SH * 10 & "mm" & "  紙大: " & RoundA(Val(LabPaperWd.Text), 2, 0) & " X " & RoundA(Val(LabPaperHd.Text), 2, 0) & comPaperUnit.Text)

            三角盒開放式繪製()

            If TurnTo_Flage Then
                拼版轉向()
            Else
                拼版()
            End If

            ' Locks the layer once the copies are placed.
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Editable = False '設定無法編輯
            全螢幕預覽()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Public Sub 三角盒開放式繪製()
        SetNewPage()
        DOC1.MasterPage.SetSize(Wid_Size, Heig_size)
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
        ' AX(0), AY(0) is the lower-left corner of the body panel. Points 1 and 2 lie Hd above and
        ' below it, points 3 and 4 lie on the right edge, and point 5 is where the tab slot starts
        ' on the bottom fold.
        AX(0) = MoveX '頭
        AY(0) = Movey
        AX(1) = AX(0)
        AY(1) = AY(0) + Hd
        AX(2) = AX(0)
        AY(2) = AY(0) - Hd
        AX(3) = AX(0) + SW
        AY(3) = AY(0)
        AX(4) = AX(3)
        AY(4) = AY(1)
        AX(5) = AX(0) + ((SW - TonW) / 2) '套蓋
        AY(5) = AY(0) - Hd
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        LineGO1(AX, AY, 0, 1, 0)
        上蓋(AX(1), AY(1), SW, SD)
        LineGO1(AX, AY, 3, 4, 0)
        左右耳朵(AX(0), AY(0), Hd, 0)
        左右耳朵(AX(0) + SW, AY(0), Hd, 1)
        耳朵R角斜邊(AX(2), AY(2), SW, InsertSize, B_Size, 1, False, False)
        插孔(AX(5), AY(5), TonW, B_Size * 2.5, 1, "DrawStarInsertHole")
        SX.Selected = False
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_BoxTM_Line"
        SX.Selected = True
        SetOutLineColor(0, SX)

        ' K線 replaces crv and SX with new ones. This is why the outline shape is completed and
        ' named before the call.
        K線()
        With Draw.ActivePage.Layers(My.Resources.尺寸台紙)
            Draw.ActiveDocument.CreateSelection(.SelectableShapes("Dstr_BoxTM_Line"), .SelectableShapes("DrawStarInsertHole"), .SelectableShapes("Dstr_Boxk_Line")) '建立選取物件
        End With
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        With Draw.ActivePage
            .Layers(My.Resources.尺寸台紙).Activate()
        End With
    End Sub

    ''' <summary>
    ''' Draws the lid above the upper panel, with depth H = SD. The straight sides rise to two
    ''' thirds of H, then slope in to a central tab at full height. For example, W 20 and H 6 give
    ''' Tx 2.5, a tab height of 0.625, a corner radius of 0.1875 and straight sides 4.02 high.
    ''' </summary>
    Public Sub 上蓋(ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single)
        ' The local H2 hides the class field of the same name, so the field is left unchanged.
        Dim Tx, HH, Th, H2, Mm2 As Single
        Dim AX = New Single(15) {}, AY = New Single(15) {}
        Tx = W / 8
        Th = Tx * 0.25
        Mm2 = Th * 0.3
        HH = H * 0.33
        H2 = H - HH
        AX(0) = X
        AY(0) = Y
        AX(1) = AX(0)
        AY(1) = AY(0) + H2
        AX(2) = AX(1) + ((W - Tx) / 2)
        AY(2) = AY(0) + H
        AX(3) = AX(2) + Tx
        AY(3) = AY(2)
        AX(4) = AX(3) + ((W - Tx) / 2)
        AY(4) = AY(1)
        AX(5) = AX(4)
        AY(5) = AY(0)
        AX(6) = AX(2)
        AY(6) = AY(2)
        AX(7) = AX(6)
        AY(7) = AY(6) + (Th - Mm2)
        AX(8) = AX(7) + Mm2
        AY(8) = AY(7) + Mm2
        AX(9) = AX(8) + (Tx - (Mm2 * 2))
        AY(9) = AY(8)
        AX(10) = AX(9) + Mm2
        AY(10) = AY(9) - Mm2
        AX(11) = AX(10)
        AY(11) = AY(6)
        LineGO1(AX, AY, 0, 2, 0)
        LineGO1(AX, AY, 6, 7, 0)
        ' Each corner of the tab is a separate subpath. It is a curve segment whose control point
        ' sits at the square corner, which rounds it by Mm2.
        With crv.CreateSubPath(AX(7), AY(7))
            .AppendCurveSegment2(AX(8), AY(8), AX(7), AY(7) + Mm2, AX(8), AY(8))
        End With
        LineGO1(AX, AY, 8, 9, 0)
        With crv.CreateSubPath(AX(9), AY(9))
            .AppendCurveSegment2(AX(10), AY(10), AX(9) + Mm2, AY(9), AX(10), AY(10))
        End With
        LineGO1(AX, AY, 10, 11, 0)
        ' Closes the right side, from the tab base down the slope to the lower-right corner of the
        ' lid.
        LineGO1(AX, AY, 3, 5, 0)
    End Sub

    ''' <summary>
    ''' Draws one side ear. RL 0 mirrors it to the left of x, and any other value draws it to the
    ''' right. The points differ only in the sign of the x offsets.
    ''' </summary>
    Public Sub 左右耳朵(ByVal x As Single, ByVal y As Single, ByVal hd As Single, ByVal RL As Integer)
        Dim AX = New Single(15) {}, AY = New Single(15) {}
        Dim R1, R2, R As Single
        R1 = InsertSize * (Math.Sin(Math.PI / 4))
        R = InsertSize * 0.2
        R2 = (Math.Sin(Math.PI / 4)) * R
        AX(0) = x
        AY(0) = y
        Select Case RL
            Case 0
                AX(1) = AX(0) - A_Size
                AY(1) = AY(0)
                AX(2) = AX(1)
                AY(2) = AY(1) + hd
                ' The top edge is shortened by twice B_Size, so the diagonal down to point 4 is
                ' inset by the paper allowance.
                AX(3) = AX(2) - (hd - B_Size * 2)
                AY(3) = AY(2)
                AX(4) = AX(2) - hd
                AY(4) = AY(2) - hd
                ' Point 5 is the control point for a curve that bulges R1 outward and ends 2·R1
                ' below point 4.
                AX(5) = AX(4) - R1
                AY(5) = AY(4) - R1
                AX(6) = AX(4)
                AY(6) = AY(5) - R1
                AX(7) = AX(0) - (R1 + R2)
                AY(7) = AY(0) - (hd + R1) + R2
                ' Point 8 is the lowest point, hd + R1 below the start. It is the control point
                ' for the rounded bottom corner between points 7 and 9, which lie R2 to each side.
                AX(8) = AX(0) - R1
                AY(8) = AY(0) - (hd + R1)
                AX(9) = AX(0) - R1 + R2
                AY(9) = AY(0) - (hd + R1) + R2
                AX(10) = AX(0)
                AY(10) = AY(0) - hd
            Case Else
                AX(1) = AX(0) + A_Size
                AY(1) = AY(0)
                AX(2) = AX(1)
                AY(2) = AY(1) + hd
                AX(3) = AX(2) + (hd - B_Size * 2)
                AY(3) = AY(2)
                AX(4) = AX(2) + hd
                AY(4) = AY(2) - hd
                AX(5) = AX(4) + R1
                AY(5) = AY(4) - R1
                AX(6) = AX(4)
                AY(6) = AY(5) - R1
                AX(7) = AX(0) + (R1 + R2)
                AY(7) = AY(0) - (hd + R1) + R2
                AX(8) = AX(0) + R1
                AY(8) = AY(0) - (hd + R1)
                AX(9) = AX(0) + (R1 - R2)
                AY(9) = AY(0) - (hd + R1) + R2
                AX(10) = AX(0)
                AY(10) = AY(0) - hd
        End Select
        LineGO1(AX, AY, 0, 4, 0)
        With crv.CreateSubPath(AX(4), AY(4))
            .AppendCurveSegment2(AX(6), AY(6), AX(5), AY(5), AX(6), AY(6))
        End With
        LineGO1(AX, AY, 6, 7, 0)
        With crv.CreateSubPath(AX(7), AY(7))
            .AppendCurveSegment2(AX(9), AY(9), AX(8), AY(8), AX(9), AY(9))
        End With
        LineGO1(AX, AY, 9, 10, 0)
    End Sub

    Public Sub K線()
        Dim KX = New Single(22) {}, KY = New Single(22) {}
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        KX(1) = AX(0)
        KY(1) = AY(0)
        KX(2) = KX(1) + SW
        KY(2) = KY(1)
        LineGO1(KX, KY, 1, 2, 1)
        ' Top fold of the body panel, Hd above the lower edge drawn just before.
        KX(3) = AX(0)
        KY(3) = AY(0) + Hd
        KX(4) = KX(3) + SW
        KY(4) = KY(3)
        LineGO1(KX, KY, 3, 4, 1)
        KX(5) = KX(1)
        KY(5) = KY(1)
        KX(6) = KX(5) - Hd
        KY(6) = KY(5)
        LineGO1(KX, KY, 5, 6, 1)
        KX(7) = KX(2)
        KY(7) = KY(2)
        KX(8) = KX(7) + Hd
        KY(8) = KY(7)
        LineGO1(KX, KY, 7, 8, 1)
        KX(9) = KX(5)
        KY(9) = KY(6)
        KX(10) = KX(9)
        KY(10) = KY(9) - Hd
        LineGO1(KX, KY, 9, 10, 1)
        KX(11) = KX(7)
        KY(11) = KY(7)
        KX(12) = KX(11)
        KY(12) = KY(11) - Hd
        LineGO1(KX, KY, 11, 12, 1)
        ' Diagonal folds from each outer panel corner to Hd below the body corner, at 45° because
        ' both offsets are Hd.
        KX(13) = KX(6)
        KY(13) = KY(6)
        KX(14) = KX(10)
        KY(14) = KY(10)
        LineGO1(KX, KY, 13, 14, 1)
        KX(15) = KX(8)
        KY(15) = KY(8)
        KX(16) = KX(12)
        KY(16) = KY(12)
        LineGO1(KX, KY, 15, 16, 1)
        ' The bottom fold is split into two pieces, which leaves a gap of width TonW centred under
        ' the body. That gap is where 插孔 cuts the tab slot.
        KX(17) = KX(14)
        KY(17) = KY(14)
        KX(18) = KX(17) + ((SW - TonW) / 2)
        KY(18) = KY(17)
        LineGO1(KX, KY, 17, 18, 1)
        KX(19) = KX(18) + TonW
        KY(19) = KY(18)
        KX(20) = KX(16)
        KY(20) = KY(16)
        LineGO1(KX, KY, 19, 20, 1)
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_Boxk_Line"
        SX.Selected = True
        SetOutLineColor(1, SX)
    End Sub
End Class
