' Works out the sheet size and sheet count for a tapered box and draws its die line and sheet
' layout in CorelDRAW. 計算A reads the millimetre fields, converts them to centimetres and derives
' the taper angles and the size of one die. It then chooses whether the layout is turned, pads the
' sheet and converts it to the chosen unit. 開始繪製 reruns 計算A, opens a page of that size, builds one
' box with 錐形盒繪製, and copies it with 拼版 or 拼版轉向. The class fields are shared state: 計算A fills
' them, and the drawing routines read them together with the Ax/Ay points and the current crv/SX
' curve.
Imports System.Math

''' <summary>
''' 錐形盒
''' </summary>
Public Class BA040_錐形盒
    Inherits DrawMakerFrmBas1
    Dim Gap_W, Gap_H, Paper_Gap As Single
    Dim Grip_Size As Single
    Dim Model_W As Integer
    Dim Model_H As Integer
    Dim AppraiseNumber As Long
    Dim Ply As Single
    Dim SX As Object, SD As Single
    Dim W1 As Double
    ''' <summary>
    ''' R1 is half the difference of depth and width divided by the height, used directly as an
    ''' angle in radians; R2 doubles it and R3 doubles it again. With the defaults (SW 6, SD 10, SH
    ''' 26 cm) W1 = 2, R1 ≈ 0.077, R2 ≈ 0.154 and R3 ≈ 0.308.
    ''' </summary>
    Dim R1, R2, R3, H1, H2, W2, W3 As Double
    Dim Ha1, Ha2 As Single
    Dim TurnTo_Flage As Boolean
    Dim Wid_Size, Heig_size As Single
    Dim MoveX, Movey As Single
    Dim SingModel_Wd As Single
    Dim singModel_Hd As Single
    Dim UseCommon_distance As Single
    Dim InsertSize As Single
    Dim TotalLin As Single '令
    Dim TotalPaper As Single '紙
    Dim Lin2(230) As Single '令
    Dim Paper2(230) As Single '紙
    ''' <summary>
    ''' Ax/Ay hold outline points 0 to 30 of one box. 錐形盒繪製 fills them first, and 上耳朵, 左右片, 下耳朵 and
    ''' K線 read them, so those helpers depend on being called after it.
    ''' </summary>
    Dim Ax(60), Ay(60) As Single '計算
    Dim W3A As Single
    Public Sub New()
        W3A = 0

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
    End Sub
    ''' <summary>
    ''' Seeds defaults in millimetres and sets InitFlage before 分析, since 計算A returns at once while
    ''' InitFlage is False.
    ''' </summary>
    Private Sub BA040_錐形盒_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = My.Resources.錐形盒
        PictureBox1.Image = My.Resources.PIC_錐形盒平面圖
        txt_SizeRL.Text = 60
        txt_SizeDep.Text = 100
        txt_SizeHieght.Text = 260
        TxtUserDefPaperDep.Text = 2
        GroupBoxStyle.Visible = False
        GroupBoxTon1.Visible = False
        GroupBoxEarStyle.Visible = False
        InitFlage = True
        分析()
    End Sub
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer
        ' Before InitFlage is set, the ByRef outputs are left untouched and the function returns
        ' 0.
        If Not InitFlage Then Exit Function
        ' The size fields are in millimetres; dividing by 10 gives the centimetres that all later
        ' geometry uses.
        SD = Val(txt_SizeDep.Text) / 10
        SW = Val(txt_SizeRL.Text) / 10
        SH = Val(txt_SizeHieght.Text) / 10
        SD = Val(txt_SizeDep.Text) / 10

        ' With auto window size off, the window fields follow the box; the defaults give 48, 260 −
        ' 12 = 248 and 48 / 8 = 6.
        If Not Chk_AutoWindSize.Checked Then
            TextBoxSW.Text = Val(txt_SizeRL.Text) * 0.8
            TextBoxSL.Text = Val(txt_SizeHieght.Text) - Val(txt_SizeRL.Text) * 0.2
            TextBoxSR.Text = Val(TextBoxSW.Text) / 8
        End If
        Paper_Gap = Val(txtPaper_Gap.Text) / 10  '紙張與稿目的距離!
        ' If bLabPrintUnit matches none of the three cases, Grip_Size keeps its previous value.
        Select Case bLabPrintUnit
            Case My.Resources.公分
                Grip_Size = Val(txtGrip_Size.Text) '公分
            Case My.Resources.吋
                Grip_Size = 英吋轉公分(Val(txtGrip_Size.Text), 3) '英吋
            Case My.Resources.寸
                Grip_Size = 台寸轉公分(Val(txtGrip_Size.Text), 3) '台寸
        End Select
        Model_W = Model_W1   '模組寬
        Model_H = Model_H1   '模組高
        Gap_W = Val(txtGap_W.Text) / 10 '模組橫間距mm公分
        Gap_H = Val(txtGap_H.Text) / 10 '模組直間距mm公分
        AppraiseNumber = Val(txtAppraiseNumber.Text) '總數
        Ply = 0.1 '紙厚
        ' With no radio button checked, A_Size and B_Size keep their earlier values.
        If RadioButton1.Checked Then
            A_Size = 0 : B_Size = 0.1
        ElseIf RadioButton2.Checked Then
            A_Size = 0.15 : B_Size = 0.15
        ElseIf RadioButton3.Checked Then
            A_Size = 0.2 : B_Size = 0.2
        ElseIf RadioButton4.Checked Then
            A_Size = Val(TxtUserDefPaperDep.Text) / 10
            B_Size = Val(TxtUserDefPaperDep.Text) / 10
        End If

        W1 = (SD - SW) / 2
        R1 = W1 / SH
        R2 = R1 * 2
        R3 = R2 * 2
        ' H1/H2 and Ha1/Ha2 are vertical rises, and W2, W3 and W3A are horizontal spans of panels
        ' tilted by R2 or R3. With the defaults these are H1 ≈ 0.92, H2 ≈ 1.53, Ha1 ≈ 1.82, Ha2 ≈
        ' 3.03, W2 ≈ 5.93, W3 ≈ 9.88 and W3A ≈ 9.53.
        H1 = Sin(R2) * SW
        H2 = Sin(R2) * SD
        Ha1 = Sin(R3) * SW
        Ha2 = Sin(R3) * SD
        W2 = SW * Cos(R2)
        W3 = SD * Cos(R2)
        W3A = SD * Cos(R3)
        ' One die spans the front panel's bottom width SD plus, on each side, W3 and W3A: 10 +
        ' 2·9.88 + 2·9.53 ≈ 48.82 cm with the defaults. This matches the outline's extent, from
        ' about 0.59 to 49.41, in 錐形盒繪製.
        SingModel_Wd = SD + W3 * 2 + W3A * 2
        ' The height is the panel height plus two SD sections below and two SW sections above,
        ' plus 0.5: 26 + 20 + 12 + 0.5 = 58.5.
        singModel_Hd = SH + SD * 2 + SW * 2 + 0.5
        UseCommon_distance = SH - InsertSize + 0.5
        ' Each column after the first overlaps its neighbour by W3A/2 − 2·Gap_W, the same step 拼版
        ' uses. Two columns with Gap_W 0 give 2·48.82 − 4.77 ≈ 92.88.
        Wid_Size = SingModel_Wd * Model_W + Gap_W * (Model_W - 1) - ((W3A / 2) - Gap_W * 2) * (Model_W - 1)
        Heig_size = singModel_Hd * Model_H + Gap_H * (Model_H - 1)
        ' Wid_Size is kept as the longer side. TurnTo_Flage then selects 拼版轉向, which turns each
        ' box by −90° and, turning no column 180°, steps columns SingModel_Wd + Gap_W apart
        ' without the W3A overlap, so the turned sheet height counts whole columns.
        If Heig_size > Wid_Size Then
            Dim tempSize As Single
            tempSize = Heig_size
            Heig_size = SingModel_Wd * Model_W + Gap_W * (Model_W - 1)
            Wid_Size = tempSize
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If
        ' The drawing origin Ax(0), Ay(0) sits at (2·SD + W1, singModel_Hd − 2·SW), which is (22,
        ' 46.5) with the defaults. The top fold then lands at 58.5 and the bottom one at 0.5, with
        ' each tab reaching 0.3 beyond.
        Movey = singModel_Hd - SW * 2
        MoveX = SD + SD + W1
        ' Paper_Gap pads both sides across but only one edge lengthwise. The other edge gets
        ' Grip_Size, and 0.5 of the extra is dropped when ChkTonToGrp is checked.
        Wid_Size = Wid_Size + Paper_Gap * 2
        Heig_size = Heig_size + Paper_Gap + 0.5
        Heig_size = Heig_size + Grip_Size
        If ChkTonToGrp.Checked Then
            Heig_size = Heig_size - 0.5 '有咬口
        End If
        If Not isPicture Then
            pmw = Wid_Size '尺寸輸出的用的寬度
            pmh = Heig_size '尺寸輸出的用的長度
            Select Case bLabPrintUnit
                Case My.Resources.公分
                    pmw = Wid_Size : pmh = Heig_size '公分
                Case My.Resources.吋
                    pmw = 公分轉英吋(Wid_Size, 3) : pmh = 公分轉英吋(Heig_size, 3)
                Case My.Resources.寸
                    pmw = 公分轉台寸(Wid_Size, 3) : pmh = 公分轉台寸(Heig_size, 3)
                Case Else
                    pmw = 公分轉台寸(Wid_Size, 3) : pmh = 公分轉台寸(Heig_size, 3)
            End Select
            Dim 張數 As Double
            ' Any part of a sheet left over bumps the count up: 1000 boxes at 3 per sheet gives
            ' 333.3, then 334, and 2001 at 40 gives 51.
            張數 = AppraiseNumber / (Model_W * Model_H)
            If 張數 <> Int(張數) Then 張數 = Int(張數) + 1
            ' LabPaper gets the sheets left over after whole 500-sheet lots, and labLin the number
            ' of those lots: 1234 sheets give 234 and 2.
            LabPaper.Text = Int(張數 Mod 500)
            If 張數 >= 500 Then labLin.Text = (張數 - Val(LabPaper.Text)) / 500 Else labLin.Text = 0
            LIN1 = Val(labLin.Text)
            PAPER1 = Val(LabPaper.Text)
        End If
        ' The return value is the number of boxes per sheet.
        Return Model_W * Model_H
    End Function

    Public Overrides Sub 開始繪製()
        ' Nothing is drawn unless OpenCorelDraw succeeds; any later failure is shown in a message
        ' box.
        If Not OpenCorelDraw() Then Exit Sub
        Try
            Dim DOC As Object
            Dim pW, pH As Single
            pW = 0
            pH = 0
            Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
            ' This only recomputes the geometry. pW and pH are throwaway outputs, and TotalLin and
            ' TotalPaper stay unchanged because isPicture is True.
            Call 計算A(Val(labModel_W.Text), Val(labModel_H.Text), pW, pH, TotalLin, TotalPaper, True)
            Draw.Unit = cdrCentimeter
            DOC = Draw.CreateDocument() ' 開啟新文件
            DOC.Unit = cdrCentimeter
            ' The page takes the padded sheet size from 計算A. Every shape goes on the 尺寸台紙 layer,
            ' which is locked once the layout is done.
            DOC.MasterPage.SetSize(Wid_Size, Heig_size)
            LR1 = DOC.Pages(1).CreateLayer(My.Resources.尺寸台紙) ' 建立新圖層
            ' The caption gives SD, SW and SH back in millimetres by multiplying the centimetre
            ' fields by 10.
            Call 寫說明文字(0.3, -1, SD * 10 & " X " & SW * 10 & " X " & SH * 10 & "mm  " & "紙大: " & RoundA(Val(LabPaperWd.Text), 2, 0) & " X " & RoundA(Val(LabPaperHd.Text), 2, 0) & comPaperUnit.Text)
            ' The single box must exist as the group Dstr_BoxGroup before either layout routine
            ' runs, since both find it by that name.
            Call 錐形盒繪製()
            If TurnTo_Flage Then
                Call 拼版轉向()
            Else
                Call 拼版()
            End If
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Editable = False
            Call 全螢幕預覽()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Sub 錐形盒繪製()
        Ply = 0.1 '紙厚
        ' Tuck tabs are 30% of the edge they sit on, 1.8 cm on SW and 3 cm on SD by default,
        ' centred on that edge and 0.3 deep.
        Dim TabW As Single = SW * 0.3
        Dim TabD As Single = SD * 0.3
        Draw.ActiveDocument.MasterPage.SetSize(Wid_Size, Heig_size)
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
        ' Points 0–9 run up the top flaps, across the tab and back down, and 12–21 do the same
        ' downward on the SD side. The front panel is thus a trapezoid, SW wide at Ay(0) and SD
        ' wide SH lower.
        Ax(0) = MoveX : Ay(0) = Movey
        Ax(1) = Ax(0) : Ay(1) = Ay(0) + SW
        Ax(2) = Ax(1) : Ay(2) = Ay(1) + SW
        Ax(3) = Ax(2) + (SW - TabW) / 2 : Ay(3) = Ay(2)
        Ax(4) = Ax(3) : Ay(4) = Ay(3) + 0.3
        Ax(5) = Ax(4) + TabW : Ay(5) = Ay(4)
        Ax(6) = Ax(5) : Ay(6) = Ay(2)
        Ax(7) = Ax(2) + SW : Ay(7) = Ay(2)
        Ax(8) = Ax(7) : Ay(8) = Ay(7) - SW
        Ax(9) = Ax(8) : Ay(9) = Ay(8) - SW
        Ax(10) = Ax(9) + W2 : Ay(10) = Ay(9) + H1
        Ax(12) = Ax(9) + W1 : Ay(12) = Ay(9) - SH
        Ax(11) = Ax(12) + W3 : Ay(11) = Ay(12) + H2
        Ax(13) = Ax(12) : Ay(13) = Ay(12) - SD
        Ax(14) = Ax(13) : Ay(14) = Ay(13) - SD
        Ax(15) = Ax(14) - (SD - TabD) / 2 : Ay(15) = Ay(14)
        Ax(16) = Ax(15) : Ay(16) = Ay(14) - 0.3
        Ax(17) = Ax(16) - TabD : Ay(17) = Ay(16)
        Ax(18) = Ax(17) : Ay(18) = Ay(15)
        Ax(19) = Ax(14) - SD : Ay(19) = Ay(14)
        Ax(20) = Ax(19) : Ay(20) = Ay(19) + SD
        Ax(21) = Ax(0) - W1 : Ay(21) = Ay(0) - SH
        Ax(22) = Ax(21) - W3 : Ay(22) = Ay(11)
        Ax(23) = Ax(0) - W2 : Ay(23) = Ay(9) + H1
        Ax(24) = Ax(0) : Ay(24) = Ay(0)
        Ax(25) = Ax(23) - SW * Cos(R3) : Ay(25) = Ay(23) + Ha1
        Ax(26) = Ax(22) - SD * Cos(R3) : Ay(26) = Ay(22) + Ha2
        Ax(27) = Ax(22) : Ay(27) = Ay(22)
        Ax(28) = Ax(10) + SW * Cos(R3) : Ay(28) = Ay(10) + Ha1
        Ax(29) = Ax(11) + SD * Cos(R3) : Ay(29) = Ay(11) + Ha2
        Ax(30) = Ax(11) : Ay(30) = Ay(11)
        ' SX starts as a zero-length line and receives the whole outline through CopyAssign once
        ' crv is built; each helper appends to crv.
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(Ax(0), Ay(0), Ax(0), Ay(0))
        ' The right side is traced outward from Ax(9) to Ax(12), and the left side from Ax(0)
        ' through Ax(23) and Ax(22) to Ax(21), with the RL argument choosing the side.
        Call LineGO1(Ax, Ay, 0, 9, 0)
        Call 上耳朵(Ax(9), Ay(9), 1)
        Call 左右片(Ax(10), Ay(10), 1)
        Call 下耳朵(Ax(11), Ay(11), 1)
        Call LineGO1(Ax, Ay, 12, 21, 0)
        Call 下耳朵(Ax(22), Ay(22), 0)
        Call 左右片(Ax(23), Ay(23), 0)
        Call 上耳朵(Ax(0), Ay(0), 0)

        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Selected = True
        Call SetOutLineColor(0, SX)
        SX.Selected = False
        ' These names are how the two curves are selected together below and how the group is
        ' later found for layout.
        SX.Name = "Dstr_BoxTM_Line"
        SX.Selected = True
        Call K線()
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"))
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
    End Sub
    ''' <summary>
    ''' Local R1, R2 and W1 shadow the fields: R1 here equals the field W1 and R2 the field R1, so
    ''' Ha = tan(2·R2)·0.7·SW, about 0.65 with the defaults. The ear rises SW/2 from the top corner,
    ''' reaches out 0.7·SW and ends at the side panel corner Ax(10) or Ax(23).
    ''' </summary>
    Sub 上耳朵(ByVal X As Single, ByVal Y As Single, ByVal RL As Integer)
        Dim R1, R2, W1 As Double
        Dim Ha As Single
        Dim PtX(20), PtY(20) As Single
        Dim KS As Single
        KS = SW / 2
        R1 = (SD - SW) / 2
        R2 = (R1 / SH)
        W1 = SW * 0.7
        Ha = Tan(R2 * 2) * W1
        PtX(0) = X : PtY(0) = Y
        Select Case RL
            Case 0
                PtX(1) = PtX(0) : PtY(1) = PtY(0) + KS
                PtX(2) = Ax(0) - W1 : PtY(2) = Ay(0) + KS + Ha
                PtX(3) = Ax(23) : PtY(3) = Ay(23)
                PtX(4) = Ax(23) : PtY(4) = Ay(23)
            Case 1
                PtX(1) = PtX(0) : PtY(1) = PtY(0) + KS
                PtX(2) = Ax(9) + W1 : PtY(2) = Ay(9) + KS + Ha
                PtX(3) = Ax(10) : PtY(3) = Ay(10)
                PtX(4) = Ax(10) : PtY(4) = Ay(10)
        End Select
        LineGO1(PtX, PtY, 0, 4, 0)
    End Sub
    ''' <summary>
    ''' Draws one side panel from the front panel's top corner out and down to Ax(11) or Ax(22),
    ''' with both outer corners rounded. Each rounded corner is a sub-path whose curve segment uses
    ''' the sharp corner (W4, H4) or (W5, H5) only as a control point, between points KS = 0.2·SW
    ''' back along each edge.
    ''' </summary>
    Sub 左右片(ByVal X As Single, ByVal Y As Single, ByVal RL As Integer)
        Dim PtX(20), PtY(20) As Single
        Dim W3 As Double
        Dim W2 As Double
        Dim CW2, CHa, CH2, CHa1 As Single
        Dim KS As Single
        ' W2 and W3 here use R3, unlike the fields, so the outer edges slope further; the defaults
        ' put the outer bottom corner at Ax(11) + 9.53 ≈ 49.41.
        W2 = SW * Cos(R3)
        W3 = SD * Cos(R3)
        KS = SW * 0.2
        CW2 = Cos(R3) * KS
        CH2 = Sin(R3) * KS
        CHa1 = Cos(R3 + R1) * KS
        CHa = Sin(R3 + R1) * KS
        Dim W4, H4, W5, H5 As Single
        Select Case RL
            Case 0
                W4 = X - W2 : H4 = Y + Ha1
                W5 = Ax(22) - W3 : H5 = Ay(22) + Ha2
                PtX(0) = X : PtY(0) = Y
                PtX(1) = W4 + CW2 : PtY(1) = H4 - CH2
                PtX(2) = W4 - CHa : PtY(2) = H4 - CHa1
                PtX(3) = W5 + CHa : PtY(3) = H5 + CHa1
                PtX(4) = W5 + CW2 : PtY(4) = H5 - CH2
                PtX(5) = Ax(22) : PtY(5) = Ay(22)
            Case 1
                PtX(0) = X : PtY(0) = Y
                W4 = X + W2 : H4 = Y + Ha1
                W5 = Ax(11) + W3 : H5 = Ay(11) + Ha2
                PtX(1) = W4 - CW2 : PtY(1) = H4 - CH2
                PtX(2) = W4 + CHa : PtY(2) = H4 - CHa1
                PtX(3) = W5 - CHa : PtY(3) = H5 + CHa1
                PtX(4) = W5 - CW2 : PtY(4) = H5 - CH2
                PtX(5) = Ax(11) : PtY(5) = Ay(11)
        End Select
        LineGO1(PtX, PtY, 0, 1, 0)
        With crv.CreateSubPath(PtX(1), PtY(1))
            .AppendCurveSegment2(PtX(2), PtY(2), W4, H4, PtX(2), PtY(2))
        End With
        LineGO1(PtX, PtY, 2, 3, 0)
        With crv.CreateSubPath(PtX(3), PtY(3))
            .AppendCurveSegment2(PtX(4), PtY(4), W5, H5, PtX(4), PtY(4))
        End With
        LineGO1(PtX, PtY, 4, 5, 0)

    End Sub
    ''' <summary>
    ''' The bottom flap drops SD/2 at angle R2 from the side panel's lower corner and returns to the
    ''' front panel corner Ax(12) or Ax(21). With the defaults it is offset 0.77 across and 4.94
    ''' down.
    ''' </summary>
    Sub 下耳朵(ByVal X As Single, ByVal Y As Single, ByVal RL As Integer)
        Dim KS, H1 As Single
        Dim PtX(20), PtY(20) As Single

        KS = SD / 2
        H1 = Cos(R2) * KS
        Dim W1 As Single
        W1 = Sin(R2) * KS
        PtX(0) = X : PtY(0) = Y
        Select Case RL
            Case 0
                PtX(1) = PtX(0) : PtY(1) = PtY(0)
                PtX(2) = PtX(1) - W1 : PtY(2) = PtY(1) - H1
                PtX(3) = Ax(21) - W1 : PtY(3) = Ay(21) - H1
                PtX(4) = Ax(21) : PtY(4) = Ay(21)
                PtX(5) = PtX(4) : PtY(5) = PtY(4)
            Case 1
                PtX(1) = PtX(0) : PtY(1) = PtY(0)
                PtX(2) = PtX(1) + W1 : PtY(2) = PtY(1) - H1
                PtX(3) = Ax(12) + W1 : PtY(3) = Ay(12) - H1
                PtX(4) = Ax(12) : PtY(4) = Ay(12)
                PtX(5) = PtX(4) : PtY(5) = PtY(4)
        End Select
        LineGO1(PtX, PtY, 0, 5, 0)
    End Sub
    ''' <summary>
    ''' Builds a second curve of separate two-point segments along the folds between panels and
    ''' flaps, passing 1 to LineGO1 where the outline passes 0. It reuses crv and SX, so it must run
    ''' after the outline has been copied into its own named shape.
    ''' </summary>
    Sub K線()
        Dim PtX(30), PtY(30) As Single
        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(Ax(0), Ay(0), Ax(0), Ay(0))
        PtX(1) = Ax(0) : PtY(1) = Ay(0) : PtX(2) = Ax(9) : PtY(2) = Ay(9)
        LineGO1(PtX, PtY, 1, 2, 1)
        PtX(3) = Ax(1) : PtY(3) = Ay(1) : PtX(4) = Ax(8) : PtY(4) = Ay(8)
        LineGO1(PtX, PtY, 3, 4, 1)
        PtX(5) = Ax(9) : PtY(5) = Ay(9) : PtX(6) = Ax(10) : PtY(6) = Ay(10)
        LineGO1(PtX, PtY, 5, 6, 1)
        PtX(7) = Ax(0) : PtY(7) = Ay(0) : PtX(8) = Ax(23) : PtY(8) = Ay(23)
        LineGO1(PtX, PtY, 7, 8, 1)
        PtX(9) = Ax(9) : PtY(9) = Ay(9) : PtX(10) = Ax(12) : PtY(10) = Ay(12)
        LineGO1(PtX, PtY, 9, 10, 1)
        PtX(11) = Ax(0) : PtY(11) = Ay(0) : PtX(12) = Ax(21) : PtY(12) = Ay(21)
        LineGO1(PtX, PtY, 11, 12, 1)
        PtX(13) = Ax(12) : PtY(13) = Ay(12) : PtX(14) = Ax(21) : PtY(14) = Ay(21)
        LineGO1(PtX, PtY, 13, 14, 1)
        PtX(15) = Ax(11) : PtY(15) = Ay(11) : PtX(16) = Ax(12) : PtY(16) = Ay(12)
        LineGO1(PtX, PtY, 15, 16, 1)
        PtX(17) = Ax(21) : PtY(17) = Ay(21) : PtX(18) = Ax(22) : PtY(18) = Ay(22)
        LineGO1(PtX, PtY, 17, 18, 1)
        PtX(19) = Ax(13) : PtY(19) = Ay(13) : PtX(20) = Ax(20) : PtY(20) = Ay(20)
        LineGO1(PtX, PtY, 19, 20, 1)
        PtX(21) = Ax(10) : PtY(21) = Ay(10) : PtX(22) = Ax(11) : PtY(22) = Ay(11)
        LineGO1(PtX, PtY, 21, 22, 1)
        PtX(23) = Ax(23) : PtY(23) = Ay(23) : PtX(24) = Ax(22) : PtY(24) = Ay(22)
        LineGO1(PtX, PtY, 23, 24, 1)
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_Boxk_Line"
        SX.Selected = True
        Call SetOutLineColor(1, SX)
    End Sub

    Sub 拼版()
        Dim TW_X, TIN_Y As Single
        Try
            Dim Beside, Below As Integer
            TW_X = 0 : TIN_Y = 0
            ' Beside walks the columns and Below the rows; the first box stays where 錐形盒繪製 left
            ' it, and every other box is a copy of it.
            For Beside = 1 To Model_W
                If Beside = 1 And Below = 1 Then
                    TW_X = 0 '拼版第一個單元的位置
                Else
                    If Beside = 1 Then
                        TW_X = 0 '拼版第X模組X單元的位置
                    Else
                        ' The column step is SingModel_Wd − W3A/2 + 3·Gap_W, which is 44.05 cm
                        ' plus gaps by default and matches the overlap Wid_Size allows.
                        TW_X = TW_X + (SingModel_Wd - W3A / 2 + Gap_W * 2) + Gap_W '--拼版點

                    End If
                End If

                TIN_Y = 0  '寬數量為1時處理兒直式
                If Beside Mod 2 = 0 Then '計算奇數偶數
                Else
                End If

                For Below = 1 To Model_H
                    If Below = 1 Then
                        '這是縱橫組合多模組或直橫組合多模組用的
                        If Beside > 1 Then
                            ' Copies are renamed so the original remains the only shape named
                            ' Dstr_BoxGroup. Since every copy starts from the original, TW_X and
                            ' TIN_Y act as offsets from the first box.
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate()
                            S1.Name = "Dstr_BoxGroup" & Beside
                            ' Columns alternate, each even one turned 180° so it nests at the
                            ' step Wid_Size counts; later rows alternate the same way, each even
                            ' row starting turned.
                            If Beside Mod 2 = 1 Then
                            Else '偶數
                                S1.Rotate(180.0)
                            End If
                            S1.Move(TW_X, TIN_Y)
                        End If
                    Else
                        ' Rows step a whole model height plus Gap_H, as Heig_size and 拼版轉向
                        ' count; with the defaults 58.5 + Gap_H cm.
                        TIN_Y = TIN_Y + singModel_Hd + Gap_H
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate()
                        S1.Name = "Dstr_BoxGroup" & Beside
                        If (Below + Beside) Mod 2 = 0 Then
                        Else '奇數
                            S1.Rotate(180.0)
                        End If
                        S1.Move(TW_X, TIN_Y)
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Sub 拼版轉向()
        Dim TW_X, TIN_Y As Single '--拼版位置
        Dim Below, Beside As Integer
        TW_X = 0
        TIN_Y = 0
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        ' The original is turned −90° before any copy is made, so all copies inherit the turn. It
        ' is then shifted by half the difference of model height and width, (58.5 − 48.82)/2 ≈
        ' 4.84 cm each way with the defaults.
        S1.Rotate(-90.0)
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        For Below = 1 To Model_H '直向共幾個
            If Below = 1 Then
                TIN_Y = 0 '第一單元的縱向
            Else
                TIN_Y = TIN_Y + singModel_Hd + Gap_H
            End If

            If Below = 1 Then TW_X = 0 '縱長==１作橫向X的起始點
            TW_X = 0 '先將橫向歸零
            For Beside = 1 To Model_W '橫向共幾個
                If Below = 1 Then

                    If Beside <> 1 Then '這是縱橫組合多模組或直橫組合多模組用的
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate()
                        S1.Name = "Dstr_BoxGroup" & Below
                        TW_X = TW_X + SingModel_Wd + Gap_W
                        ' The arguments are swapped relative to 拼版: rows advance in x by
                        ' singModel_Hd + Gap_H and columns in y by SingModel_Wd + Gap_W, matching
                        ' the swapped sheet sizes in 計算A.
                        S1.Move(TIN_Y, TW_X)
                    End If
                Else
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate()
                    S1.Name = "Dstr_BoxGroup" & Below
                    ' From the second row on, even rows are turned 180°, while the first row keeps
                    ' the original's orientation.
                    If Below Mod 2 = 0 Then  '偶數
                        S1.Rotate(180.0)
                    End If
                    If Beside > 1 Then
                        TW_X = TW_X + SingModel_Wd + Gap_W
                    End If
                    S1.Move(TIN_Y, TW_X)
                End If

            Next
        Next
    End Sub
End Class
