''' <summary>
''' Computes a flat folding-box blank from the length, depth and height typed in millimetres, draws
''' its cut and fold lines in the drawing application, and tiles copies across the sheet. 計算A turns
''' the form's inputs into centimetre values kept in class fields, and 開始繪製 calls it first because
''' every drawing routine reads those fields. 插底糊底盒1 and 插底糊底盒換邊 fill the Ax/Ay point tables and
''' each draws one die as a named group, with k線 or K線1 adding the fold lines. 拼模, or 拼模轉向 when 計算A
''' swapped width and height, then duplicates, rotates and moves those groups by name into rows and
''' columns. The second template is deleted afterwards.
''' </summary>
Public Class BA002_Frm_插底糊底盒
    Dim Startindex As Boolean
    ''' <summary>
    ''' Slots are fixed by meaning, not by order. In 插底糊底盒1, slot 1 is the top-left body corner and
    ''' slots 7, 13, 14 and 20 are panel boundaries on that top edge. Slots 2 and 4 lie above it on
    ''' the lid, and points with Ay lowered by SH lie on the body's lower edge.
    ''' </summary>
    Dim Ax(100) As Single '以 A1 為原點的相對座標 
    Dim Ay(100) As Single '以 A1 為原點的相對座標 
    ''' <summary>
    ''' k線 and K線1 fill these as endpoint pairs for fold lines (1–2, 7–8, 9–10 and so on), copied
    ''' from Ax/Ay on every draw.
    ''' </summary>
    Dim Cx(50) As Single '上蓋 勾 座標
    Dim Cy(50) As Single '上蓋 勾 座標
    Dim Yb As Single '折線內縮 (A_Size / 2)
    Dim Dx(50) As Single
    Dim Dy(50) As Single
    Dim Bx(50) As Single '第二點的卡榫座標
    Dim By(50) As Single
    ''' <summary>
    ''' Set in 計算A from the depth SL by 取得糊邊尺寸. It is the flap width past the last panel (Ax(21) =
    ''' Ax(20) + InsertSize) and the step from Ay(2) to Ay(4) above the lid. It is also part of
    ''' UseCommon_distance and of the single-die width.
    ''' </summary>
    Dim InsertSize As Single '插入量
    ''' <summary>
    ''' Sheet size in centimetres from 計算A. It includes Paper_Gap on both sides of the width, and
    ''' Paper_Gap plus Grip_Size on the height. The two are swapped when the height would be larger,
    ''' and 開始繪製 uses them as the page size.
    ''' </summary>
    Dim Wid_Size As Single '出紙寬度
    Dim Heig_Size As Single '出紙高度
    ''' <summary>
    ''' Set in 計算A as a ratio of SH, capped at SL / 2 − 0.2, and passed to BoxEarNew1/BoxEarNew2 for
    ''' both ears.
    ''' </summary>
    Dim EarSize As Single '耳翼 大小
    Dim Kline_X1 As Single '上蓋少一邊校正刀線
    Dim Kline_Y1 As Single '上蓋少一邊校正刀線
    Dim Kline_X2 As Single '上蓋少一邊校正刀線
    Dim Kline_Y2 As Single '上蓋少一邊校正刀線
    ''' <summary>
    ''' Holds the points each helper left in Kline_X/Kline_Y, copied straight after that call: slots
    ''' 1–4 lid, 5–8 tongue, 10–11 and 12–13 the two ears, 15–18 the glued bottom. k線 and K線1 draw
    ''' lines between these pairs.
    ''' </summary>
    Dim KLineX(30) As Single '卡榫
    Dim KLINEY(30) As Single '卡榫
    Dim TonWd As Single '舌片寬
    Dim TonHe As Single '舌片 Y 高
    ''' <summary>
    ''' Ax(1) is −MoveY and Ay(1) is MoveX, so MoveY acts as the horizontal shift of the die origin
    ''' and MoveX as the vertical one.
    ''' </summary>
    Dim MoveY As Single '第一模 要 X 軸線向下移幾 要移動的整體座標
    Dim MoveX As Single '第一模 要 Y 軸線向右移幾 要移動的整體座標
    ''' <summary>
    ''' Integer copies of the Single column and row counts passed to 計算A; the conversion rounds, so
    ''' a fractional count becomes a whole one.
    ''' </summary>
    Dim Model_W As Integer '模的寬
    Dim Model_H As Integer '模的高
    ''' <summary>
    ''' Result of 插底高度(SL, SW). It adds to the single-die height and, through Male_Famale, to how
    ''' far male/female rows are pulled together.
    ''' </summary>
    Dim InstrD32 As Single '模 上長
    ''' <summary>
    ''' SL + InsertSize. Each pair of facing rows shares this band (less TonMoveSize), so the sheet
    ''' height subtracts it and the row steps in the tiling routines add it.
    ''' </summary>
    Dim UseCommon_distance As Single '共用距離
    Dim Paper_Gap As Single '模與模間之間隔
    Dim Grip_Size As Single '空夾量
    ''' <summary>
    ''' Zero unless the tongue option is on. It then reduces the shared band per row pair and is
    ''' added to row positions while tiling.
    ''' </summary>
    Dim TonMoveSize As Single '共用舌片下移量
    Dim Gap_W As Single '模與模間之間隔 W
    Dim Gap_H As Single '模與模間之間隔 H
    Dim AppraiseNumber As Long '計算要幾張紙
    ''' <summary>
    ''' Set by 計算A when it swapped width and height; 開始繪製 then tiles with 拼模轉向 instead of 拼模.
    ''' </summary>
    Dim TurnTo_Flage As Boolean '拼模方向
    ''' <summary>
    ''' Single die: width (SW + SL) × 2 + InsertSize, height SL + InsertSize + SH + InstrD32. 拼模轉向
    ''' uses their difference to re-align rotated templates.
    ''' </summary>
    Dim SingModel_Wd As Single '單模寬
    Dim singModel_Hd As Single = 0 '單模高
    ''' <summary>
    ''' InstrD32 − SL / 2. With style 1 and the male/female option, it is taken off the sheet height
    ''' and off the even-row steps of both tiling routines.
    ''' </summary>
    Dim Male_Famale As Single '對嵌T型所空出的間距

    '=-=============================================================================新增 綜合排版==========2013/07/15===
    Dim modl As Integer
    Dim ModpW(230) As Single '紀錄所有繪圖之寬
    Dim ModpH(230) As Single '紀錄所有繪圖之寬
    Dim Modw(230) As Integer '紀錄所有繪圖所用之W
    Dim ModH(230) As Integer '紀錄所有繪圖所用之H
    Dim Totalmod As Integer = 0 '紀錄所有繪圖總模數
    Dim TotalAre As Double = 0 '紀錄所有總面積
    ''' <summary>
    ''' 開始繪製 passes these ByRef to 計算A with isPicture True, which leaves them unchanged.
    ''' </summary>
    Dim Lin1 As Single '張數與令數 令數
    Dim Paper1 As Single '張數與令數 張數
    Dim Lin2(230) As Single '張數與令數 令數
    Dim Paper2(230) As Single '張數與令數 張數
    '=-=========================================================================== End 新增 綜合排版 ===2013/07/15===
    Private Sub BA002_Frm_插底糊底盒_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        '=============================================================================新增顯大標題===2013/07/08===
        Me.Text = mod_DrawStar1.SoftTitle
        '===============================================================================End 新增顯大標題===2013/07/08===
        txt_SizeRL.Text = 116
        ' Default size in millimetres: length 116 just above, depth 96, height 86. 計算A divides
        ' each by 10, so all drawing values are in centimetres.
        txt_SizeDep.Text = 96
        txt_SizeHieght.Text = 86
        GroupBox6.Height = 119
        GroupBoxEarStyle.Left = 15
        GroupBoxEarStyle.Top = 133
        Label40.Visible = False
        ' The window title picks the starting style. The plain title gives style 1 with the
        ' male/female box shown, the hook title gives style 1 with the hook ticked, and the glued
        ' title gives style 2 with the hook cleared.
        Select Case mod_DrawStar1.SoftTitle
            Case My.Resources.上蓋插底盒
                RadioStyls1.Checked = True
                ChkMale_Female.Visible = True
            Case My.Resources.上蓋勾插底盒
                RadioStyls1.Checked = True
                chkInsertHook.Checked = True
            Case My.Resources.上蓋糊底盒
                RadioStyls2.Checked = True
                chkInsertHook.Checked = False
            Case Else
                ' An unknown title shows a message and leaves before InitFlage is set and before
                ' ShowPicture, so 計算A keeps returning at once if InitFlage was still False.
                MsgBox("請回報 " & mod_DrawStar1.SoftTitle)
                Exit Sub
        End Select
        ' Until this is True, 計算A returns 0 without reading the form.
        InitFlage = True
        ShowPicture() '開表單時的圖在選項依標題設好之前就換了,這裡再換一次

        '載入時運算一次尺寸
        分析()
    End Sub

    ''' <summary>
    ''' Chooses the preview from three switches. Paste side gives L or R in the resource name, style
    ''' 1 versus any other style gives S or F, and the tongue option gives H or N. If neither paste
    ''' box is checked, the current image stays.
    ''' </summary>
    Public Overrides Sub ShowPicture()
        With PictureBox1
            If PastLeft_Check.Checked = True Then
                If RadioStyls1.Checked = True Then

                    If TongBuckChkBox.Checked = True Then
                        .Image = My.Resources.插底糊底盒LHS
                    Else
                        .Image = My.Resources.插底糊底盒LNS
                    End If
                Else
                    If TongBuckChkBox.Checked = True Then
                        .Image = My.Resources.插底糊底盒LHF
                    Else
                        .Image = My.Resources.插底糊底盒LNF
                    End If
                End If
            ElseIf PastRight_Check.Checked = True Then
                If RadioStyls1.Checked = True Then
                    If TongBuckChkBox.Checked = True Then
                        .Image = My.Resources.插底糊底盒RHS
                    Else
                        .Image = My.Resources.插底糊底盒RNS
                    End If
                Else
                    If TongBuckChkBox.Checked = True Then
                        .Image = My.Resources.插底糊底盒RHF
                    Else
                        .Image = My.Resources.插底糊底盒RNF
                    End If
                End If
            End If
        End With
    End Sub


#Region "計算A"


    ''' <summary>
    ''' Reads every size from the form, stores centimetre values in fields for the drawing routines,
    ''' and works out the sheet size. Unless isPicture is True, it also converts that size to the
    ''' print unit into pmw/pmh, fills the sheet and ream labels, and sets LIN1/PAPER1. Returns
    ''' Model_W × Model_H, or 0 when InitFlage is False.
    ''' </summary>
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, _
                                  ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer

        If InitFlage = False Then Exit Function

        Dim I As Integer = 0
        Dim Tempa As Single
        Dim TempSwap As Single
        Dim TempInsert As Single
        ' Text boxes hold millimetres; dividing by 10 gives centimetres, e.g. 116 → 11.6. Val
        ' gives 0 for empty or non-numeric text.
        mod_DrawStar1.SW = (Val(txt_SizeRL.Text) / 10)
        mod_DrawStar1.SL = (Val(txt_SizeDep.Text) / 10)
        mod_DrawStar1.SH = (Val(txt_SizeHieght.Text) / 10)
        InstrD32 = 插底高度(mod_DrawStar1.SL, mod_DrawStar1.SW) '插底
        Model_W = Model_W1
        Model_H = Model_H1
        Paper_Gap = Val(txtPaper_Gap.Text) / 10
        ' Grip is converted to centimetres by unit; for centimetres it is used as typed, without
        ' the /10 applied to the other boxes. If the unit matches none of the three, Grip_Size
        ' keeps its value from the previous call.
        Select Case Me.bLabPrintUnit
            Case My.Resources.公分
                Grip_Size = Val(txtGrip_Size.Text)
            Case My.Resources.吋
                Grip_Size = mod_單位轉換.英吋轉公分(Val(txtGrip_Size.Text), 3)
            Case My.Resources.寸
                Grip_Size = mod_單位轉換.台寸轉公分(Val(txtGrip_Size.Text), 3)
        End Select

        Gap_W = (Val(txtGap_W.Text) / 10) '模與模間之間隔 W
        Gap_H = (Val(txtGap_H.Text) / 10) '模與模間之間隔 H
        AppraiseNumber = Val(txtAppraiseNumber.Text)
        If TongBuckChkBox.Checked = True Then
            TonMoveSize = (Val(TxtTonWd.Text) / 10) - (mod_DrawStar1.B_Size / 2) '共用舌片下移量
        Else
            TonMoveSize = 0
        End If
        ' TonWd comes from TxtTonHd and TonHe from TxtTonWd. Both are zero without the tongue
        ' option, so UP_lid1 and TongueLine1 receive 0.
        If TongBuckChkBox.Checked = True Then
            TonWd = (Val(TxtTonHd.Text)) / 10 '舌片
            TonHe = (Val(TxtTonWd.Text)) / 10
        Else
            TonWd = 0
            TonHe = 0
        End If
        ' The four buttons set the insets A_Size and B_Size: 0 and 0.1, 0.2 each, 0.3 each, or the
        ' custom box / 10. If no button is checked, both keep their earlier values.
        If RadioButton1.Checked = True Then
            mod_DrawStar1.A_Size = 0
            mod_DrawStar1.B_Size = 0.1
        ElseIf RadioButton2.Checked = True Then
            mod_DrawStar1.A_Size = 0.2
            mod_DrawStar1.B_Size = 0.2
        ElseIf RadioButton3.Checked = True Then
            mod_DrawStar1.A_Size = 0.3
            mod_DrawStar1.B_Size = 0.3
        ElseIf RadioButton4.Checked = True Then
            mod_DrawStar1.A_Size = Val(TxtUserDefPaperDep.Text) / 10
            mod_DrawStar1.B_Size = Val(TxtUserDefPaperDep.Text) / 10
        End If
        Yb = mod_DrawStar1.A_Size / 2
        InsertSize = mainModule.取得糊邊尺寸(mod_DrawStar1.SL)

        ' The ear ratio falls as the height grows, and for 2 < SH < 7 it is 0.7 in either branch.
        ' E.g. SH 8.6 gives 8.6 × 0.55 = 4.73, which stays with SL 9.6 because it is below 4.8.
        If mod_DrawStar1.SH >= 10 Then
            EarSize = mod_DrawStar1.SH * 0.35
        ElseIf mod_DrawStar1.SH >= 7 And mod_DrawStar1.SH < 10 Then
            EarSize = mod_DrawStar1.SH * 0.55
        ElseIf mod_DrawStar1.SH > 5 And mod_DrawStar1.SH < 7 Then
            EarSize = mod_DrawStar1.SH * 0.7
        ElseIf mod_DrawStar1.SH <= 5 And mod_DrawStar1.SH > 2 Then
            EarSize = mod_DrawStar1.SH * 0.7
        ElseIf mod_DrawStar1.SH <= 2 Then
            EarSize = mod_DrawStar1.SH * 0.8
        End If
        If EarSize >= mod_DrawStar1.SL / 2 Then EarSize = mod_DrawStar1.SL / 2 - 0.2

        If PastLeft_Check.Checked = True Then '===如果 是 在左邊........
            MoveY = (-InsertSize) - 1
        Else
            MoveY = -1 '整體之 X軸向上之 修正值
        End If

        ' With the tongue-to-grip option, the grip is recomputed from InsertSize. E.g. grip 2 and
        ' insert 1.5 gives 2 − (1.5 − 0.5) = 1.0, while grip 1 and insert 1.5 gives 1.5 − 1 + 0.3
        ' = 0.8.
        If ChkTonToGrp.Checked = True Then
            '當勾選 舌片 加上 空夾時
            '判斷 空夾量 是否 大於 插入量
            If Grip_Size - InsertSize > 0 Then
                '當 空夾量 〉 插入量
                Grip_Size = Grip_Size - (InsertSize - 0.5)
            Else
                '當 空夾量 小於 插入量時
                Grip_Size = InsertSize - Grip_Size + 0.3
            End If
        End If

        '=========================================-=============================================================================新增 整合 Male_Famale 與 EarSize=====2013/08/16===
        Male_Famale = InstrD32 - (mod_DrawStar1.SL / 2)

        If EarSize >= mod_DrawStar1.SL / 2 Then EarSize = mod_DrawStar1.SL / 2 - 0.2

        UseCommon_distance = mod_DrawStar1.SL + InsertSize

        '20150922 將插入量搬到 此
        If PastLeft_Check.Checked = True Then
            ' TempInsert only feeds Tempa further down, adding 2 × InsertSize for right-side
            ' paste.
            TempInsert = 0
        Else
            TempInsert = (InsertSize * 2)
        End If

        '======================================================================新增判斷換邊===============2013/11/02===
        If CheckBoxChangeSide.Checked = True Then
            ' Each column is the four panels plus the flap, with Gap_W between columns. E.g. SW
            ' 11.6, SL 9.6, two columns, Gap_W 0.3: (42.4 + InsertSize) × 2 + 0.3. Tempa is
            ' assigned only further down, so it contributes 0 here.
            Wid_Size = (((mod_DrawStar1.SW + mod_DrawStar1.SL) * 2) + InsertSize) * Model_W + Tempa + Gap_W * (Model_W - 1)
        Else
            If PastRight_Check.Checked = True Then
                ' Right-side paste adds one more SL + InsertSize to the width.
                Wid_Size = (((mod_DrawStar1.SW + mod_DrawStar1.SL) * 2) + InsertSize) * Model_W + Tempa + Gap_W * (Model_W - 1) + mod_DrawStar1.SL + InsertSize
            Else
                ' Left-side paste leaves the flap out of each column; one column adds SL, more
                ' columns add SL + InsertSize.
                If Model_W = 1 Then
                    Wid_Size = ((mod_DrawStar1.SW + mod_DrawStar1.SL) * 2) * Model_W + Tempa + Gap_W * (Model_W - 1) + mod_DrawStar1.SL
                Else
                    Wid_Size = ((mod_DrawStar1.SW + mod_DrawStar1.SL) * 2) * Model_W + Tempa + Gap_W * (Model_W - 1) + mod_DrawStar1.SL + InsertSize
                End If
            End If
        End If

        SingModel_Wd = ((mod_DrawStar1.SW + mod_DrawStar1.SL) * 2) + InsertSize
        singModel_Hd = mod_DrawStar1.SL + InsertSize + mod_DrawStar1.SH + InstrD32
        ' Height is the single height × rows, less the shared band for each full pair of rows,
        ' plus gaps. (Model_H − Model_H Mod 2) / 2 counts the pairs: 3 rows → 1, 4 rows → 2.
        If RadioStyls1.Checked = True And ChkMale_Female.Checked = True Then
            Heig_Size = (singModel_Hd * Model_H) - ((UseCommon_distance - TonMoveSize) * (Model_H - (Model_H Mod 2)) / 2) + Gap_H * (Model_H - 1)
            If Model_H > 2 Then
                If Model_H Mod 2 > 0 Then
                    I = (Model_H - 1) / 2
                Else
                    I = (Model_H / 2) - 1
                End If
                Heig_Size = Heig_Size - Male_Famale * I
            End If
        Else
            Heig_Size = singModel_Hd * Model_H - ((UseCommon_distance - TonMoveSize) * (Model_H - Model_H Mod 2) / 2) + Gap_H * (Model_H - 1)
        End If

        ' The longer side becomes the width, and TurnTo_Flage records the swap for 開始繪製.
        If Heig_Size > Wid_Size Then
            TempSwap = Heig_Size
            Heig_Size = Wid_Size
            Wid_Size = TempSwap
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If

        ' Tempa pushes the first die right. It is zero with change-side, for a single row, or when
        ' the layout is swapped. Otherwise it is SL − InsertSize + TempInsert, which is SL −
        ' InsertSize for left paste and SL + InsertSize for right paste.
        If CheckBoxChangeSide.Checked = True Then
            Tempa = 0
        Else
            If Model_H > 1 Then
                If TurnTo_Flage = True Then '這是針對 方向 轉換 時所調整的移動量關係
                    Tempa = 0
                Else
                    Tempa = mod_DrawStar1.SL - InsertSize + TempInsert
                End If
            Else
                Tempa = 0
            End If
        End If
        ' MoveY is negated into Ax(1), so this moves the origin right by Paper_Gap + Tempa, plus
        ' InsertSize for left paste, where PastSide draws the flap with "L" at Ax(1).
        If PastLeft_Check.Checked = True Then
            MoveY = (-InsertSize) - Paper_Gap - Tempa
        Else
            MoveY = (-Tempa) - Paper_Gap
        End If

        ' The first two terms cancel, so Ay(1) = SH + InstrD32 + Paper_Gap. The body's lower edge,
        ' Ay(1) − SH, then sits InstrD32 + Paper_Gap above y = 0.
        MoveX = -(mod_DrawStar1.SL + InsertSize) + (mod_DrawStar1.SL + InsertSize) + mod_DrawStar1.SH + InstrD32 + Paper_Gap
        ' Final margins: Paper_Gap on each side of the width, and Paper_Gap plus Grip_Size on the
        ' height. The tongue-to-grip option takes 0.5 off again.
        Wid_Size = Wid_Size + (Paper_Gap * 2)
        Heig_Size = Heig_Size + Paper_Gap
        Heig_Size = Heig_Size + Grip_Size
        If ChkTonToGrp.Checked = True Then Heig_Size = Heig_Size - 0.5

        ' Only the non-drawing call converts units and touches the labels; 開始繪製 passes True, so
        ' drawing leaves the labels as they are.
        If isPicture = False Then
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
                ' Any other unit is treated like 台寸.
                Case Else
                    pmw = 公分轉台寸(Wid_Size, 3)
                    pmh = 公分轉台寸(Heig_Size, 3)
            End Select

            Dim 張數 As Double
            ' Sheets needed is boxes ordered divided by boxes per sheet, pushed up to the next whole
            ' sheet if any fraction remains. E.g. 1000 / (2 × 3) = 166.67 → 167, and 166.04 → 167
            ' too. Model_W and Model_H must be at least 1.
            張數 = AppraiseNumber / (Model_W * Model_H)
            If 張數 <> Int(張數) Then 張數 = Int(張數) + 1
            ' Sheets are split into reams of 500 plus leftover sheets. E.g. 1167 sheets → 167
            ' sheets and (1167 − 167) / 500 = 2 reams; fewer than 500 gives 0 reams.
            LabPaper.Text = Int(張數 Mod 500)
            If 張數 >= 500 Then
                labLin.Text = (張數 - Val(LabPaper.Text)) / 500
            Else
                labLin.Text = 0
            End If

            LIN1 = Val(labLin.Text)
            PAPER1 = Val(LabPaper.Text)
        End If

        Return (Model_W * Model_H)

    End Function
#End Region
#Region "開始繪製"
    ''' <summary>
    ''' 計算A must run first, because the origin, flap, ears, sheet size and TurnTo_Flage all come
    ''' from it. One die is then drawn and grouped, and the tiling routine copies that group. An
    ''' exception ends the run with a message box, and the full-screen switch is skipped.
    ''' </summary>
    Public Overrides Sub 開始繪製()
        Dim pW As Single = 0, pH As Single = 0
        Try
            If OpenCorelDraw() = False Then Exit Sub '判斷有沒有CorelDrawv11~14之中之一

            '====================================================================================新增縮小視窗====2013/07/05===
            Me.WindowState = FormWindowState.Minimized
            '===========================================================================================END新增縮小視窗======2013/07/05===

            計算A(Val(labModel_W.Text), Val(labModel_H.Text), pW, pH, Lin1, Paper1, True)

            SetNewPage() '圖頁設置
            With DOC1.MasterPage
                ' Page size comes straight from 計算A's centimetre Wid_Size and Heig_Size.
                .SetSize(Wid_Size, Heig_Size)
            End With
            ' Drawing goes onto the 尺寸台紙 layer, which the later name lookups search. The caption
            ' multiplies SL, SW and SH by 10 to show millimetres.
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
            寫說明文字(0.3, -1, mod_DrawStar1.SL * 10 & " X " & mod_DrawStar1.SW * 10 & " X " & mod_DrawStar1.SH * 10 & "mm  紙大: " & Val(LabPaperWd.Text) & " X " & Val(LabPaperHd.Text) & comPaperUnit.Text)

            插底糊底盒1()

            '拼模
            If TurnTo_Flage = True Then
                拼模轉向()
            Else
                拼模()
            End If
            ' Reached only when everything above finished without an exception.
            Draw.ActiveWindow.FullScreen = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "繪製線段"
    ''' <summary>
    ''' Builds one die at the origin set by 計算A. Panels run SW, SL, SW, SL from left to right. Cut
    ''' lines are collected into crv and copied into sX as Dstr_BoxTM_Line. k線 adds the fold shape,
    ''' and both are grouped as Dstr_BoxGroup, the template the tiling routines duplicate.
    ''' </summary>
    Sub 插底糊底盒1()

        ' Origin is (−MoveY, MoveX); e.g. MoveY = −1.3 starts the die 1.3 right of x = 0.
        Ax(1) = 0 - MoveY
        Ay(1) = MoveX

        Ax(2) = Ax(1)
        ' Points above Ay(1) belong to the lid: Ay(2) is SL up and Ay(4) is InsertSize higher.
        Ay(2) = Ay(1) + mod_DrawStar1.SL

        Ax(0) = Ax(2) + mod_DrawStar1.SW
        Ay(0) = Ay(2)

        Ax(4) = Ax(2)
        Ay(4) = Ay(2) + InsertSize

        Ax(5) = Ax(2) + (mod_DrawStar1.SW - InsertSize / 2)
        Ay(5) = Ay(2) + InsertSize


        Ax(7) = Ax(1) + mod_DrawStar1.SW
        Ay(7) = Ay(1)

        ' Fold points are inset by A_Size horizontally and Yb vertically; with A_Size 0.2, Ax(8)
        ' is 0.2 right of Ax(7) and 0.1 lower.
        Ax(8) = Ax(7) + mod_DrawStar1.A_Size
        Ay(8) = Ay(7) - Yb

        Ax(12) = Ax(8) + (mod_DrawStar1.SL - mod_DrawStar1.A_Size) - mod_DrawStar1.B_Size
        Ay(12) = Ay(8)


        Ax(13) = Ax(7) + mod_DrawStar1.SL
        Ay(13) = Ay(7)

        Ax(14) = Ax(13) + mod_DrawStar1.SW
        Ay(14) = Ay(13)

        Ax(15) = Ax(14) + mod_DrawStar1.A_Size
        Ay(15) = Ay(14) - Yb


        Ax(19) = Ax(14) + (mod_DrawStar1.SL - mod_DrawStar1.A_Size)
        Ay(19) = Ay(14)


        Ax(20) = Ax(14) + mod_DrawStar1.SL
        Ay(20) = Ay(14)

        Ax(21) = Ax(20) + InsertSize
        Ay(21) = Ay(20) - 0.5

        Ax(22) = Ax(21)
        Ay(22) = Ay(21) + 15

        Ax(23) = Ax(20)
        Ay(23) = Ay(20) - mod_DrawStar1.SH

        Ax(24) = Ax(23)
        Ay(24) = Ay(23)

        Ax(25) = Ax(24)
        Ay(25) = Ay(24) - mod_DrawStar1.SH

        Ax(27) = Ax(25) - InsertSize / 2
        Ay(27) = Ay(25) - InsertSize

        Ax(28) = Ax(27) - (mod_DrawStar1.SL - InsertSize / 2)
        Ay(28) = Ay(27)

        Ax(29) = Ax(14) + mod_DrawStar1.B_Size
        Ay(29) = Ay(14) - mod_DrawStar1.SH

        Ax(30) = Ax(14)
        Ay(30) = Ay(14) - mod_DrawStar1.SH

        Ax(31) = Ax(30)
        Ay(31) = Ay(30)

        Ax(32) = Ax(24) - mod_DrawStar1.SL - mod_DrawStar1.A_Size
        Ay(32) = Ay(24)

        Ax(36) = Ax(31) - (mod_DrawStar1.SH - mod_DrawStar1.A_Size)
        Ay(36) = Ay(31)

        Ax(37) = Ax(31) - mod_DrawStar1.SH
        Ay(37) = Ay(36)

        Ax(38) = Ax(13)
        Ay(38) = Ay(13) - mod_DrawStar1.SH

        Ax(39) = Ax(13)
        Ay(39) = Ay(13) - mod_DrawStar1.SH

        Ax(40) = Ax(39) - mod_DrawStar1.B_Size
        Ay(40) = Ay(39)

        Ax(43) = Ax(38) - (mod_DrawStar1.SH - mod_DrawStar1.A_Size)
        Ay(43) = Ay(38)

        Ax(44) = Ax(38) - mod_DrawStar1.SH
        Ay(44) = Ay(38) + Yb

        Ax(45) = Ax(1) + mod_DrawStar1.SW
        Ay(45) = Ay(1) - mod_DrawStar1.SH

        Ax(46) = Ax(1) + mod_DrawStar1.SW
        Ay(46) = Ay(1) - mod_DrawStar1.SH

        Ax(47) = Ax(46) - mod_DrawStar1.B_Size
        Ay(47) = Ay(46)


        Ax(55) = Ax(1) + mod_DrawStar1.B_Size
        ' SL / 3 is cut to two decimals before doubling; e.g. SL 10 gives 3.33 × 2 = 6.66 below
        ' the lower edge.
        Ay(55) = (Ay(1) - mod_DrawStar1.SH) - Int(mod_DrawStar1.SL / 3 * 100) / 100 * 2
        Ax(56) = Ax(1) + mod_DrawStar1.B_Size
        Ay(56) = Ay(1) - mod_DrawStar1.SH
        Ax(57) = Ax(1)
        Ay(57) = Ay(1) - mod_DrawStar1.SH
        Ax(58) = Ax(1)
        Ay(58) = Ay(1)
        ' sX starts as a zero-length segment only to obtain a shape. CopyAssign later replaces its
        ' curve with crv.
        crv = Draw.ActiveDocument.CreateCurve
        sX = Draw.ActiveLayer.CreateLineSegment(Ax(1), Ay(2), Ax(1), Ay(2))

        ' The lid sits on the first panel. Its points are read back into KLineX before any other
        ' helper runs: four with the tongue option, two without.
        UP_lid1(Ax(1), Ay(1), mod_DrawStar1.SW, mod_DrawStar1.SL, InsertSize, TonWd, 0, Kline_X, Kline_Y)

        If TongBuckChkBox.Checked = True Then
            KLineX(1) = Kline_X(1) : KLINEY(1) = Kline_Y(1)
            KLineX(2) = Kline_X(2) : KLINEY(2) = Kline_Y(2)
            KLineX(3) = Kline_X(3) : KLINEY(3) = Kline_Y(3)
            KLineX(4) = Kline_X(4) : KLINEY(4) = Kline_Y(4)
        Else
            KLineX(1) = Kline_X(1) : KLINEY(1) = Kline_Y(1)
            KLineX(2) = Kline_X(2) : KLINEY(2) = Kline_Y(2)
        End If

        ' The left ear starts at Ax(7) with flags 1, 0 and the right ear at Ax(14) with flags 0,
        ' 2. The ear-style radio picks BoxEarNew1 or BoxEarNew2 for both.
        If EarRadioButton1.Checked = True Then '新增  糊邊 房子圖型 判斷
            BoxEarNew1(Ax(7), Ay(7), EarSize, mod_DrawStar1.SL, mod_DrawStar1.A_Size, mod_DrawStar1.B_Size, 1, 0)
        Else
            BoxEarNew2(Ax(7), Ay(7), EarSize, mod_DrawStar1.SL, mod_DrawStar1.A_Size, mod_DrawStar1.B_Size, 1, 0)
        End If
        KLineX(10) = Kline_X(1) : KLINEY(10) = Kline_Y(1)
        KLineX(11) = Kline_X(2) : KLINEY(11) = Kline_Y(2)


        ' Top of the third panel: with the tongue option, TongueLine1 draws it and its four points
        ' go to slots 5–8; otherwise it is a straight edge from Ax(13) to Ax(14).
        If TongBuckChkBox.Checked = True Then

            TongueLine1(Ax(13), Ay(13), mod_DrawStar1.SW, TonHe, TonWd, 1, "up")

            KLineX(5) = Kline_X(1)
            KLINEY(5) = Kline_Y(1)

            KLineX(6) = Kline_X(2)
            KLINEY(6) = Kline_Y(2)

            KLineX(7) = Kline_X(3)
            KLINEY(7) = Kline_Y(3)

            KLineX(8) = Kline_X(4)
            KLINEY(8) = Kline_Y(4)

        Else

            LineGO1(Ax, Ay, 13, 14, 0)

        End If
        If EarRadioButton1.Checked = True Then '新增  糊邊 房子圖型 判斷
            BoxEarNew1(Ax(14), Ay(14), EarSize, mod_DrawStar1.SL, mod_DrawStar1.A_Size, mod_DrawStar1.B_Size, 0, 2)
        Else
            BoxEarNew2(Ax(14), Ay(14), EarSize, mod_DrawStar1.SL, mod_DrawStar1.A_Size, mod_DrawStar1.B_Size, 0, 2)
        End If
        KLineX(12) = Kline_X(1) : KLINEY(12) = Kline_Y(1)

        KLineX(13) = Kline_X(2) : KLINEY(13) = Kline_Y(2)

        ' With left paste, the right end is a straight cut from Yb below the top down to Ay(23);
        ' otherwise PastSide draws the flap there.
        If PastLeft_Check.Checked = True Then

            Bx(1) = Ax(20)
            By(1) = Ay(20) - Yb
            Bx(2) = Ax(23)
            By(2) = Ay(23)

            LineGO1(Bx, By, 1, 2, 0)
        Else

            PastSide(Ax(20), Ay(20) - Yb, mod_DrawStar1.SH - Yb, InsertSize, "R")
        End If
        ' Style 1 draws the bottom with 插底底片, passing 1 as the last argument only when the hook is
        ' ticked. Other styles use 糊底底片 and keep its four points in slots 15–18 for the fold pass.
        If RadioStyls1.Checked = True Then
            '===============================================================================================新增判斷勾勾
            If chkInsertHook.Checked = True Then
                '增加勾勾程式
                插底底片(Ax(57), Ay(57), 0, mod_DrawStar1.SW, mod_DrawStar1.SL, _
                                  mod_DrawStar1.SH, mod_DrawStar1.B_Size, 1)
            Else
                插底底片(Ax(57), Ay(57), 0, mod_DrawStar1.SW, mod_DrawStar1.SL, _
                                  mod_DrawStar1.SH, mod_DrawStar1.B_Size, 0)
            End If
            '以上新增區塊==========================================================================================END新增判斷勾勾
        Else
            糊底底片(Ax(57), Ay(57), 0, mod_DrawStar1.SH, mod_DrawStar1.SL, mod_DrawStar1.SW, mod_DrawStar1.A_Size, Me)

            KLineX(15) = Kline_X(1) : KLINEY(15) = Kline_Y(1)
            KLineX(16) = Kline_X(2) : KLINEY(16) = Kline_Y(2)
            KLineX(17) = Kline_X(3) : KLINEY(17) = Kline_Y(3)
            KLineX(18) = Kline_X(4) : KLINEY(18) = Kline_Y(4)

        End If

        ' The left end mirrors the right: the flap with left paste, otherwise a straight cut from
        ' Ax(57) up to Ax(58).
        If PastLeft_Check.Checked = True Then


            PastSide(Ax(1), Ay(1), mod_DrawStar1.SH, InsertSize, "L")
        Else

            LineGO1(Ax, Ay, 57, 58, 0)
        End If

        ' Cut lines get outline colour 0, while k線 gives fold lines colour 1.
        sX.Curve.CopyAssign(crv)

        sX.Fill.ApplyNoFill() '定填色

        SetOutLineColor(0, sX)

        sX.Name = "Dstr_BoxTM_Line"

        '=======================================================================================
        '做單一刀模群組，匡選刀模，請保持在最上層
        k線()
        ' Both shapes are found by name on the 尺寸台紙 layer and grouped. The tiling routines locate
        ' the template only by the name Dstr_BoxGroup, so the names must stay in step.
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))
        '=======================================================================================

        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
    End Sub
