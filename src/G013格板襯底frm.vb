''' <summary>
''' Plans and draws a flat outline piece on a printing sheet. Sizes typed in millimetres are turned
''' into centimetres, a grid of copies is fitted onto a sheet, and the result is drawn in CorelDRAW.
''' 分析 tries every grid from 1 x 1 to 15 x 15 through 計算A, keeps those whose sheet fits the press
''' limits, prices each one and shows the cheapest. Candidates are stored in 1-based arrays that
''' ListBox1 positions map onto. 開始繪製 re-runs 計算 from the chosen grid labels, because 計算A leaves the
''' shared size fields holding the last trial; it then draws the piece with 格板襯底 and tiles it with
''' 拼版 or, for a sheet turned sideways, 拼版轉向. InitFlage keeps the many change handlers from running
''' the analysis before loading ends.
''' </summary>
Public Class G013格板襯底frm

    ''' <summary>
    ''' Late-bound; holds the layer that 開始繪製 creates on page 1 of the new document.
    ''' </summary>
    Dim lr1
    Dim X As Single  '初始X
    Dim Y As Single  '初始Y
    ''' <summary>
    ''' End points of the inner lines, copied in pairs from the outline points; indices 1 to 20 are
    ''' used.
    ''' </summary>
    Dim BX(20) As Single
    Dim BY(20) As Single
    ''' <summary>
    ''' Outline points of one piece in centimetres; 格板襯底 fills indices 1 to 29.
    ''' </summary>
    Dim Ax(30) As Single
    Dim Ay(30) As Single
    Dim A As Single     '長度
    Dim B As Single     '寬
    Dim SH As Single    '高度大
    Dim sh1 As Single   '高度小
    Dim C As Single     '寬度
    Dim SL As Single    '深度
    Dim SL1 As Single    '深度
    Dim B_Size As Single
    Dim Sw As Single    '寬度1 M_寬度大小
    Dim Wid_size As Single
    Dim Heig_size As Single
    ''' <summary>
    ''' Offsets subtracted from the start point of the outline; see 格板襯底 for the resulting position.
    ''' </summary>
    Dim Movey As Single
    Dim Movex As Single
    Dim TonMoveSize As Single

    Dim Gap_W As Single
    Dim Gap_H As Single
    Dim AppraiseNumber As Long

    ''' <summary>
    ''' False while the form loads, so change events raised then do not run 計算, 計算A or 分析.
    ''' </summary>
    Dim InitFlage As Boolean

    ''' <summary>
    ''' True when the grid is taller than wide; the sheet sides are then swapped and 開始繪製 tiles with
    ''' 拼版轉向.
    ''' </summary>
    Dim TurnTo_Flage As Boolean
    Dim SingModel_Wd As Single  '單一模寬度
    Dim singModel_Hd As Single  '單一模高度

    Dim UseCommon_distance As Single

    Dim Paper_Gap As Single
    Dim Grip_Size As Single
    ''' <summary>
    ''' Grid chosen for drawing, read from the labels by 計算. 計算A's parameters have the same names
    ''' and hide these fields, so trials leave them unchanged.
    ''' </summary>
    Dim Model_W As Integer
    Dim Model_H As Integer
    Dim TomSize As Single

    ''' <summary>
    ''' Piece count returned by the latest 計算A trial; 0 when that trial failed a check.
    ''' </summary>
    Dim modl As Integer
    ''' <summary>
    ''' Candidate tables filled by 分析 from index 1 in list order, so ListBox1 item i matches index i
    ''' + 1. The 225 trials fit within the 230 bound, and 分析 never writes index 0.
    ''' </summary>
    Dim ModpW(230) As Single    '記錄實際印刷寬度 
    Dim ModpH(230) As Single    '記錄實際印刷高度 
    Dim Modw(230) As Integer
    Dim ModH(230) As Integer
    ''' <summary>
    ''' Piece count of the cheapest candidate found so far.
    ''' </summary>
    Dim Totalmod As Integer = 0
    Dim TotalAre As Double = 0
    ''' <summary>
    ''' Filled by 計算A through ByRef: the sheet count split into 500s and the remainder.
    ''' </summary>
    Dim Lin1 As Single
    Dim Paper1 As Single
    ''' <summary>
    ''' Per-candidate copies of Lin1 and Paper1, at the same index as ModpW.
    ''' </summary>
    Dim Lin2(230) As Single
    Dim Paper2(230) As Single


    Private Sub 格板襯底frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.印工TableAdapter.Fill(Me.DrawMakerDataSet.印工)

        ' Both tables are filled while the flag is False; the flag is then set and a single
        ' analysis is run.
        InitFlage = False

        ' Restores the paper unit that FormClosing saved.
        Me.comPaperUnit.Text = My.Settings.UnitSet

        Me.印刷機TableAdapter.Fill(Me.DrawMakerDataSet.印刷機)


        TitlePictureBox.Image = A000_IconMain.TitlePicture.Image

        InitFlage = True
        Call 分析()


    End Sub

    Private Sub 格板襯底frm_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Saves the unit for the next load, then brings back the main window.
        My.Settings.UnitSet = Me.comPaperUnit.Text

        A000_IconMain.Show()

    End Sub

    Private Sub 格板襯底frm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Steps through the tabs, re-running 分析 at each step so the chosen grid is current; on the
        ' last tab it draws instead.
        Select Case TabControl1.SelectedIndex
            Case 0
                TabControl1.SelectedIndex = 1
                Button1.Text = My.Resources.下一步
                Call 分析()

            Case 1
                TabControl1.SelectedIndex = 2
                Button1.Text = My.Resources.繪製稿件
                分析()

            Case 2
                開始繪製()

        End Select
    End Sub

    ''' <summary>
    ''' Draws the chosen layout. 計算 rebuilds all sizes from the grid labels, a centimetre document
    ''' is sized to the full sheet, and the piece is drawn, grouped and tiled. Any exception ends
    ''' the run and is shown in a message box.
    ''' </summary>
    Public Sub 開始繪製()

        Try


            Dim doc

            ' Stops when OpenCorelDraw returns False.
            If OpenCorelDraw() = False Then Exit Sub

            Me.WindowState = FormWindowState.Minimized

            ' Must come before the page is sized: after 分析, the shared fields hold the 15 x 15
            ' trial rather than the chosen grid.
            Call 計算()

            Draw.Unit = cdrCentimeter
            doc = Draw.CreateDocument
            doc.Unit = cdrCentimeter
            ' The page is the whole sheet with gaps, margins and grip added, already swapped so
            ' that width is the larger side.
            doc.MasterPage.SetSize(Wid_size, Heig_size)

            ' The tiling methods look shapes up by this layer name. The caption below multiplies
            ' the cm values by 10 to show millimetres.
            lr1 = doc.Pages(1).CreateLayer(My.Resources.尺寸台紙)

            寫說明文字(0.3, -1, (SL * 10) & " X " & Sw * 10 & " X " & SH * 10 & "mm  紙大: " _
                   & Val(Me.LabPaperWd.Text) & " X " & Val(Me.LabPaperHd.Text) & Me.comPaperUnit.Text)

            ' Creates the group named Dstr_BoxGroup that both tiling methods copy.
            Call 格板襯底()

            If TurnTo_Flage = True Then
                Call 拼版轉向()
            Else
                Call 拼版()
            End If
            全螢幕預覽()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the form into the shared size fields and works out the sheet for the grid Model_W x
    ''' Model_H. Example: height 50 and 30, width 100 and 80, depth 60 and 40 give SH 5, sh1 3, A 2,
    ''' B 1, Sw 10, SL 6, SL1 4 and B_Size 2, so a piece is 10 + (5+1+3)*2 = 28 wide and 4+2+2+5+3 =
    ''' 16 high.
    ''' </summary>
    Sub 計算()

        If InitFlage = False Then Exit Sub


        SH = Val(txt_SizeHieght.Text) / 10  '一樣的
        sh1 = Val(Me.TextBoxSR.Text) / 10  '比較小
        ' Each check needs the outer size at least 1 cm (10 mm) larger than the inner one. A
        ' failing check shows a message and leaves before any field below is set, so those fields
        ' keep their earlier values.
        If SH - sh1 < 1 Then MsgBox(My.Resources.裡面的高度) : Exit Sub  '裡面的長度一樣  

        SL1 = Val(Me.TextBoxSL.Text) / 10  '較小面的寬度
        SL = Val(Me.txt_SizeDep.Text) / 10  '最大的面寬度
        If SL - SL1 < 1 Then MsgBox(My.Resources.裡面的深度) : Exit Sub '較小面的寬度 可以支撐最大面的寬度 所以不能相等 

        If (Val(txt_SizeRL.Text) - Val(TextBoxSW.Text)) / 10 < 1 Then MsgBox(My.Resources.裡面的寬度) : Exit Sub

        Sw = Val(Me.txt_SizeRL.Text) / 10  '最大外面的 整體 寬度

        ' A is SH minus sh1, so C below comes out equal to sh1.
        A = (Val(txt_SizeHieght.Text) - Val(TextBoxSR.Text)) / 10 '咬出來上面那段
        B = ((Val(txt_SizeRL.Text) - Val(TextBoxSW.Text)) / 2) / 10 '咬出來左右二邊那段
        C = Val(txt_SizeHieght.Text) / 10 - A  '咬出來轉角那段 含B
        X = 0 '一開始底下要留多少空白寬度
        Y = 0   '一開始左面要留多少空白寬度
        B_Size = (Val(txt_SizeDep.Text) - Val(TextBoxSL.Text)) / 10


        Model_H = Val(Me.labModel_H.Text) '記錄模數排列大小
        Model_W = Val(Me.labModel_W.Text) '記錄模數排列大小

        Paper_Gap = Val(Me.txtPaper_Gap.Text) / 10  '記錄兩邊留空間大小

        Select Case Me.labPrintUnit.Text
            Case My.Resources.公分
                ' The grip is typed in the press unit, not in millimetres: centimetres are used as
                ' they are, and inch or 寸 values are converted.
                Grip_Size = Val(Me.txtGrip_Size.Text)   '印刷機咬口大小
            Case My.Resources.吋
                Grip_Size = 英吋轉公分(Val(Me.txtGrip_Size.Text), 3) '印刷機咬口大小   吋
            Case My.Resources.寸
                Grip_Size = 台寸轉公分(Val(Me.txtGrip_Size.Text), 3)  '印刷機咬口大小   寸
        End Select
        Gap_W = Val(Me.txtGap_W.Text) / 10
        Gap_H = Val(Me.txtGap_H.Text) / 10
        AppraiseNumber = Val(Me.txtAppraiseNumber.Text)


        SingModel_Wd = Sw + ((SH) + B + sh1) * 2 '單一模寬度
        singModel_Hd = SL1 + A + B_Size + SH + sh1   ' 單一模高度

        UseCommon_distance = 0  '用共用的線段距離


        ' Gaps appear only between pieces, n - 1 times. With 2 x 3 pieces of 28 by 16 and gaps of
        ' 0.2 the width is 28*2 + 0.2 = 56.2 and the height is 16*3 + 0.4 = 48.4.
        Wid_size = SingModel_Wd * Model_W + (Gap_W * (Model_W - 1))   '紙板寬
        Heig_size = singModel_Hd * Model_H + (Gap_H * (Model_H - 1)) - (UseCommon_distance * (Model_H - 1))   '紙板長

        ' Keeps the sheet width as the larger side; after a swap the pieces must be turned by
        ' 拼版轉向.
        If Heig_size > Wid_size Then
            Dim tmp As Single
            tmp = Heig_size
            Heig_size = Wid_size
            Wid_size = tmp
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If


        ' 格板襯底 subtracts these offsets, which puts the first outline point at y = Paper_Gap.
        Movex = -Paper_Gap '繪圖起始的X 座標
        Movey = A - Paper_Gap

        ' The margin is added on both sides of the width but only once to the height, which gets
        ' the grip as well. Continuing the example with margin 0.5 and grip 1 gives 57.2 by 49.9,
        ' or 49.4 when ChkTonToGrp is ticked.
        Wid_size = Wid_size + Paper_Gap * 2
        Heig_size = Heig_size + Paper_Gap
        Heig_size = Heig_size + Grip_Size

        If ChkTonToGrp.Checked = True Then
            Heig_size = Heig_size - 0.5
        End If

    End Sub

    ''' <summary>
    ''' Trial form of 計算 for one grid, with the grid passed in as parameters. It returns the sheet
    ''' size in the press unit through pmw and pmh, the order's sheet count through LIN1 and PAPER1,
    ''' and the piece count as its result. When a check fails it returns 0 and leaves the ByRef
    ''' outputs as they were. Like 計算, it overwrites the shared size fields.
    ''' </summary>
    Function 計算A(ByVal Model_W As Single, ByVal Model_H As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single) As Integer
        If InitFlage = False Then Exit Function

        SH = Val(txt_SizeHieght.Text) / 10  '一樣的
        sh1 = Val(Me.TextBoxSR.Text) / 10  '比較小
        ' 分析 tries all 225 layouts with the same sizes, so each warning shows only on the first, 1 x 1.
        If SH - sh1 < 1 Then If Model_W * Model_H = 1 Then MsgBox(My.Resources.裡面的高度) : Exit Function Else Exit Function  '裡面的長度一樣  

        SL1 = Val(Me.TextBoxSL.Text) / 10  '較小面的寬度
        SL = Val(Me.txt_SizeDep.Text) / 10  '最大的面寬度
        If SL - SL1 < 1 Then If Model_W * Model_H = 1 Then MsgBox(My.Resources.裡面的深度) : Exit Function Else Exit Function '較小面的寬度 可以支撐最大面的寬度 所以不能相等 

        If (Val(txt_SizeRL.Text) - Val(TextBoxSW.Text)) / 10 < 1 Then If Model_W * Model_H = 1 Then MsgBox(My.Resources.裡面的寬度) : Exit Function Else Exit Function

        Sw = Val(Me.txt_SizeRL.Text) / 10  '最大外面的 整體 寬度

        A = (Val(txt_SizeHieght.Text) - Val(TextBoxSR.Text)) / 10 '咬出來上面那段
        B = ((Val(txt_SizeRL.Text) - Val(TextBoxSW.Text)) / 2) / 10 '咬出來左右二邊那段
        C = Val(txt_SizeHieght.Text) / 10 - A  '咬出來轉角那段 含B
        X = 0 '一開始底下要留多少空白寬度
        Y = 0   '一開始左面要留多少空白寬度
        B_Size = (Val(txt_SizeDep.Text) - Val(TextBoxSL.Text)) / 10

        Paper_Gap = Val(Me.txtPaper_Gap.Text) / 10  '記錄兩邊留空間大小

        Select Case Me.labPrintUnit.Text
            Case My.Resources.公分
                Grip_Size = Val(Me.txtGrip_Size.Text)   '印刷機咬口大小
            Case My.Resources.吋
                Grip_Size = 英吋轉公分(Val(Me.txtGrip_Size.Text), 3) '印刷機咬口大小   吋
            Case My.Resources.寸
                Grip_Size = 台寸轉公分(Val(Me.txtGrip_Size.Text), 3)  '印刷機咬口大小   寸
        End Select
        Gap_W = Val(Me.txtGap_W.Text) / 10
        Gap_H = Val(Me.txtGap_H.Text) / 10
        AppraiseNumber = Val(Me.txtAppraiseNumber.Text)


        SingModel_Wd = Sw + ((SH) + B + sh1) * 2 '單一模寬度
        singModel_Hd = SL1 + A + B_Size + SH + sh1   ' 單一模高度

        UseCommon_distance = 0  '用共用的線段距離


        Wid_size = SingModel_Wd * Model_W + (Gap_W * (Model_W - 1))   '紙板寬
        Heig_size = singModel_Hd * Model_H + (Gap_H * (Model_H - 1)) - (UseCommon_distance * (Model_H - 1))   '紙板長

        If Heig_size > Wid_size Then
            Dim tmp As Single
            tmp = Heig_size
            Heig_size = Wid_size
            Wid_size = tmp
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If


        Movex = -Paper_Gap '繪圖起始的X 座標
        Movey = A - Paper_Gap

        Wid_size = Wid_size + Paper_Gap * 2
        Heig_size = Heig_size + Paper_Gap
        Heig_size = Heig_size + Grip_Size

        If ChkTonToGrp.Checked = True Then
            Heig_size = Heig_size - 0.5
        End If

        ' Converted to the press unit so that 分析 can compare it with press limits typed in that
        ' unit; any unit other than 公分 or 吋 is treated as 寸.
        pmw = Wid_size
        pmh = Heig_size

        Select Case Me.labPrintUnit.Text
            Case My.Resources.公分
                pmw = Wid_size
                pmh = Heig_size
            Case My.Resources.吋
                pmw = 公分轉英吋(Wid_size, 3)
                pmh = 公分轉英吋(Heig_size, 3)
            Case My.Resources.寸
                pmw = 公分轉台寸(Wid_size, 3)
                pmh = 公分轉台寸(Heig_size, 3)
            Case Else
                pmw = 公分轉台寸(Wid_size, 3)
                pmh = 公分轉台寸(Heig_size, 3)
        End Select


        ' Sheets needed, rounded up to whole sheets. For example, 1000 pieces on 3 x 1 gives
        ' 333.33, then 334.
        Dim 張數 As Double = AppraiseNumber / (Model_W * Model_H)

        If 張數 <> Int(張數) Then
            張數 = Int(張數) + 1
        End If

        ' Splits the sheets into 500s and a remainder through the labels: 1234 sheets gives 234 in
        ' labPaper and (1234 - 234) / 500 = 2 in labLin. LIN1 and PAPER1 are then read back from
        ' those labels.
        labPaper.Text = Int(張數 Mod 500)
        If 張數 >= 500 Then
            labLin.Text = (張數 - Val(labPaper.Text)) / 500
        Else
            labLin.Text = 0
        End If

        LIN1 = Val(Me.labLin.Text)
        PAPER1 = Val(Me.labPaper.Text)

        計算A = Model_W * Model_H

    End Function

    ''' <summary>
    ''' Draws one piece on the active layer as two shapes, the closed outline and the inner lines,
    ''' and groups them as Dstr_BoxGroup. Each point is stepped from the one before by the sizes set
    ''' in 計算.
    ''' </summary>
    Sub 格板襯底()
        ' Point 1 lies at x = Paper_Gap + SH + sh1 + B and y = Paper_Gap. With margin 0.5 and the
        ' example sizes it is (9.5, 0.5), and the outline spans x 0.5 to 28.5 and y 0.5 to 16.5,
        ' which is the 28 by 16 piece.
        Ax(1) = X - Movex + SH + sh1 + B  '底部
        Ay(1) = Y - Movey + A  '左面


        Ax(2) = Ax(1)    '上寬度
        Ay(2) = Ay(1) + A  '寬度大面

        Ax(3) = Ax(2) + B   '寬度大面
        Ay(3) = Ay(2)    '寬度大面

        Ax(4) = Ax(3) - C  '寬度大面
        Ay(4) = Ay(3)    '寬度大面

        Ax(5) = Ax(4) - A  '寬度大面
        Ay(5) = Ay(4)    '寬度大面

        Ax(6) = Ax(5) - (SH)  '寬度大面
        Ay(6) = Ay(5)    '寬度大面

        Ax(7) = Ax(6)
        Ay(7) = Ay(6) + SL1 '小面深度

        Ax(8) = Ax(7) + SH
        Ay(8) = Ay(7) '小面深度

        Ax(9) = Ax(8) + A '小面深度
        Ay(9) = Ay(8)


        Ax(10) = Ax(9) + C '小面深度
        Ay(10) = Ay(9)

        Ax(11) = Ax(10) - B '小面深度
        Ay(11) = Ay(10)

        Ax(12) = Ax(11)
        Ay(12) = Ay(11) + sh1  '小面高度

        Ax(13) = Ax(12)
        Ay(13) = Ay(12) + B_Size '小深度

        Ax(14) = Ax(13)
        Ay(14) = Ay(13) + ((SH)) '小面左高度

        Ax(15) = Ax(14) + Sw '小面寬度
        Ay(15) = Ay(14)

        Ax(16) = Ax(15)
        Ay(16) = Ay(15) - ((SH)) '小面左高度

        Ax(17) = Ax(16)
        Ay(17) = Ay(16) - B_Size '小面寬度

        Ax(18) = Ax(17)
        Ay(18) = Ay(17) - sh1 '小轉角2

        Ax(19) = Ax(18) - B '小轉角3
        Ay(19) = Ay(18) '小轉角3

        Ax(20) = Ax(19) + sh1
        Ay(20) = Ay(19) '小轉角3

        Ax(21) = Ax(20) + A '小面寬度
        Ay(21) = Ay(20)

        Ax(22) = Ax(21) + (SH) '小面寬度
        Ay(22) = Ay(21)

        Ax(23) = Ax(22)
        Ay(23) = Ay(22) - SL1 '小面寬度

        Ax(24) = Ax(23) - (SH) '小面寬度
        Ay(24) = Ay(23)

        Ax(25) = Ax(24) - A '小面寬度
        Ay(25) = Ay(24)

        Ax(26) = Ax(25) - sh1 '小面寬度
        Ay(26) = Ay(25)

        Ax(27) = Ax(26) + B '小寬度
        Ay(27) = Ay(26)

        Ax(28) = Ax(27)
        Ay(28) = Ay(27) - A '小寬度


        ' Point 29 repeats point 1, so the outline is closed.
        Ax(29) = Ax(1)
        Ay(29) = Ay(1)


        ' A zero-length segment at point 1 creates the shape; after LineGO1 runs over points 1 to
        ' 29, CopyAssign overwrites that shape's curve with crv.
        crv = Draw.ActiveDocument.CreateCurve()
        With Draw.ActiveLayer
            sX = .CreateLineSegment(Ax(1), Ay(1), Ax(1), Ay(1))
        End With
        Call LineGO1(Ax, Ay, 1, 29, 0)
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        sX.Selected = True
        ' The outline gets colour index 0 and the inner lines get 1. The names set here are what
        ' the selection below looks up.
        SetOutLineColor(0, sX)
        sX.Name = "Dstr_BoxTM_Line"

        ' Inner lines join pairs of outline points two at a time: 8–5, 9–4, 10–3, 19–26, 20–25,
        ' 21–24, 3–26, 10–19, 12–17 and 13–16.
        BX(1) = Ax(8)   '紙板左面
        BY(1) = Ay(8)   '紙板左面

        BX(2) = Ax(5)   '紙板左面
        BY(2) = Ay(5)   '紙板左面

        BX(3) = Ax(9)   '紙板左面
        BY(3) = Ay(9)   '紙板左面

        BX(4) = Ax(4)   '紙板左面
        BY(4) = Ay(4)   '紙板左面

        crv = Draw.ActiveDocument.CreateCurve()
        With Draw.ActiveLayer
            sX = .CreateLineSegment(BX(1), BY(1), BX(1), BY(1))
        End With

        Call LineGO1(BX, BY, 1, 2, 1)
        Call LineGO1(BX, BY, 3, 4, 1)

        BX(5) = Ax(10)   '紙板左面
        BY(5) = Ay(10)   '紙板左面

        BX(6) = Ax(3)   '紙板左面
        BY(6) = Ay(3)   '紙板左面

        BX(7) = Ax(19)   '紙板左面
        BY(7) = Ay(19)   '紙板左面

        BX(8) = Ax(26)   '紙板左面
        BY(8) = Ay(26)   '紙板左面

        Call LineGO1(BX, BY, 5, 6, 1)
        Call LineGO1(BX, BY, 7, 8, 1)

        BX(9) = Ax(20)   '紙板左面
        BY(9) = Ay(20)   '紙板左面

        BX(10) = Ax(25)   '紙板左面
        BY(10) = Ay(25)   '紙板左面

        BX(11) = Ax(21)   '紙板左面
        BY(11) = Ay(21)   '紙板左面

        BX(12) = Ax(24)   '紙板左面
        BY(12) = Ay(24)   '紙板左面

        Call LineGO1(BX, BY, 9, 10, 1)
        Call LineGO1(BX, BY, 11, 12, 1)

        BX(13) = Ax(3)   '紙板左面
        BY(13) = Ay(3)   '紙板左面

        BX(14) = Ax(26)   '紙板左面
        BY(14) = Ay(26)   '紙板左面

        BX(15) = Ax(10)   '紙板左面
        BY(15) = Ay(10)   '紙板左面

        BX(16) = Ax(19)   '紙板左面
        BY(16) = Ay(19)   '紙板左面

        Call LineGO1(BX, BY, 13, 14, 1)
        Call LineGO1(BX, BY, 15, 16, 1)

        BX(17) = Ax(12)   '紙板左面
        BY(17) = Ay(12)   '紙板左面

        BX(18) = Ax(17)   '紙板左面
        BY(18) = Ay(17)   '紙板左面

        BX(19) = Ax(13)   '紙板左面
        BY(19) = Ay(13)   '紙板左面

        BX(20) = Ax(16)   '紙板左面
        BY(20) = Ay(16)   '紙板左面

        Call LineGO1(BX, BY, 17, 18, 1)
        Call LineGO1(BX, BY, 19, 20, 1)

        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        sX.Selected = True
        SetOutLineColor(1, sX)
        sX.Name = "Dstr_Boxk_Line"

        ' Both shapes are found by name on the 尺寸台紙 layer and grouped; the tiling methods find the
        ' piece by the group name.
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))

        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"

    End Sub

    ''' <summary>
    ''' Tiles the grid without turning it. The group from 格板襯底 stays as the first piece, and every
    ''' other piece is a duplicate of it moved Dm across and Dn up. Each copy starts from the
    ''' original, so Dm and Dn are totals, not steps: with pieces 28 by 16 and gaps of 0.2, row 2
    ''' goes to x 0, 28.2 and 56.4 at y 16.2.
    ''' </summary>
    Sub 拼版()
        Dim io As Integer
        Dim Dm As Single = 0   ' 左移動
        Dim Dn As Single = 0  '向上移動

        For Model_Height As Integer = 1 To Model_H
            If io = 1 And Model_Height = 1 Then
                Dm = 0
            ElseIf Model_Height = 1 Then
                Dm = 0
            Else
                ' Each later row moves up one piece height plus the gap and restarts at Dm = 0.
                Dn = Dn + singModel_Hd + Gap_H - UseCommon_distance
                Dm = 0
            End If


            For Model_Width As Integer = 1 To Model_W
                ' In row 1, column 1 is the original group itself, so copying starts at column 2;
                ' later rows copy every column.
                If Model_Height = 1 Then
                    If Model_Width > 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & Model_Width

                        Dm = Dm + SingModel_Wd + Gap_W
                        S1.Move(Dm, Dn)

                    End If

                Else

                    If Model_Width > 1 Then
                        Dm = Dm + SingModel_Wd + Gap_W
                    End If

                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & Model_Width
                    If Model_Height Mod 2 = 0 Then
                    End If

                    S1.Move(Dm, Dn)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Tiles a grid whose sheet was swapped. The original group is turned -90 degrees and shifted
    ''' by half the difference of the piece sizes on each axis, (16 - 28) / 2 = -6 across and +6 up
    ''' in the example. Rows then step along x by PA1 and columns along y by Pa2, the reverse of 拼版.
    ''' </summary>
    Sub 拼版轉向()
        Dim PA1 As Single = 0  '向上移動
        Dim Pa2 As Single = 0  '向上移動

        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        S1.Rotate(-90.0)

        S1.Move((singModel_Hd - SingModel_Wd) / 2, -((singModel_Hd - SingModel_Wd) / 2))

        For Model_Height As Integer = 1 To Model_H
            If Model_Height = 1 Then
                PA1 = 0
            Else
                PA1 = PA1 + singModel_Hd + Gap_H - UseCommon_distance
            End If

            ' Pa2 is zero at the start of every row, so column offsets count from the original.
            If Model_Height Mod 2 = 0 Then
                Pa2 = 0
            Else
                Pa2 = 0
            End If

            For Model_Width As Integer = 1 To Model_W
                If Model_Height = 1 Then
                    If Model_Width <> 1 Then

                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & Model_Height


                        If Model_Height Mod 2 = 0 Then

                            S1.Rotate(180)

                            Pa2 = Pa2 + singModel_Hd + Gap_W - UseCommon_distance
                        Else


                            If Model_Width Mod 2 = 0 Then
                                Pa2 = Pa2 + SingModel_Wd + Gap_W
                            Else
                                Pa2 = Pa2 + SingModel_Wd + Gap_W
                            End If

                        End If

                        S1.Move(PA1, Pa2)
                    End If
                Else

                    ' In later rows every column is a copy, and even rows are turned a further 180
                    ' degrees.
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & Model_Height
                    If Model_Height Mod 2 = 0 Then
                        S1.Rotate(180.0)
                    Else

                    End If

                    If Model_Width > 1 Then
                        Pa2 = Pa2 + SingModel_Wd + Gap_W
                    End If
                    S1.Move(PA1, Pa2)
                End If
            Next
        Next


    End Sub

    ''' <summary>
    ''' Finds the cheapest grid for the chosen press. Each 計算A trial whose sheet lies within the
    ''' press minimum and maximum is listed, stored at the next index from 1 and priced; the lowest
    ''' price wins, and a tie goes to the grid with fewer pieces. The winner's grid, sheet counts
    ''' and size go to the labels that 計算 and the drawing read.
    ''' </summary>
    Sub 分析()
        Dim ko As Boolean
        Dim 最低價 As Double
        Dim Maxw1 As Single   '印刷機最大寬
        Dim Maxh1 As Single    '印刷機最大長
        Dim Minw1 As Single   '印刷機最小寬
        Dim Minh1 As Single  '印刷機最小長
        Dim po As Integer

        Dim pW As Single
        Dim pH As Single
        Dim tmp As String
        Dim 選用 As Integer

        Dim a1 As Double
        Dim a2 As Double
        Dim a3 As Double

        Dim 價格 As Double

        If InitFlage = False Then Exit Sub
        ko = False
        最低價 = 0

        ' Press limits are in labPrintUnit, the same unit in which pW and pH come back.
        Maxw1 = Val(TexPrintMaxWd.Text)   '印刷機最大寬
        Maxh1 = Val(TexPrintMaxHd.Text)    '印刷機最大長
        Minw1 = Val(TexPrintMinWd.Text)   '印刷機最小寬
        Minh1 = Val(TexPrintMinHd.Text)  '印刷機最小長

        ListBox1.Items.Clear()
        po = 0
        modl = 0
        Totalmod = 0
        For w1 As Integer = 1 To 15
            For h1 As Integer = 1 To 15
                ' Each call also overwrites the shared size fields, so after the loop they hold
                ' the 15 x 15 trial.
                modl = Me.計算A(w1, h1, pW, pH, Me.Lin1, Me.Paper1)
                If pW <= Maxw1 And pH <= Maxh1 And pW >= Minw1 And pH >= Minh1 Then
                    po = po + 1
                    ko = True

                    tmp = pW & " X " & pH & Me.labPrintUnit.Text & " " & modl & " " & My.Resources.模

                    Me.ListBox1.Items.Add(tmp)
                    Me.ModpW(po) = pW
                    Me.ModpH(po) = pH
                    Modw(po) = w1
                    ModH(po) = h1
                    Lin2(po) = Me.Lin1
                    Paper2(po) = Me.Paper1

                    ' a3 first holds the total sheets rebuilt from the 500s split, then is reused
                    ' for a charge of 100 per piece; a 2 x 3 grid adds 600.
                    a3 = Me.Lin1 * 500 + Me.Paper1

                    a1 = 取得印工價格(a3)
                    a2 = 取得紙張費用(pW, pH, Me.labPrintUnit.Text, a3)
                    a3 = modl * 100

                    價格 = a1 + a2 + a3

                    Debug.Print(modl & " --" & 價格)

                    ' 最低價 = 0 marks that no candidate has been priced yet.
                    If 最低價 = 0 Then    '第一筆數
                        Totalmod = modl
                        Me.ListBox1.Text = tmp
                        最低價 = 價格
                        選用 = po
                    Else
                        ' On an equal price only a grid with fewer pieces replaces the current
                        ' pick.
                        If 價格 = 最低價 Then
                            If modl < Totalmod Then
                                Totalmod = modl
                                Me.ListBox1.Text = tmp
                                最低價 = 價格
                                選用 = po
                            End If
                        Else
                            If 價格 < 最低價 Then
                                Totalmod = modl
                                Me.ListBox1.Text = tmp
                                選用 = po
                                最低價 = 價格
                            End If
                        End If

                    End If

                End If
            Next
        Next

        ' 選用 stays 0 when nothing fits, so the index-0 zeros are shown.
        Me.labModel_W.Text = Modw(選用)
        Me.labModel_H.Text = ModH(選用)
        labLin.Text = Me.Lin2(選用)
        labPaper.Text = Me.Paper2(選用)

        ' Shows the winning sheet size in the paper unit chosen in comPaperUnit.
        mainModule.顯示紙張尺寸(labPrintUnit.Text, comPaperUnit.Text, ModpW(選用), ModpH(選用), LabPaperWd, LabPaperHd)

        Me.LabSuggestionMessage.Text = My.Resources.印刷紙大 & ": " & Me.ModpW(選用) & " X " & Me.ModpH(選用) & " " & Me.labPrintUnit.Text & My.Resources.模數 & ": " & (Me.Modw(選用) & " X " & ModH(選用) & " = " & Totalmod & " " & My.Resources.模)

        If ko = False Then
            Me.ListBox1.Items.Add(My.Resources.無符合印刷機可印尺寸)
            Me.ListBox1.Items.Add(My.Resources.確認印刷機尺寸)
        End If

    End Sub

    ''' <summary>
    ''' Labour price for a run of sheets. Runs under 1000 are charged as 1000, and the unit price
    ''' for that count comes from the 印工 table query; it is scaled per thousand and multiplied by 4.
    ''' Example: 1234 sheets at unit price p gives p * 1.234 * 4.
    ''' </summary>
    Function 取得印工價格(ByVal printNumber As Double) As Double
        If printNumber < 1000 Then printNumber = 1000
        Dim 單價 As Nullable(Of Decimal) = Me.印工TableAdapter.GetPrintNumberDoll(printNumber, printNumber)

        取得印工價格 = Val(單價.ToString) * (printNumber / 1000) * 4

    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        A000_IconMain.Show()
        Me.Close()
    End Sub

    Public Sub New()

        ' The culture is set before InitializeComponent so the form's localized resources load in
        ' that language; an empty LanguageID keeps the current culture.
        If LanguageID <> "" Then System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(LanguageID)
        ' 此為設計工具所需的呼叫。
        InitializeComponent()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_SizeRL.TextChanged

    End Sub

    ''' <summary>
    ''' Margin and gap changes alter every sheet size, so all grids are priced again.
    ''' </summary>
    Private Sub Gap_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGap_W.TextChanged, txtPaper_Gap.TextChanged
        Call Me.分析()
    End Sub

    Private Sub ChkTonToGrp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkTonToGrp.CheckedChanged
        Call Me.分析()
    End Sub


    ''' <summary>
    ''' Any size change makes every grid be priced again.
    ''' </summary>
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxSW.TextChanged, _
    txt_SizeHieght.TextChanged, txt_SizeDep.TextChanged, txt_SizeRL.TextChanged, TextBoxSR.TextChanged, _
    TextBoxSL.TextChanged
        Call Me.分析()
    End Sub

    Private Sub G013格板襯底frm_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

    End Sub

    ''' <summary>
    ''' Shows the selected candidate's sheet in the new paper unit; list item i is array index i +
    ''' 1, so with no selection index 0 is read.
    ''' </summary>
    Private Sub comPaperUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPaperUnit.Click
        顯示紙張尺寸(labPrintUnit.Text, comPaperUnit.Text, Me.ModpW(ListBox1.SelectedIndex + 1), Me.ModpH(ListBox1.SelectedIndex + 1), LabPaperWd, LabPaperHd)
    End Sub

    Private Sub comPaperUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comPaperUnit.SelectedIndexChanged
        顯示紙張尺寸(labPrintUnit.Text, comPaperUnit.Text, Me.ModpW(ListBox1.SelectedIndex + 1), Me.ModpH(ListBox1.SelectedIndex + 1), LabPaperWd, LabPaperHd)
    End Sub

    ''' <summary>
    ''' Copies the clicked candidate's grid and sheet counts into the labels that 計算 reads when
    ''' drawing.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click

        If InitFlage = False Then Exit Sub
        Me.labModel_W.Text = Modw(Me.ListBox1.SelectedIndex + 1)
        Me.labModel_H.Text = Me.ModH(Me.ListBox1.SelectedIndex + 1)
        顯示紙張尺寸(labPrintUnit.Text, comPaperUnit.Text, Me.ModpW(Me.ListBox1.SelectedIndex + 1), Me.ModpH(Me.ListBox1.SelectedIndex + 1), LabPaperWd, LabPaperHd)
        Me.labLin.Text = Me.Lin2(Me.ListBox1.SelectedIndex + 1)
        Me.labPaper.Text = Me.Paper2(Me.ListBox1.SelectedIndex + 1)
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
    End Sub

    Private Sub txtAppraiseNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAppraiseNumber.TextChanged
        Call Me.分析()
    End Sub

    ''' <summary>
    ''' A different press brings different limits, so the analysis is redone.
    ''' </summary>
    Private Sub combPrintName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combPrintName.Click
        Call Me.分析()
    End Sub

    Private Sub combPrintName_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combPrintName.LostFocus
        Call Me.分析()
    End Sub

    Private Sub combPrintName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combPrintName.SelectedIndexChanged
        Call Me.分析()
    End Sub

    Private Sub combPrintName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combPrintName.TextChanged
        Call Me.分析()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Call Me.分析()
    End Sub

    ''' <summary>
    ''' Keeps Button1's caption matched to the tab when a tab is picked directly.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Select Case TabControl1.SelectedIndex
            Case 0
                Button1.Text = My.Resources.下一步
            Case 1
                Button1.Text = My.Resources.下一步
            Case 2
                Button1.Text = My.Resources.繪製稿件
        End Select

    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub
End Class
