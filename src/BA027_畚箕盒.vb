' Computes the layout size and sheet count for imposing one box design and draws its cut and fold
' lines in CorelDRAW. 計算A reads sizes from the text boxes in mm, divides them by 10 to get cm, and
' stores the single-piece size and total layout size in fields. It also decides whether the layout
' is drawn turned. 開始繪製 calls 計算A, creates a page of that size, and calls 畚箕盒繪製, which builds one
' piece as a group named "Dstr_BoxGroup" from an outline curve and a fold-line curve. 拼版 or 拼版轉向
' then duplicate that group across the grid; the drawing methods share crv, SX, S1 and the AX/AY
' point table.
Option Strict Off
Option Explicit On
Partial Public Class BA027_畚箕盒
    Inherits DrawMakerFrmBas1
    Private Gap_W As Single
    Private Gap_H As Single
    Private Paper_Gap As Single
    Private Grip_Size As Single
    Private Model_W As Integer
    Private Model_H As Integer
    Private AppraiseNumber As Long
    Private Ply As Single
    ''' <summary>
    ''' Shape that receives a finished curve: it is created as a zero-length line and then takes
    ''' crv's geometry through CopyAssign.
    ''' </summary>
    Private SX As Object
    Private SD As Single
    Private HD As Single = 0
    Private W1 As Double
    Private R1 As Double
    Private R2 As Double
    Private R3 As Double
    Private H1 As Double
    Private H2 As Double
    Private W2 As Double
    Private W3 As Double
    Private Ha1 As Single
    Private Ha2 As Single
    ''' <summary>
    ''' True when the unturned layout is taller than wide; 計算A has then already swapped Wid_Size and
    ''' Heig_size, and 開始繪製 picks 拼版轉向.
    ''' </summary>
    Private TurnTo_Flage As Boolean
    Private Wid_Size As Single
    Private Heig_size As Single
    ''' <summary>
    ''' Origin of point 0, which sits SD above the bottom margin so the side panels hanging SD below
    ''' it stay inside the page.
    ''' </summary>
    Private MoveX As Single
    Private Movey As Single
    ''' <summary>
    ''' In cm, SingModel_Wd is SW + 2*sH and singModel_Hd is sH + SD; each copy is stepped by one of
    ''' these plus a gap.
    ''' </summary>
    Private SingModel_Wd As Single
    Private singModel_Hd As Single
    ''' <summary>
    ''' Subtracted once per row after the first, so a positive value would overlap rows; 計算A sets it
    ''' to 0.
    ''' </summary>
    Private UseCommon_distance As Single
    Private InsertSize As Single

    Private Lin1 As Single
    Private Paper1 As Single
    Private Lin2(230) As Single
    Private Paper2(230) As Single
    ''' <summary>
    ''' Point table filled by 畚箕盒繪製, which sets only indices 0 and 4 to 11; K線 reads points 0, 4 and
    ''' 7, so it must run afterwards.
    ''' </summary>
    Private AX(50) As Single
    Private AY(50) As Single
    Private EarSize As Single
    Private Sub BA027_畚箕盒_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.畚箕盒I
        PictureBox1.Image = My.Resources.PIC_畚箕盒平面圖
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
        ' This later value replaces the 60 set above; with the depth of 60 these defaults become
        ' SW = 20 and sH = 6 cm in 計算A.
        txt_SizeRL.Text = 200
        ' Must be set before 分析 is called, because 計算A returns at once while InitFlage is False.
        InitFlage = True
        分析()
    End Sub
    ''' <summary>
    ''' The drawn original stays at cell (1,1) and every other grid cell gets a duplicate offset
    ''' from it; for example, with SingModel_Wd 32 and Gap_W 0.3, column 3 is shifted by 64.6.
    ''' </summary>
    Public Sub 拼版()
        '--------------------------------------------------------------
        Try
            Dim X1 As Single = 0
            Dim Y1 As Single = 0
            Dim Y As Integer
            '--------------------------------------------------------------
            For X As Integer = 1 To Model_W
                ' On the first pass Y is still 0, and column 1 gets 0 in either branch.
                If X = 1 And Y = 1 Then
                    X1 = 0
                Else
                    If X = 1 Then
                        X1 = 0
                    Else
                        X1 = SingModel_Wd * (X - 1) + Gap_W * (X - 1)
                    End If
                End If
                Y1 = 0
                '--------------------------------------------------------------
                For Y = 1 To Model_H
                    '-----------------畚箕盒--------------------------------------------------
                    If Y = 1 Then
                        ' In the first row, column 1 is the original itself, so duplicates start
                        ' at column 2.
                        If X > 1 Then
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                            S1.Name = "Dstr_BoxGroup" + CStr(X)
                            S1.Move(X1, Y1)
                        End If
                    Else
                        ' Each row after the first is shifted by singModel_Hd + Gap_H -
                        ' UseCommon_distance.
                        Y1 = singModel_Hd * (Y - 1) + Gap_H * (Y - 1) - UseCommon_distance * (Y - 1)
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" + CStr(X)
                        S1.Move(X1, Y1)
                    End If
                    '--------------------------------------------------------------
                Next
                '--------------------------------------------------------------
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Used when TurnTo_Flage is set: the original is given a quarter turn, rows then run along X
    ''' and columns along Y, and the steps swap to match the sizes swapped in 計算A.
    ''' </summary>
    Public Sub 拼版轉向()
        '--------------------------------------------------------------
        Dim X1 As Single = 0
        Dim Y1 As Single = 0
        '--------------------------------------------------------------
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        S1.Rotate(-90)
        ' Both shift components are half the difference between the two sides, which trade places
        ' under the quarter turn.
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        '--------------------------------------------------------------
        For Y As Integer = 1 To Model_H
            If Y = 1 Then
                Y1 = 0
            Else
                Y1 = singModel_Hd * (Y - 1) - UseCommon_distance * (Y - 1) + Gap_H * (Y - 1)
            End If
            If Y = 1 Then
                X1 = 0
            End If
            ' X1 restarts for each row and is built up cumulatively in later rows.
            X1 = 0
            For X As Integer = 1 To Model_W
                '-----------------槽型側板----------------------------
                If Y = 1 Then
                    If X <> 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" + CStr(Y)
                        X1 = SingModel_Wd * (X - 1) + Gap_W * (X - 1)
                        ' The arguments are swapped on purpose: the row offset is horizontal here
                        ' and the column offset is vertical.
                        S1.Move(Y1, X1)
                    End If
                Else

                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" + CStr(Y)
                    If X > 1 Then
                        ' For column 3 this sums to 2*(SingModel_Wd + Gap_W), the same value the
                        ' first row computes directly.
                        X1 = X1 + SingModel_Wd + Gap_W
                    End If
                    S1.Move(Y1, X1)
                End If
            Next
            '--------------------------------------------------------------
        Next
    End Sub


    ''' <summary>
    ''' Returns pieces per sheet (Model_W*Model_H), or 0 before initialisation; with isPicture True
    ''' it only refreshes the size fields and skips the unit conversion and paper counts.
    ''' </summary>
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer
        If InitFlage = False Then Exit Function


        SW = Val(txt_SizeRL.Text) / 10
        sH = Val(txt_SizeDep.Text) / 10
        SD = Val(txt_SizeHieght.Text) / 10
        Ply = 0.1
        If Me.RadioButton1.Checked = True Then
            A_Size = 0
            B_Size = 0.1
        ElseIf Me.RadioButton2.Checked = True Then
            A_Size = (0.15)
            B_Size = (0.15)
        ElseIf Me.RadioButton3.Checked = True Then
            A_Size = (0.2)
            B_Size = (0.2)
        ElseIf Me.RadioButton4.Checked = True Then
            A_Size = Val(Me.TxtUserDefPaperDep.Text) / 10
            B_Size = Val(Me.TxtUserDefPaperDep.Text) / 10
        End If
        ' The ear is half the width, capped by the depth; for example, with SW 20, sH 6 and A_Size
        ' 0, the ear is min(10, 6) = 6.
        EarSize = SW / 2 - A_Size
        If EarSize > sH - A_Size Then EarSize = sH - A_Size

        Paper_Gap = Val(txtPaper_Gap.Text) / 10
        Movey = SD + Paper_Gap
        MoveX = 0 + Paper_Gap
        '-----------------尺寸單位---------------------------------------------------------
        Select Case Me.bLabPrintUnit
            Case My.Resources.公分
                Grip_Size = (Val(txtGrip_Size.Text))
            Case My.Resources.吋
                Grip_Size = (英吋轉公分(Val(txtGrip_Size.Text), 3))
            Case My.Resources.寸
                Grip_Size = (台寸轉公分(Val(txtGrip_Size.Text), 3))
        End Select
        Model_W = Model_W1
        Model_H = Model_H1

        Gap_W = (Val(txtGap_W.Text) / 10)
        Gap_H = (Val(txtGap_H.Text) / 10)

        AppraiseNumber = Val(txtAppraiseNumber.Text)

        Ply = 0.1
        SingModel_Wd = (SW + sH * 2)
        singModel_Hd = (sH + SD)

        UseCommon_distance = 0 '共用距離
        ' With Model_W 2 and Gap_W 0.3, this is 2*32 + 0.3 = 64.3.
        Wid_Size = SingModel_Wd * Model_W + Gap_W * (Model_W - 1)
        Heig_size = (singModel_Hd * Model_H + Gap_H * (Model_H - 1)) - UseCommon_distance * (Model_H - 1)

        ' The longer side always ends up in Wid_Size.
        If Heig_size > Wid_Size Then
            Dim w As Single = Heig_size
            Heig_size = Wid_Size
            Wid_Size = w
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If

        ' Margins are added after the swap, so they apply to the sheet's final orientation.
        Wid_Size = Wid_Size + Paper_Gap * 2 ' 邊緣
        Heig_size = Heig_size + Paper_Gap + 0.5 '底部厚度
        Heig_size = Heig_size + Grip_Size
        If ChkTonToGrp.Checked = True Then
            Heig_size = Heig_size - 0.5
        End If


        If isPicture = False Then

            pmw = Wid_Size
            pmh = Heig_size

            Select Case Me.bLabPrintUnit
                Case My.Resources.公分
                    pmw = Wid_Size
                    pmh = Heig_size
                Case My.Resources.吋
                    pmw = (公分轉英吋(Wid_Size, 3))
                    pmh = (公分轉英吋(Heig_size, 3))
                Case My.Resources.寸
                    pmw = (公分轉台寸(Wid_Size, 3))
                    pmh = (公分轉台寸(Heig_size, 3))
                ' Any other unit falls back to the 寸 conversion.
                Case Else
                    pmw = (公分轉台寸(Wid_Size, 3))
                    pmh = (公分轉台寸(Heig_size, 3))
            End Select

            '紙用量   
            Dim 張數 As Double = AppraiseNumber / (Model_W * Model_H)

            If 張數 <> Int(張數) Then
                張數 = Int(張數) + 1
            End If

            ' Splits the sheets into whole 500-sheet units and a remainder; for example, 1203
            ' gives 203 here and (1203 - 203)/500 = 2 units.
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
    Public Overrides Sub 開始繪製()

        '---------------------------------------------------------------------------------
        If OpenCorelDraw() = False Then Exit Sub
        Try
            Dim W As Single = 0
            Dim H As Single = 0
            Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
            計算A(Val(Me.labModel_W.Text), Val(Me.labModel_H.Text), W, H, Lin1, Paper1, True)
            Draw.Unit = cdrCentimeter
            Dim newDoc = Draw.CreateDocument
            newDoc.Unit = cdrCentimeter
            newDoc.MasterPage.SetSize(Wid_Size, Heig_size)
            LR1 = newDoc.Pages(1).CreateLayer(My.Resources.尺寸台紙)

            寫說明文字(0.3, -1, SD * 10 & " X " & SW * 10 & " X " & sH * 10 & "mm" & "  " & "紙大: " & RoundA(Val(Me.LabPaperWd.Text), 2, 0) & " X " & RoundA(Val(Me.LabPaperHd.Text), 2, 0) & comPaperUnit.Text)
            畚箕盒繪製()
            ' Imposition duplicates the group that 畚箕盒繪製 has just created, so it must come after
            ' that call.
            If TurnTo_Flage = True Then
                拼版轉向()
            Else
                拼版()
            End If
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Editable = False
            '-------------------------------------------------------------------
            全螢幕預覽()
            '-------------------------------------------------------------------
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Points 4 to 8 trace the top edge: up sH from 4 to 5, across SW, down sH from 6 to 7, then
    ''' right sH to 8. Point 9 repeats 8 as the start of the right side, and 10 and 11 are the
    ''' bottom corners SD below. For example, with MoveX 0.5, sH 6 and SW 20: AX(4) = 6.5, AX(7) =
    ''' 26.5 and AX(8) = 32.5.
    ''' </summary>
    Public Sub 畚箕盒繪製()
        AX(0) = MoveX
        AY(0) = Movey
        AX(4) = AX(0) + sH
        AY(4) = AY(0)

        AX(5) = AX(4)
        AY(5) = AY(4) + sH

        AX(6) = AX(5) + SW
        AY(6) = AY(5)

        AX(7) = AX(6)
        AY(7) = AY(6) - sH

        AX(8) = AX(7) + sH
        AY(8) = AY(7)

        AX(9) = AX(8)
        AY(9) = AY(8)

        AX(10) = AX(0) + sH
        AY(10) = AY(0) - SD

        AX(11) = AX(10) + SW
        AY(11) = AY(10)
        '-------------------
        '畚箕盒
        '    3   4   5
        '    9  10  11
        '--------------------
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        左右側邊(AX(0), AY(0), SW, SD, sH, B_Size, 0)
        零件.BoxEarNew3(AX(0), AY(0), EarSize, sH, A_Size, B_Size, 0, 1)
        LineGO1(AX, AY, 4, 7, 0)
        零件.BoxEarNew3(AX(8), AY(8), EarSize, sH, A_Size, B_Size, 1, 1)
        左右側邊(AX(9), AY(9), SW, SD, sH, B_Size, 1)
        LineGO1(AX, AY, 10, 11, 0)
        ' Replaces SX's placeholder geometry with every subpath collected in crv.
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_BoxTM_Line"
        SX.Selected = True
        SetOutLineColor(0, SX)
        SX.Selected = False
        '---------------
        K線()
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"))
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        With Draw.ActivePage
            .Layers(My.Resources.尺寸台紙).Activate()
        End With
    End Sub

    ''' <summary>
    ''' Traces one side edge. It starts PaperDep/2 below Y and runs down to Y - D + h1. It then
    ''' rounds into the bottom with a curve whose handle sits at the corner (X, Y - D), and runs H -
    ''' h1 further. For example, with H 6, h1 is 1.5 and the edge ends at X + 6. RL 1 mirrors the
    ''' edge to the left.
    ''' </summary>
    Public Sub 左右側邊(ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal D As Single, ByVal H As Single, ByVal PaperDep As Single, ByVal RL As Integer)
        Dim M1(10) As Single
        Dim M2(10) As Single
        Dim h1 As Single = H / 4
        Dim h2 As Single = PaperDep / 2
        Select Case RL
            Case 0
                M1(0) = X
                M2(0) = Y - h2
                M1(1) = M1(0)
                M2(1) = M2(0) - (D - h2 - h1)
                M1(2) = M1(1) + h1
                M2(2) = M2(1) - h1
                M1(3) = M1(2) + (H - h1)
                M2(3) = M2(2)
                LineGO1(M1, M2, 0, 1, 0)
                With crv.CreateSubPath(M1(1), M2(1))
                    .AppendCurveSegment2(M1(2), M2(2), M1(1), M2(1) - h1, M1(2), M2(2))
                End With
                LineGO1(M1, M2, 2, 3, 0)
            Case 1
                M1(0) = X
                M2(0) = Y - h2
                M1(1) = M1(0)
                M2(1) = M2(0) - (D - h2 - h1)
                M1(2) = M1(1) - h1
                M2(2) = M2(1) - h1
                M1(3) = M1(2) - (H - h1)
                M2(3) = M2(2)
                LineGO1(M1, M2, 0, 1, 0)
                With crv.CreateSubPath(M1(1), M2(1))
                    .AppendCurveSegment2(M1(2), M2(2), M1(1), M2(1) - h1, M1(2), M2(2))
                End With
                LineGO1(M1, M2, 2, 3, 0)
        End Select
    End Sub
    ''' <summary>
    ''' Draws the fold lines as a second shape: a short line across each side flap, inset by B_Size
    ''' and 1.5*B_Size; one line across SW at the top panel's base; and two vertical lines of length
    ''' SD from points 4 and 7.
    ''' </summary>
    Public Sub K線()


        Dim M1(12) As Single
        Dim M2(12) As Single
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        M1(1) = AX(0) + B_Size
        M2(1) = AY(0) - B_Size / 2

        ' With sH 6 and B_Size 0.1, the flap fold is 6 - 0.1 - 0.15 = 5.75 long.
        M1(2) = M1(1) + (sH - B_Size - B_Size * 1.5)
        M2(2) = M2(1)
        LineGO1(M1, M2, 1, 2, 1)

        M1(3) = AX(4)
        M2(3) = AY(4)

        M1(4) = M1(3) + SW
        M2(4) = M2(3)
        LineGO1(M1, M2, 3, 4, 1)

        M1(5) = AX(7) + B_Size * 1.5
        M2(5) = AY(7) - B_Size / 2

        M1(6) = M1(5) + (sH - B_Size - B_Size * 1.5)
        M2(6) = M2(5)
        LineGO1(M1, M2, 5, 6, 1)

        M1(7) = AX(4)
        M2(7) = AY(4)

        M1(8) = M1(7)
        M2(8) = M2(7) - SD
        LineGO1(M1, M2, 7, 8, 1)

        M1(9) = AX(7)
        M2(9) = AY(7)

        M1(10) = M1(9)
        M2(10) = M2(9) - SD
        LineGO1(M1, M2, 9, 10, 1)
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_Boxk_Line"
        SX.Selected = True
        SetOutLineColor(1, SX)
    End Sub
End Class