#End Region

#Region " 插底糊底盒換邊"
    ''' <summary>
    ''' Variant die for some rows when change-side is on. Panels run SL, SW, SL, SW; the lid is on
    ''' the second panel, the ears on the first and third, and the tongue on the fourth. Each
    ''' paste-side test is the reverse of 插底糊底盒1. It is grouped as Dstr_BoxGroup2, with K線1
    ''' supplying the folds.
    ''' </summary>
    Sub 插底糊底盒換邊()

        Ax(1) = 0 - MoveY
        Ay(1) = MoveX

        Ax(2) = Ax(1)
        Ay(2) = Ay(1) + mod_DrawStar1.SL

        Ax(0) = Ax(2) + mod_DrawStar1.SH
        Ay(0) = Ay(2)

        Ax(4) = Ax(2)
        Ay(4) = Ay(2) + InsertSize

        Ax(5) = Ax(2) + (mod_DrawStar1.SW - InsertSize / 2)
        Ay(5) = Ay(2) + InsertSize


        Ax(7) = Ax(1) + mod_DrawStar1.SL
        Ay(7) = Ay(1)

        Ax(8) = Ax(7) + mod_DrawStar1.A_Size
        Ay(8) = Ay(7) - Yb

        Ax(12) = Ax(8) + (mod_DrawStar1.SL - mod_DrawStar1.A_Size) - mod_DrawStar1.B_Size
        Ay(12) = Ay(8)

        Ax(13) = Ax(7) + mod_DrawStar1.SW
        Ay(13) = Ay(7)

        Ax(14) = Ax(13) + mod_DrawStar1.SL
        Ay(14) = Ay(13)

        Ax(15) = Ax(14)
        Ay(15) = Ay(14)

        Ax(16) = Ax(15) + mod_DrawStar1.SW
        Ay(16) = Ay(15)

        Ax(19) = Ax(14) + (mod_DrawStar1.SL - mod_DrawStar1.A_Size)
        Ay(19) = Ay(14)


        Ax(20) = Ax(16)
        Ay(20) = Ay(16)

        Ax(21) = Ax(20) + InsertSize
        Ay(21) = Ay(20) - 0.5

        Ax(22) = Ax(21)
        Ay(22) = Ay(21) + 15

        Ax(23) = Ax(20)
        Ay(23) = Ay(20) - mod_DrawStar1.SH

        Ax(24) = Ax(23)
        Ay(24) = Ay(23)

        Ax(25) = Ax(24)
        Ay(25) = Ay(24) - mod_DrawStar1.SH

        Ax(27) = Ax(25) - InsertSize / 2
        Ay(27) = Ay(25) - InsertSize

        Ax(28) = Ax(27) - (mod_DrawStar1.SL - InsertSize / 2)
        Ay(28) = Ay(27)

        Ax(29) = Ax(14) + mod_DrawStar1.B_Size
        Ay(29) = Ay(14) - mod_DrawStar1.SH

        Ax(30) = Ax(14)
        Ay(30) = Ay(14) - mod_DrawStar1.SH

        Ax(31) = Ax(30)
        Ay(31) = Ay(30)

        Ax(32) = Ax(24) - mod_DrawStar1.SL - mod_DrawStar1.A_Size
        Ay(32) = Ay(24)

        Ax(36) = Ax(31) - (mod_DrawStar1.SH - mod_DrawStar1.A_Size)
        Ay(36) = Ay(31)

        Ax(37) = Ax(31) - mod_DrawStar1.SH
        Ay(37) = Ay(36)

        Ax(38) = Ax(13)
        Ay(38) = Ay(13) - mod_DrawStar1.SH

        Ax(39) = Ax(13)
        Ay(39) = Ay(13) - mod_DrawStar1.SH

        Ax(40) = Ax(39) - mod_DrawStar1.B_Size
        Ay(40) = Ay(39)

        Ax(43) = Ax(38) - (mod_DrawStar1.SH - mod_DrawStar1.A_Size)
        Ay(43) = Ay(38)

        Ax(44) = Ax(38) - mod_DrawStar1.SH
        Ay(44) = Ay(38) + Yb

        Ax(45) = Ax(1) + mod_DrawStar1.SW
        Ay(45) = Ay(1) - mod_DrawStar1.SH

        Ax(46) = Ax(1) + mod_DrawStar1.SW
        Ay(46) = Ay(1) - mod_DrawStar1.SH

        Ax(47) = Ax(46) - mod_DrawStar1.B_Size
        Ay(47) = Ay(46)

        Ax(55) = Ax(1) + mod_DrawStar1.B_Size
        Ay(55) = (Ay(1) - mod_DrawStar1.SH) - Int(mod_DrawStar1.SL / 3 * 100) / 100 * 2
        Ax(56) = Ax(1) + mod_DrawStar1.B_Size
        Ay(56) = Ay(1) - mod_DrawStar1.SH
        Ax(57) = Ax(1)
        Ay(57) = Ay(1) - mod_DrawStar1.SH
        Ax(58) = Ax(1)
        Ay(58) = Ay(1)

        crv = Draw.ActiveDocument.CreateCurve
        sX = Draw.ActiveLayer.CreateLineSegment(Ax(1), Ay(2), Ax(1), Ay(2))
        ' The ear at Ax(1) gets flags 0, 2 and fills slots 12–13; the ear at Ax(13) gets 1, 0 and
        ' fills slots 10–11.
        If EarRadioButton1.Checked = True Then '新增  糊邊 房子圖型 判斷
            BoxEarNew1(Ax(1), Ay(1), EarSize, mod_DrawStar1.SL, mod_DrawStar1.A_Size, mod_DrawStar1.B_Size, 0, 2)
        Else
            BoxEarNew2(Ax(1), Ay(1), EarSize, mod_DrawStar1.SL, mod_DrawStar1.A_Size, mod_DrawStar1.B_Size, 0, 2)
        End If
        KLineX(12) = Kline_X(1) : KLINEY(12) = Kline_Y(1)
        KLineX(13) = Kline_X(2) : KLINEY(13) = Kline_Y(2)


        UP_lid1(Ax(7), Ay(7), mod_DrawStar1.SW, mod_DrawStar1.SL, InsertSize, TonWd, 0, Kline_X, Kline_Y)
        If TongBuckChkBox.Checked = True Then
            KLineX(1) = Kline_X(1) : KLINEY(1) = Kline_Y(1)
            KLineX(2) = Kline_X(2) : KLINEY(2) = Kline_Y(2)
            KLineX(3) = Kline_X(3) : KLINEY(3) = Kline_Y(3)
            KLineX(4) = Kline_X(4) : KLINEY(4) = Kline_Y(4)
        Else
            KLineX(1) = Kline_X(1) : KLINEY(1) = Kline_Y(1)
            KLineX(2) = Kline_X(2) : KLINEY(2) = Kline_Y(2)
        End If
        If EarRadioButton1.Checked = True Then '新增  糊邊 房子圖型 判斷
            BoxEarNew1(Ax(13), Ay(13), EarSize, mod_DrawStar1.SL, mod_DrawStar1.A_Size, mod_DrawStar1.B_Size, 1, 0)
        Else
            BoxEarNew2(Ax(13), Ay(13), EarSize, mod_DrawStar1.SL, mod_DrawStar1.A_Size, mod_DrawStar1.B_Size, 1, 0)
        End If
        KLineX(10) = Kline_X(1) : KLINEY(10) = Kline_Y(1)
        KLineX(11) = Kline_X(2) : KLINEY(11) = Kline_Y(2)

        If TongBuckChkBox.Checked = True Then

            TongueLine1(Ax(14), Ay(14), mod_DrawStar1.SW, TonHe, TonWd, 1, "up")

            KLineX(5) = Kline_X(1)
            KLINEY(5) = Kline_Y(1)

            KLineX(6) = Kline_X(2)
            KLINEY(6) = Kline_Y(2)

            KLineX(7) = Kline_X(3)
            KLINEY(7) = Kline_Y(3)

            KLineX(8) = Kline_X(4)
            KLINEY(8) = Kline_Y(4)

        Else

            LineGO1(Ax, Ay, 15, 16, 0)

        End If

        If Not PastLeft_Check.Checked = True Then

            Bx(1) = Ax(20)
            By(1) = Ay(20) - Yb
            Bx(2) = Ax(23)
            By(2) = Ay(23)

            LineGO1(Bx, By, 1, 2, 0)
        Else

            PastSide(Ax(20), Ay(20) - Yb, mod_DrawStar1.SH - Yb, InsertSize, "R")
        End If
        ' Both bottom helpers get 1 as their third argument here, and the hook argument is always
        ' 0.
        If RadioStyls1.Checked = True Then

            插底底片(Ax(57), Ay(57), 1, mod_DrawStar1.SW, mod_DrawStar1.SL, _
                                  mod_DrawStar1.SH, mod_DrawStar1.B_Size, 0)
        Else
            糊底底片(Ax(57), Ay(57), 1, mod_DrawStar1.SH, mod_DrawStar1.SL, mod_DrawStar1.SW, mod_DrawStar1.A_Size, Me)
            KLineX(15) = Kline_X(1) : KLINEY(15) = Kline_Y(1)
            KLineX(16) = Kline_X(2) : KLINEY(16) = Kline_Y(2)
            KLineX(17) = Kline_X(3) : KLINEY(17) = Kline_Y(3)
            KLineX(18) = Kline_X(4) : KLINEY(18) = Kline_Y(4)
        End If
        If Not PastLeft_Check.Checked = True Then

            PastSide(Ax(1), Ay(1), mod_DrawStar1.SH, InsertSize, "L")
        Else

            LineGO1(Ax, Ay, 57, 58, 0)
        End If

        sX.Curve.CopyAssign(crv)

        sX.Fill.ApplyNoFill() '定填色

        SetOutLineColor(0, sX)

        sX.Name = "Dstr_BoxTM_Line"

        '=======================================================================================
        '做單一刀模群組，匡選刀模，請保持在最上層
        K線1()
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))
        '=======================================================================================
        S1 = Draw.ActiveSelection.Group
        ' A separate name keeps this template apart from Dstr_BoxGroup; the tiling routines delete
        ' it after use.
        S1.Name = "Dstr_BoxGroup2"
    End Sub
