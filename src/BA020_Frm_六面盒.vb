''' <summary>
''' Sizes a six-sided box with one tuck flap and draws its die-cut layout in CorelDRAW, repeated
''' across a printing sheet. 計算A turns the form's entries into single-box and sheet sizes, and for
''' the estimate a sheet count split into 500-sheet lots. It fills the class fields that the drawing
''' methods read. 開始繪製 steps through the tabs and on the last one calls 繪製盒型, which reruns 計算A,
''' sizes the page and has 六面盒 build one cut outline and, through K線, its fold lines, then groups
''' them. That group is copied across the sheet by 拼版, or by 拼版轉向 when 計算A swapped width and height.
''' </summary>
Public Class BA020_Frm_六面盒
#Region "六面盒 單尖"
    Dim InsertSize As Single '插舌尺寸
    ''' <summary>
    ''' Corner points of the cut outline in 六面盒; indices 0 to 36 are set there, and K線 reads them
    ''' again for the fold lines.
    ''' </summary>
    Dim AX(50) As Single
    Dim AY(50) As Single
    Dim PLY As Single
    Dim H1 As Single
    Dim R As Single
    ''' <summary>
    ''' End points of fold-line segments, taken in pairs from AX/AY by K線.
    ''' </summary>
    Dim KLineX(30) As Single '線座標
    Dim KLineY(30) As Single
    ''' <summary>
    ''' Drawing origin of the outline, set by 計算A so that the leftmost tab edge lands exactly at the
    ''' paper margin.
    ''' </summary>
    Dim MoveX As Single
    Dim MoveY As Single
    Dim SideSize As Single = 1.5 '邊套皮

    Dim wid_size As Single '總寬度
    Dim heig_size As Single '總高度
    Dim TonMoveSize As Single '統切距離
    Dim Gap_W As Single '間隔寬度
    Dim Gap_H As Single '間隔高度
    Dim AppraiseNumber As Long '目的數 '估價數
    ''' <summary>
    ''' Set by 計算A when the layout came out taller than wide and the two were swapped; 繪製盒型 then
    ''' lays out with 拼版轉向 instead of 拼版.
    ''' </summary>
    Dim TurnTo_Flage As Boolean  '將寬高移位

    Dim SingModel_Wd As Single '單模寬度
    Dim singModel_Hd As Single = 0 '單模高度

    ''' <summary>
    ''' Width by which neighbouring columns overlap: one side panel plus its tab, SH plus
    ''' InsertSize.
    ''' </summary>
    Dim UseCommon_distance As Single '共用距離
    Dim Paper_Gap As Single '紙張邊套
    Dim Grip_Size As Single '夾口尺寸

    Dim Model_W, Model_H As Integer '拼版 寬  高
    Dim TomSize As Single '統切尺寸
    Dim modl As Integer
    Dim ModpW(230) As Single
    Dim ModpH(230) As Single
    Dim Modw(230) As Integer
    Dim ModH(230) As Integer
    Dim Totalmod As Integer = 0
    Dim TotalAre As Double = 0
    Dim LinCount As Single
    Dim PaperCount As Single
    Dim Lin2(230) As Single
    Dim Paper2(230) As Single
    ''' <summary>
    ''' Returns boxes per sheet, Model_W times Model_H; Model_W1 and Model_H1 go into Integer
    ''' fields, so fractions are rounded. With isPicture False it also writes the sheet size in the
    ''' chosen print unit to pmw and pmh, and the sheet counts to LIN1, PAPER1 and the labels. With
    ''' True those ByRef values are left as passed.
    ''' </summary>
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer
        '計算出 目的數  台數 料數
        If InitFlage = False Then Exit Function
        '將資料重新載入
        mod_DrawStar1.SW = Val(txt_SizeRL.Text) / 10  '寬度            
        mod_DrawStar1.SH = Val(txt_SizeHieght.Text) / 10 '高度
        mod_DrawStar1.SL = Val(txt_SizeDep.Text) / 10 '深度
        Paper_Gap = Val(txtPaper_Gap.Text) / 10
        Select Case bLabPrintUnit
            Case My.Resources.公分
                ' The grip is entered in the print unit rather than millimetres, so it is only
                ' converted, not divided by 10; with any other unit it keeps its last value.
                Grip_Size = Val(txtGrip_Size.Text)
            Case My.Resources.吋
                Grip_Size = mod_單位轉換.英吋轉公分(Val(txtGrip_Size.Text), 3)
            Case My.Resources.寸
                Grip_Size = mod_單位轉換.台寸轉公分(Val(txtGrip_Size.Text), 3)
        End Select
        Model_W = Model_W1 '紙張要印出的模
        Model_H = Model_H1 '長邊 對開機情況下
        Gap_W = Val(txtGap_W.Text) / 10 '間隔
        Gap_H = Val(txtGap_H.Text) / 10 '高度
        AppraiseNumber = Val(txtAppraiseNumber.Text) '取得估價數量

        ' H1 is half the box height: the bottom panel is drawn in two H1 steps so that a fold line
        ' can run through its middle at AY(1).
        H1 = mod_DrawStar1.SH / 2
        PLY = 0.1
        InsertSize = mainModule.取得糊邊尺寸(mod_DrawStar1.SH) '取得糊邊尺寸
        ' Tab corners are rounded with a radius of one third of the tab size.
        R = (InsertSize) / 3
        UseCommon_distance = mod_DrawStar1.SH + InsertSize
        ' Across, one box is the SL-wide front between two sides, each SH plus a tab of
        ' InsertSize; upward it is two SH and two SW panels plus the InsertSize tuck flap, as the
        ' points in 六面盒 trace.
        SingModel_Wd = mod_DrawStar1.SL + ((mod_DrawStar1.SH + InsertSize) * 2) '單模寬度
        singModel_Hd = ((mod_DrawStar1.SW + mod_DrawStar1.SH) * 2) + InsertSize '單模高度
        ' Neighbouring columns share UseCommon_distance (SH plus InsertSize). Each column after
        ' the first adds SingModel_Wd less that overlap, plus one gap. With SL=15, SH=5 and
        ' Model_W=3 this is 3*(25+2*InsertSize) - 2*(5+InsertSize) + 2*Gap_W.
        wid_size = (SingModel_Wd * Model_W) + (Gap_W * (Model_W - 1)) - (UseCommon_distance * (Model_W - 1)) ' 需算出單模高度
        If Model_W > 1 Then
            ' 拼版 raises every even column by SH/2, so more than one column needs that much extra
            ' height.
            heig_size = (singModel_Hd * Model_H) + (Gap_H * (Model_H - 1)) + mod_DrawStar1.SH / 2 ' 需算出單模高度
        Else
            heig_size = (singModel_Hd * Model_H) + (Gap_H * (Model_H - 1)) ' 需算出單模高度
        End If

        Dim tmp As Single
        ' Keeps the longer side as the page width: 60 by 45 stays as it is, while 45 by 60 becomes
        ' 60 by 45 with the flag set.
        If heig_size > wid_size Then
            tmp = heig_size
            heig_size = wid_size
            wid_size = tmp
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If
        MoveY = 0 + Paper_Gap
        ' The outline reaches SH plus InsertSize to the left of AX(0) (side panel, then tab), so
        ' starting here puts its leftmost edge at Paper_Gap.
        MoveX = mod_DrawStar1.SH + InsertSize + Paper_Gap
        wid_size = wid_size + (Paper_Gap * 2) '加上紙張邊套
        ' Adds the margin at one edge plus 0.5, then the grip; ticking ChkTonToGrp takes the 0.5
        ' off again.
        heig_size = heig_size + Paper_Gap + 0.5
        heig_size = heig_size + Grip_Size '夾口尺寸
        If ChkTonToGrp.Checked Then heig_size = heig_size - 0.5
        If isPicture = False Then
            pmw = wid_size
            pmh = heig_size

            Select Case bLabPrintUnit
                Case My.Resources.公分
                    pmw = wid_size
                    pmh = heig_size
                Case My.Resources.吋
                    pmw = 公分轉英吋(wid_size, 3)
                    pmh = 公分轉英吋(heig_size, 3)
                Case My.Resources.寸
                    pmw = 公分轉台寸(wid_size, 3)
                    pmh = 公分轉台寸(heig_size, 3)
                Case Else
                    pmw = 公分轉台寸(wid_size, 3)
                    pmh = 公分轉台寸(heig_size, 3)
            End Select
            Dim 張數 As Double
            ' Any fraction of a sheet rounds up: 100.04 becomes 101, and 1000/3 = 333.33 becomes
            ' 334.
            張數 = AppraiseNumber / (Model_W * Model_H) '取片數 計算組數'進位10 20 30 40 50進位
            If 張數 <> Int(張數) Then 張數 = Int(張數) + 1
            ' Splits the sheet count into full 500-sheet lots and a remainder: 1234 sheets give 2
            ' lots and 234, 500 gives 1 and 0, and 499 gives 0 and 499.
            LabPaper.Text = Int(張數 Mod 500)
            If 張數 >= 500 Then
                labLin.Text = (張數 - Val(LabPaper.Text)) / 500
            Else
                labLin.Text = 0
            End If
            LIN1 = Val(labLin.Text)
            PAPER1 = Val(LabPaper.Text)

        End If
        Return Model_W * Model_H

    End Function
    ''' <summary>
    ''' Builds the flat cut outline point by point from MoveX and MoveY, appending each segment and
    ''' corner to crv through LineGO1, 三角形, LeftRadianNew and 標準圓弧, then copies the result into one
    ''' shape. K線 then adds the fold lines from the same points, and both shapes are grouped as
    ''' Dstr_BoxGroup, the shape that 拼版 and 拼版轉向 duplicate.
    ''' </summary>
    Sub 六面盒()
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
        crv = Draw.ActiveDocument.CreateCurve
        ' Placeholder shape on the active layer; crv replaces its geometry at the end, so the
        ' point it is created at does not matter.
        sX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        AX(0) = MoveX
        AY(0) = MoveY
        AX(1) = AX(0)
        AY(1) = AY(0) + H1
        AX(2) = AX(1)
        AY(2) = AY(1) + H1
        AX(3) = AX(2) - SH / 2
        AY(3) = AY(2) - SH / 2
        AX(4) = AX(2) - SH
        AY(4) = AY(2)
        Call LineGO1(AX, AY, 0, 2, 1)
        Call 三角形(AX(4), AY(4), SH, 1)
        ' Left tab: InsertSize-R to the left, a corner of radius R, up SW less both corners, then
        ' a second corner and back, so it spans exactly SW from AY(4) to AY(9).
        AX(5) = AX(4) - (InsertSize - R)
        AY(5) = AY(4)
        AX(6) = AX(5) - R
        AY(6) = AY(5) + R
        AX(7) = AX(6)
        AY(7) = AY(6) + SW - (R * 2)
        AX(8) = AX(7) + R
        AY(8) = AY(7) + R
        AX(9) = AX(4)
        AY(9) = AY(8)
        AX(10) = AX(9) + SH / 2
        AY(10) = AY(9) + SH / 2
        AX(11) = AX(2)
        AY(11) = AY(9)

        ' From AX(11) upward: SH in two H1 steps with a fold at AY(12), then SW, then the tuck
        ' flap, which is narrowed by 0.5 at each side, InsertSize tall and SL across in total.
        AX(12) = AX(11)
        AY(12) = AY(11) + H1
        AX(13) = AX(11)
        AY(13) = AY(11) + SH
        AX(14) = AX(13)
        AY(14) = AY(13)

        AX(15) = AX(13)
        AY(15) = AY(13)

        AX(16) = AX(15)
        AY(16) = AY(15) + SW

        AX(17) = AX(16) + 0.5
        AY(17) = AY(16) + InsertSize

        AX(18) = AX(17) + SL - 1
        AY(18) = AY(17)


        AX(19) = AX(18) + 0.5
        AY(19) = AY(16)

        AX(20) = AX(19)
        AY(20) = AY(19)

        AX(21) = AX(19)
        AY(21) = AY(19)


        ' The right side mirrors the left: down the same SH, and from AX(24) a tab of the same
        ' shape to the right.
        AX(22) = AX(19)
        AY(22) = AY(13)
        AX(23) = AX(22)
        AY(23) = AY(22) - H1
        AX(24) = AX(23)
        AY(24) = AY(23) - H1
        AX(25) = AX(24) + SH / 2
        AY(25) = AY(24) + SH / 2
        AX(26) = AX(24) + SH
        AY(26) = AY(24)
        AX(27) = AX(26) + (InsertSize - R)
        AY(27) = AY(26)
        AX(28) = AX(27) + R
        AY(28) = AY(27) - R

        AX(29) = AX(28)
        AY(29) = AY(28) - (SW - (R * 2))
        AX(30) = AX(29) - R
        AY(30) = AY(29) - R
        AX(31) = AX(26)
        AY(31) = AY(30)
        AX(32) = AX(31) - SH / 2
        AY(32) = AY(31) - SH / 2
        AX(33) = AX(24)
        AY(33) = AY(31)

        ' Points 34 to 36 run back down to the start, closing the outline.
        AX(34) = AX(33)
        AY(34) = AY(1)
        AX(35) = AX(33)
        AY(35) = AY(0)
        AX(36) = AX(0)
        AY(36) = AY(0)

        Call LineGO1(AX, AY, 4, 5, 0)
        Call LeftRadianNew(AX(5), AY(5), R, R, 3, 0)

        Call LineGO1(AX, AY, 6, 7, 0)

        Call LeftRadianNew(AX(7), AY(7), R, R, 0, 0)

        Call LineGO1(AX, AY, 8, 9, 0)
        Call 三角形(AX(9), AY(9), SH, 0)

        Call LineGO1(AX, AY, 11, 24, 0)
        Call 三角形(AX(24), AY(24), SH, 0)

        Call LineGO1(AX, AY, 26, 27, 0)

        Call LeftRadianNew(AX(27), AY(27), R, R, 1, 0)
        Call LineGO1(AX, AY, 28, 29, 0)
        Call 標準圓弧(AX(29), AY(29), R, 2)
        Call LineGO1(AX, AY, 30, 31, 0)

        Call 三角形(AX(33), AY(33), SH, 1)
        Call LineGO1(AX, AY, 33, 36, 0)
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        sX.Name = "Dstr_BoxTM_Line"
        sX.Selected = True
        Call SetOutLineColor(0, sX)

        ' Must come after the outline points above, since K線 takes its fold ends from AX and AY.
        K線()
        '-------------------群組
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()

    End Sub
    ''' <summary>
    ''' Draws the fold lines as one shape named Dstr_Boxk_Line with outline colour 1, where the cut
    ''' uses 0. Horizontal folds run at AY(1), AY(2), AY(11), AY(12), AY(13) and AY(16), and
    ''' vertical ones at both edges of each side panel. Only the pairs passed to LineGO1 are drawn.
    ''' </summary>
    Sub K線()
        crv = Draw.ActiveDocument.CreateCurve
        sX = Draw.ActiveLayer.CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        KLineX(1) = AX(16)
        KLineY(1) = AY(16)
        KLineX(2) = AX(19)
        KLineY(2) = AY(19)
        Call LineGO1(KLineX, KLineY, 1, 2, 1)
        KLineX(3) = AX(13)
        KLineY(3) = AY(13)
        KLineX(4) = AX(22)
        KLineY(4) = AY(22)
        Call LineGO1(KLineX, KLineY, 3, 4, 1)
        KLineX(5) = AX(12)
        KLineY(5) = AY(12)
        KLineX(6) = AX(23)
        KLineY(6) = AY(23)
        Call LineGO1(KLineX, KLineY, 5, 6, 1)
        KLineX(7) = AX(11)
        KLineY(7) = AY(11)
        KLineX(8) = AX(24)
        KLineY(8) = AY(24)
        Call LineGO1(KLineX, KLineY, 7, 8, 1)

        KLineX(9) = AX(9)
        KLineY(9) = AY(9)
        KLineX(10) = AX(11)
        KLineY(10) = AY(11)

        KLineX(11) = AX(24)
        KLineY(11) = AY(24)
        KLineX(12) = AX(26)
        KLineY(12) = AY(26)
        KLineX(13) = AX(4)
        KLineY(13) = AY(4)
        KLineX(14) = AX(2)
        KLineY(14) = AY(2)
        KLineX(15) = AX(2)
        KLineY(15) = AY(2)
        KLineX(16) = AX(33)
        KLineY(16) = AY(33)
        Call LineGO1(KLineX, KLineY, 15, 16, 1)
        KLineX(17) = AX(33)
        KLineY(17) = AY(33)

        KLineX(18) = AX(31)
        KLineY(18) = AY(31)

        KLineX(19) = AX(1)
        KLineY(19) = AY(1)

        KLineX(20) = AX(34)
        KLineY(20) = AY(34)
        Call LineGO1(KLineX, KLineY, 19, 20, 1)

        KLineX(21) = AX(9)
        KLineY(21) = AY(9)
        KLineX(22) = AX(4)
        KLineY(22) = AY(4)
        Call LineGO1(KLineX, KLineY, 21, 22, 1)
        KLineX(23) = AX(11)
        KLineY(23) = AY(11)
        KLineX(24) = AX(2)
        KLineY(24) = AY(2)
        Call LineGO1(KLineX, KLineY, 23, 24, 1)
        KLineX(25) = AX(24)
        KLineY(25) = AY(24)
        KLineX(26) = AX(33)
        KLineY(26) = AY(33)
        Call LineGO1(KLineX, KLineY, 25, 26, 1)
        KLineX(27) = AX(26)
        KLineY(27) = AY(26)
        KLineX(28) = AX(31)
        KLineY(28) = AY(31)
        Call LineGO1(KLineX, KLineY, 27, 28, 1)

        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        sX.Name = "Dstr_Boxk_Line"
        sX.Selected = True
        Call SetOutLineColor(1, sX)
    End Sub
    ''' <summary>
    ''' Places Model_W columns of Model_H boxes. Move shifts each duplicate from where the original
    ''' group lies, so MX and MY1 are offsets from it, and the original stays as the first box of
    ''' the first column. With three columns the last one sits 2*(SingModel_Wd + Gap_W -
    ''' UseCommon_distance) to the right, matching wid_size in 計算A.
    ''' </summary>
    Public Sub 拼版()
        Dim xx, yy, Md As Integer
        Dim MX, MY1 As Single
        MX = 0
        MY1 = 0
        For Md = 1 To Model_W

            If Md = 1 And xx = 1 Then
                MX = 0
            ElseIf Md = 1 Then
                MX = 0
            Else
                If Md Mod 2 = 0 Then
                    MX = MX + SingModel_Wd + Gap_W - UseCommon_distance
                Else
                    MX = MX + SingModel_Wd + Gap_W - UseCommon_distance
                End If
            End If
            ' Even columns are turned 180 degrees and raised by SH/2; 計算A allows for this extra
            ' SH/2 of height.
            If Md Mod 2 = 0 Then
                MY1 = mod_DrawStar1.SH / 2
            Else
                MY1 = 0
            End If

            For xx = 1 To Model_H


                If xx = 1 Then
                    If Md > 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & yy
                        If Md Mod 2 = 0 Then
                            S1.Rotate(180.0)
                        End If
                        S1.Move(MX, MY1)
                    End If
                Else
                    ' Each further row rises by one box height plus Gap_H.
                    MY1 = MY1 + singModel_Hd + Gap_H
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & yy
                    If Md Mod 2 = 0 Then
                        S1.Rotate(180.0)
                    End If
                    S1.Move(MX, MY1)
                End If
            Next xx
        Next Md

    End Sub


    ''' <summary>
    ''' Layout used when 計算A swapped the sheet sides: the original group is turned -90 degrees, then
    ''' columns are stacked upward and rows run to the right, with the same steps, overlap and
    ''' 180-degree turn of even columns as in 拼版.
    ''' </summary>
    Public Sub 拼版轉向()

        Dim MY1, MX As Single
        Dim xx, yy As Integer
        MY1 = 0 '
        MX = 0
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        S1.Rotate(-90.0)
        ' For a turn about the shape's centre, width and height trade places, and shifting by half
        ' their difference on each axis puts the lower-left corner back: with Hd 40 and Wd 30 it
        ' moves by 5 and -5.
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)

        For yy = 1 To Model_W

            If yy = 1 Then
                MX = 0
                MY1 = 0
            Else
                MY1 = MY1 + SingModel_Wd - UseCommon_distance + Gap_W
            End If
            If yy Mod 2 = 0 Then
                ' Even columns start SH/2 to the right, the turned counterpart of the upward shift
                ' in 拼版.
                MX = mod_DrawStar1.SH / 2
            Else
                MX = 0
            End If
            For xx = 1 To Model_H
                If xx = 1 Then
                    If yy <> 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & xx
                        If yy Mod 2 = 0 Then
                            S1.Rotate(180)
                        End If
                        If xx > 1 Then MX = MX + singModel_Hd + Gap_H
                        S1.Move(MX, MY1)
                    End If
                Else
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & xx
                    If yy Mod 2 = 0 Then
                        S1.Rotate(180)
                    End If
                    If xx > 1 Then MX = MX + singModel_Hd + Gap_H
                    S1.Move(MX, MY1)
                End If
            Next
        Next yy
    End Sub

    ''' <summary>
    ''' Wizard button: the first two presses move on to the next tab and rerun 分析, and on the last
    ''' tab it draws.
    ''' </summary>
    Public Overrides Sub 開始繪製()
        Select Case TabControl1.SelectedIndex
            Case 0
                TabControl1.SelectedIndex = 1
                ButtonNext.Text = My.Resources.下一步
                分析()
            Case 1
                TabControl1.SelectedIndex = 2
                ButtonNext.Text = My.Resources.繪製稿件
                分析()
            Case 2
                Call 繪製盒型()
        End Select
    End Sub
    Public Sub 繪製盒型()
        Try
            ' Stops quietly when CorelDRAW cannot be opened.
            If OpenCorelDraw() = False Then Exit Sub
            Me.WindowState = FormWindowState.Minimized
            Dim pW, pH As Single
            pW = 0
            pH = 0
            ' Recomputes sheet size, offsets and single-box sizes from the current entries, which
            ' the page size, outline and layout below all read. pW and pH stay 0 because isPicture
            ' is True.
            Call 計算A(Val(labModel_W.Text), Val(labModel_H.Text), pW, pH, LinCount, PaperCount, True)
            SetNewPage()
            寫說明文字(0.3, -1, mod_DrawStar1.SL * 10 & " X " & mod_DrawStar1.SW * 10 & " X " & mod_DrawStar1.SH * 10 & "mm  紙大: " & Val(LabPaperWd.Text) & " X " & Val(LabPaperHd.Text) & Me.comPaperUnit.Text)

            ' The page takes the sheet size from 計算A, margin and grip included.
            DOC1.MasterPage.SetSize(wid_size, heig_size)

            六面盒()
            ' The outline has to exist first, since both layouts duplicate Dstr_BoxGroup.
            If TurnTo_Flage = True Then 拼版轉向() Else 拼版()
            全螢幕預覽()
        Catch ex As Exception
            ' Any drawing failure is shown in a message box rather than thrown, and the form stays
            ' minimized.
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Default box of 100 by 150 by 50 mm. InitFlage must be set before 分析, because 計算A does
    ''' nothing while it is False.
    ''' </summary>
    Private Sub BA020_Frm_六面盒_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txt_SizeRL.Text = 100
        txt_SizeDep.Text = 150
        txt_SizeHieght.Text = 50
        GroupBox7.Visible = False
        GroupBoxStyle.Visible = False
        GroupBoxEarStyle.Visible = False
        Me.Text = My.Resources.六面盒
        PictureBox1.Image = My.Resources.六面盒平面圖
        InitFlage = True
        分析()
    End Sub

#End Region
End Class