#End Region

#Region " '-------------拼模 -------------------------"
    ''' <summary>
    ''' Tiles when the layout is not swapped. Row one is plain copies spaced InOutW1 + Gap_W apart.
    ''' Each later row advances a running vertical offset NFx: odd rows are turned 180° and step
    ''' less, even rows step UseCommon_distance further.
    ''' </summary>
    Sub 拼模()

        Dim IW As Integer = 0, IH As Integer = 0, ICount As Integer
        Dim InOutW1 As Double = 0, InOutH1 As Double = 0
        Dim NFx As Single = 0, NFy As Single = 0
        Dim YSiZe As Single = 0
        Dim JW As Single

        InOutW1 = 0 : InOutH1 = 0
        ' InOutW1 is the single-die width. InOutH1 is the single height less the shared band,
        ' which works out to SH + InstrD32.
        InOutW1 = ((mod_DrawStar1.SL + mod_DrawStar1.SW) * 2) + InsertSize
        InOutH1 = (mod_DrawStar1.SL + InsertSize + mod_DrawStar1.SH + InstrD32) - UseCommon_distance
        YSiZe = 0
        ' Makes columns 2 to Model_W of the first row. YSiZe and IW are both 0 here, so there is
        ' no vertical shift.
        For ICount = 1 To Val(labModel_W.Text) - 1
            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate '粘貼圖形
            S1.Move(InOutW1 * ICount + Gap_W * ICount, YSiZe * IW)
            S1.OrderToFront()
            S1.Name = "Dstr_BoxTM_Line_W" & ICount
        Next

        If CheckBoxChangeSide.Checked = True Then
            插底糊底盒換邊()
            For IH = 1 To Model_H - 1
                ICount = 0

                ' NFy is 0 in both branches, so odd rows step InOutH1 + Gap_H + TonMoveSize. Even
                ' rows add UseCommon_distance, less Male_Famale for style 1 with male/female.
                If IH Mod 2 = 1 Then
                    If IH = 1 Then
                        NFy = 0 '粘貼鄰邊
                    Else
                        NFy = 0 '粘貼鄰邊
                    End If
                    '=========================================================================================修改判斷舌片式為拼合交錯模式
                    NFx = NFx + InOutH1 + NFy + Gap_H + TonMoveSize
                Else
                    If RadioStyls1.Checked = True And ChkMale_Female.Checked = True Then
                        NFx = NFx + InOutH1 + Gap_H + UseCommon_distance - Male_Famale
                    Else
                        NFx = NFx + InOutH1 + Gap_H + UseCommon_distance
                    End If
                End If
                For IW = 1 To Model_W
                    If IH Mod 2 = 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup2").Duplicate
                        S1.Rotate(180.0) '內盒粘貼圖形
                        If PastLeft_Check.Checked = True Then
                            ' ICount restarts at 0 each row, so column IW starts at InOutW1 × (IW
                            ' − 1). Both branches add Gap_W × (IW − 1); rotated copies then shift
                            ' InsertSize left for left paste or right for right paste.
                            JW = InsertSize - Gap_W * (IW - 1)
                            S1.Move(InOutW1 * ICount - JW, NFx + Gap_H)
                        Else
                            JW = InsertSize + Gap_W * (IW - 1)
                            S1.Move(InOutW1 * ICount + JW, NFx + Gap_H)
                        End If
                    Else
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate '粘貼圖形
                        JW = Gap_W * (IW - 1)
                        S1.Move(InOutW1 * ICount + JW, NFx + Gap_H)
                    End If
                    S1.OrderToFront()
                    S1.Name = "Dstr_BoxTM_Line_W" & ICount
                    ICount = ICount + 1
                Next
            Next
            ' The variant template is removed once every copy exists.
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup2").Delete()
        Else
            For IH = 1 To Model_H - 1
                ICount = 0
                If Not IH Mod 2 = 0 Then
                    NFx = NFx + InOutH1 + Gap_H
                    If PastLeft_Check.Checked = True Then
                        YSiZe = InsertSize
                    Else
                        YSiZe = InsertSize
                    End If
                Else
                    If RadioStyls1.Checked = True And ChkMale_Female.Checked = True Then
                        NFx = NFx + InOutH1 + UseCommon_distance + Gap_H - Male_Famale
                    Else
                        NFx = NFx + InOutH1 + UseCommon_distance + Gap_H
                    End If
                    YSiZe = 0
                End If

                For IW = 1 To Model_W
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    If Not IH Mod 2 = 0 Then    '為單數時全降
                        ' Shapes("Dstr_BoxGroup") finds the newest shape of that name, the copy S1
                        ' taken on the line above (renamed only after its move), so this turns the
                        ' copy and the template keeps its orientation.
                        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Rotate(180.0) '內盒粘貼圖形
                        If PastLeft_Check.Checked = True Then
                            ' JW is subtracted from x. Rotated copies therefore move left by SL −
                            ' InsertSize (left paste) or SL + InsertSize (right paste), then right
                            ' by Gap_W × (IW − 1). Even rows use JW = −Gap_W × (IW − 1), so column
                            ' 2 lands at InOutW1 + Gap_W.
                            JW = mod_DrawStar1.SL - YSiZe - Gap_W * (IW - 1)
                        Else
                            JW = mod_DrawStar1.SL + YSiZe - Gap_W * (IW - 1)
                        End If
                        NFy = Gap_H & IH
                    Else
                        JW = -(Gap_W * (IW - 1))
                        NFy = Gap_H & (IH + 1)
                    End If

                    ' Every row's vertical position is the running NFx plus TonMoveSize.
                    S1.Move(InOutW1 * ICount - JW, NFx + TonMoveSize)
                    S1.OrderToFront()
                    S1.Name = "Dstr_BoxTM_Line_W" & ICount
                    ICount = ICount + 1
                Next
            Next
        End If

    End Sub
#End Region
#Region " '-------------拼模轉向 -------------------------"

    ''' <summary>
    ''' Tiles after 計算A swapped width and height. The template is turned −90°, then rows are placed
    ''' along x via PositX, and columns along y with PositY stepping SingModel_Wd + Gap_W.
    ''' Even-numbered rows use a second template turned the other way.
    ''' </summary>
    Sub 拼模轉向()

        Dim IW As Integer, IH As Integer, ICount As Integer
        Dim InOutW1 As Double = 0, InOutH1 As Double = 0
        Dim NFx As Single = 0
        Dim YSiZe As Double

        InOutW1 = 0 : InOutH1 = 0
        InOutW1 = ((mod_DrawStar1.SL + mod_DrawStar1.SW) * 2) + InsertSize

        InOutH1 = (mod_DrawStar1.SL + InsertSize + mod_DrawStar1.SH + InstrD32) - UseCommon_distance
        YSiZe = 0

        '+++++++++++將所有設為空夾在後面++++++++++++++
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        ' Assuming rotation about the group's centre and bounds of SingModel_Wd × singModel_Hd,
        ' this move restores the left and bottom edges. E.g. width 50 and height 30 give a move of
        ' −10 in x and +10 in y.
        S1.Rotate(-90.0)
        S1.Move(-(SingModel_Wd - singModel_Hd) / 2, (SingModel_Wd - singModel_Hd) / 2)

        If CheckBoxChangeSide.Checked Then
            If Model_H > 1 Then
                插底糊底盒換邊()

                ' With change-side, the variant template is turned +90°, opposite to the first. It
                ' is shifted InsertSize left for left paste or right for right paste, plus
                ' TonMoveSize.
                S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup2")
                S1.Rotate(90.0)
                If PastLeft_Check.Checked = True Then
                    S1.Move(-(SingModel_Wd - singModel_Hd) / 2 - InsertSize + TonMoveSize, (SingModel_Wd - singModel_Hd) / 2)
                Else
                    S1.Move(-(SingModel_Wd - singModel_Hd) / 2 + InsertSize + TonMoveSize, (SingModel_Wd - singModel_Hd) / 2)
                End If
            End If

            Dim PositX As Single = 0, PositY As Single = 0
            PositY = 0
            ' PositX restarts at 0 for each column. Even rows step singModel_Hd −
            ' UseCommon_distance + Gap_H; odd rows step singModel_Hd + TonMoveSize + Gap_H, less
            ' Male_Famale for style 1 with male/female.
            For IW = 1 To Model_W

                PositX = 0
                For IH = 1 To Model_H
                    If IH Mod 2 = 0 Then
                        PositX = PositX + (singModel_Hd - UseCommon_distance) + Gap_H
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup2").Duplicate
                        S1.Move(PositX, PositY)
                        S1.OrderToFront()
                        S1.Name = "Dstr_BoxTM_Line_W" & ICount
                    Else
                        ' The first cell is the template itself, so it is not duplicated.
                        If IH = 1 And IW = 1 Then
                        Else
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate

                            If IH = 1 Then
                                PositX = 0
                            Else
                                If RadioStyls1.Checked = True And ChkMale_Female.Checked = True Then
                                    PositX = PositX + singModel_Hd + TonMoveSize + Gap_H - Male_Famale
                                Else
                                    PositX = PositX + singModel_Hd + TonMoveSize + Gap_H
                                End If
                            End If

                            S1.Move(PositX, PositY)

                            S1.OrderToFront()
                            S1.Name = "Dstr_BoxTM_Line_W" & ICount
                        End If

                    End If



                Next
                PositY = PositY + SingModel_Wd + Gap_W
            Next

            If Model_H > 1 Then
                Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup2").Delete()
            Else
            End If
        Else

            ' Without change-side, the second template is a 180° copy of the already turned first
            ' one, renamed Dstr_BoxGroup2. It is made only when there is more than one row.
            If Model_H > 1 Then
                S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                S1.Rotate(180.0)
                S1.Name = "Dstr_BoxGroup2"
            End If

            Dim PositX As Single = 0, PositY As Single = 0
            PositY = 0
            For IW = 1 To Model_W

                PositX = 0
                For IH = 1 To Model_H
                    If IH Mod 2 = 0 Then
                        ' Even rows step by the height less the shared band plus TonMoveSize. They
                        ' then shift along y by SL − InsertSize for left paste or SL + InsertSize
                        ' otherwise.
                        PositX = PositX + (singModel_Hd - UseCommon_distance) + Gap_H + TonMoveSize
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup2").Duplicate
                        If CheckBoxChangeSide.Checked = True Then
                            S1.Move(PositX, PositY + (mod_DrawStar1.SL - InsertSize))
                        Else
                            If PastLeft_Check.Checked = True Then
                                S1.Move(PositX, PositY + (mod_DrawStar1.SL - InsertSize))
                            Else
                                S1.Move(PositX, PositY + (mod_DrawStar1.SL + InsertSize))
                            End If
                        End If
                        S1.OrderToFront()
                        S1.Name = "Dstr_BoxTM_Line_W" & ICount
                    Else
                        If IH = 1 And IW = 1 Then
                        Else
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate

                            If IH = 1 Then
                                PositX = 0
                            Else
                                If RadioStyls1.Checked = True And ChkMale_Female.Checked = True Then
                                    PositX = PositX + singModel_Hd + Gap_H - Male_Famale
                                Else
                                    PositX = PositX + singModel_Hd + Gap_H
                                End If
                            End If

                            S1.Move(PositX, PositY)

                            S1.OrderToFront()
                            S1.Name = "Dstr_BoxTM_Line_W" & ICount
                        End If

                    End If


                Next
                PositY = PositY + SingModel_Wd + Gap_W
            Next
            If Model_H > 1 Then Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup2").Delete()
        End If
    End Sub
#End Region


#Region "繪製內線"
    ''' <summary>
    ''' Draws the fold lines of the die built by 插底糊底盒1 into a fresh curve, saved as Dstr_Boxk_Line
    ''' with outline colour 1. It must run after Ax/Ay and the KLineX slots are filled, and before
    ''' the selection that groups the die.
    ''' </summary>
    Sub k線()
        crv = Draw.ActiveDocument.CreateCurve


        ' Zero-length placeholder; its curve is replaced by crv at the end, so the starting point
        ' does not matter.
        sX = Draw.ActiveLayer.CreateLineSegment(Cx(1), Cy(1), Cx(1), Cy(1))


        ' Lid hinge along the top edge of the first panel, from Ax(1) to Ax(7).
        Cx(1) = Ax(1) : Cy(1) = Ay(1)
        Cx(2) = Ax(7) : Cy(2) = Cy(1)
        LineGO1(Cx, Cy, 1, 2, 1)

        Cx(3) = Ax(8) : Cy(3) = Ay(8)
        Cx(4) = Ax(12) : Cy(4) = Ay(12)
        ' Ear folds come from the KLineX slots, not from Cx(3)–Cx(6).
        LineGO1(KLineX, KLINEY, 10, 11, 1)

        Cx(5) = Ax(15) : Cy(5) = Ay(15)
        Cx(6) = Ax(19) : Cy(6) = Cy(5)
        LineGO1(KLineX, KLINEY, 12, 13, 1)

        ' Lower-edge folds at Ay(1) − SH, one per panel. The first runs from B_Size inside Ax(1)
        ' to B_Size short of Ax(7), and the second ends B_Size short of Ax(13).
        Cx(7) = Ax(56) : Cy(7) = Ay(56)
        Cx(8) = Ax(47) : Cy(8) = Cy(7)
        LineGO1(Cx, Cy, 7, 8, 1)

        Cx(9) = Ax(45) : Cy(9) = Ay(45)
        Cx(10) = Ax(40) : Cy(10) = Cy(9)
        LineGO1(Cx, Cy, 9, 10, 1)


        Cx(11) = Ax(38) : Cy(11) = Ay(38)
        Cx(12) = Ax(31) : Cy(12) = Cy(11)
        LineGO1(Cx, Cy, 11, 12, 1)

        Cx(13) = Ax(30) : Cy(13) = Ay(30)
        Cx(14) = Ax(24) : Cy(14) = Cy(13)
        LineGO1(Cx, Cy, 13, 14, 1)

        ' Lid points 1–4 and tongue points 5–8 with the tongue option; otherwise only the lid pair
        ' 1–2.
        If TongBuckChkBox.Checked = True Then
            LineGO1(KLineX, KLINEY, 1, 2, 1)
            LineGO1(KLineX, KLINEY, 3, 4, 1)
            LineGO1(KLineX, KLINEY, 5, 6, 1)
            LineGO1(KLineX, KLINEY, 7, 8, 1)
        Else
            LineGO1(KLineX, KLINEY, 1, 2, 1)
        End If


        ' Vertical panel folds at Ax(7), Ax(13) and Ax(14), each SH tall.
        Cx(15) = Ax(7) : Cy(15) = Ay(7)
        Cx(16) = Ax(46) : Cy(16) = Ay(46)
        LineGO1(Cx, Cy, 15, 16, 1)

        Cx(17) = Ax(13) : Cy(17) = Ay(13)
        Cx(18) = Ax(39) : Cy(18) = Ay(39)
        LineGO1(Cx, Cy, 17, 18, 1)

        Cx(19) = Ax(14) : Cy(19) = Ay(14)
        Cx(20) = Ax(30) : Cy(20) = Ay(30)
        LineGO1(Cx, Cy, 19, 20, 1)

        ' Fold between the body and the paste flap: at Ax(1) for left paste, otherwise at Ax(20)
        ' starting Yb below the top.
        If PastLeft_Check.Checked = True Then
            Cx(21) = Ax(1) : Cy(21) = Ay(1)
            Cx(22) = Ax(57) : Cy(22) = Ay(57)
            LineGO1(Cx, Cy, 21, 22, 1)
        Else
            Cx(21) = Ax(20) : Cy(21) = Ay(20) - Yb
            Cx(22) = Ax(23) : Cy(22) = Ay(23)
            LineGO1(Cx, Cy, 21, 22, 1)
        End If

        ' Glued-bottom folds are drawn only for style 2, from slots 15–18 filled by 糊底底片.
        If RadioStyls2.Checked = True Then
            LineGO1(KLineX, KLINEY, 15, 16, 1)
            LineGO1(KLineX, KLINEY, 17, 18, 1)
        Else
        End If

        sX.Curve.CopyAssign(crv)

        sX.Fill.ApplyNoFill() '定填色 
        sX.Name = "Dstr_Boxk_Line"
        SetOutLineColor(1, sX)
    End Sub

    ''' <summary>
    ''' Fold lines for the change-side die, following the same pattern as k線. The top fold covers
    ''' the lid panel from Ax(7) to Ax(13). Lower folds run from B_Size inside Ax(1) to Ax(7), then
    ''' Ax(7) to Ax(13), then the last two panels. Vertical folds sit at Ax(7), Ax(13) and Ax(15),
    ''' and the paste-side test is reversed.
    ''' </summary>
    Sub K線1()
        crv = Draw.ActiveDocument.CreateCurve


        sX = Draw.ActiveLayer.CreateLineSegment(Cx(1), Cy(1), Cx(1), Cy(1))


        Cx(1) = Ax(13) : Cy(1) = Ay(1)
        Cx(2) = Ax(7) : Cy(2) = Cy(1)
        LineGO1(Cx, Cy, 1, 2, 1)

        Cx(3) = Ax(8) : Cy(3) = Ay(8)
        Cx(4) = Ax(12) : Cy(4) = Ay(12)
        LineGO1(KLineX, KLINEY, 10, 11, 1)

        Cx(5) = Ax(15) : Cy(5) = Ay(15)
        Cx(6) = Ax(19) : Cy(6) = Cy(5)
        LineGO1(KLineX, KLINEY, 12, 13, 1)

        Cx(7) = Ax(56) : Cy(7) = Ay(56)
        Cx(8) = Ax(7) : Cy(8) = Cy(7)
        LineGO1(Cx, Cy, 7, 8, 1)

        Cx(9) = Cx(8) : Cy(9) = Cy(8)
        Cx(10) = Ax(13) : Cy(10) = Cy(9)
        LineGO1(Cx, Cy, 9, 10, 1)

        Cx(11) = Ax(38) : Cy(11) = Ay(38)
        Cx(12) = Ax(31) : Cy(12) = Cy(11)
        LineGO1(Cx, Cy, 11, 12, 1)

        Cx(13) = Ax(30) : Cy(13) = Ay(30)
        Cx(14) = Ax(24) : Cy(14) = Cy(13)
        LineGO1(Cx, Cy, 13, 14, 1)

        If TongBuckChkBox.Checked = True Then
            LineGO1(KLineX, KLINEY, 1, 2, 1)
            LineGO1(KLineX, KLINEY, 3, 4, 1)
            LineGO1(KLineX, KLINEY, 5, 6, 1)
            LineGO1(KLineX, KLINEY, 7, 8, 1)
        Else
            LineGO1(KLineX, KLINEY, 1, 2, 1)
        End If


        Cx(15) = Ax(7) : Cy(15) = Ay(7)
        Cx(16) = Ax(7) : Cy(16) = Ay(46)
        LineGO1(Cx, Cy, 15, 16, 1)

        Cx(17) = Ax(13) : Cy(17) = Ay(13)
        Cx(18) = Ax(39) : Cy(18) = Ay(39)
        LineGO1(Cx, Cy, 17, 18, 1)

        Cx(19) = Ax(15) : Cy(19) = Ay(15)
        Cx(20) = Ax(30) : Cy(20) = Ay(30)
        LineGO1(Cx, Cy, 19, 20, 1)

        If Not PastLeft_Check.Checked = True Then
            Cx(21) = Ax(1) : Cy(21) = Ay(1)
            Cx(22) = Ax(57) : Cy(22) = Ay(57)
            LineGO1(Cx, Cy, 21, 22, 1)
        Else
            Cx(21) = Ax(20) : Cy(21) = Ay(20) - Yb
            Cx(22) = Ax(23) : Cy(22) = Ay(23)
            LineGO1(Cx, Cy, 21, 22, 1)
        End If

        If RadioStyls2.Checked = True Then
            LineGO1(KLineX, KLINEY, 15, 16, 1)
            LineGO1(KLineX, KLINEY, 17, 18, 1)
        Else
        End If

        sX.Curve.CopyAssign(crv)

        sX.Fill.ApplyNoFill() '定填色 
        sX.Name = "Dstr_Boxk_Line"
        SetOutLineColor(1, sX)
    End Sub
#End Region

End Class
