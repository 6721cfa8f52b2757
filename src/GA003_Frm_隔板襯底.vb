''' <summary>
''' Draws the flat layout of one lining piece in CorelDraw, then tiles copies of it onto a sheet
''' sized to hold them. 開始繪製 checks the sizes and opens CorelDraw. It then calls 計算A, which fills
''' the shared fields (A, B, C, piece and page size, Movex/Movey, TurnTo_Flage). Next it creates a
''' centimetre document of that page size and calls 格板襯底, which draws the cut outline and fold lines
''' and groups them as "Dstr_BoxGroup". One of the two tilers then duplicates that group by name.
''' 計算A must run before the drawing methods because they only read fields it sets.
''' </summary>
Public Class GA003_Frm_隔板襯底

    Dim lr1
    Dim X As Single
    Dim Y As Single
    Dim BX(20) As Single
    Dim BY(20) As Single
    Dim Ax(30) As Single
    Dim Ay(30) As Single
    Dim A As Single
    Dim B As Single
    Dim SH As Single
    Dim sh1 As Single
    Dim C As Single

    Dim SL As Single
    Dim SL1 As Single
    Dim B_Size As Single    'B_Size 長度
    Dim Sw As Single
    Dim Wid_size As Single
    Dim Heig_size As Single
    Dim Movey As Single
    Dim Movex As Single
    Dim TonMoveSize As Single
    Dim Gap_W As Single
    Dim Gap_H As Single
    Dim AppraiseNumber As Long
    Dim TurnTo_Flage As Boolean
    Dim SingModel_Wd As Single
    Dim singModel_Hd As Single
    Dim UseCommon_distance As Single
    Dim Paper_Gap As Single
    Dim Grip_Size As Single
    Dim Model_W As Integer
    Dim Model_H As Integer
    Dim TomSize As Single

    Dim modl As Integer
    Dim ModpW(230) As Single
    Dim ModpH(230) As Single
    Dim Modw(230) As Integer
    Dim ModH(230) As Integer
    Dim Totalmod As Integer = 0 'TOTAL MODEL
    Dim TotalAre As Double = 0

    Dim Lin1 As Single
    Dim Paper1 As Single
    Dim Lin2(230) As Single
    Dim Paper2(230) As Single

    Public Overrides Sub 開始繪製()
        Dim doc
        Try
            ' Inputs are millimetres; dividing by 10 gives centimetres, the unit the document is
            ' set to below.
            SH = Val(Me.txt_SizeHieght.Text) / 10
            sh1 = Val(Me.TextBoxSR.Text) / 10
            ' The inner height must be at least 1 cm below the outer height: outer 80 and inner 75
            ' give 0.5 and stop here, while the defaults 80 and 60 give 2 and pass.
            If SH - sh1 < 1 Then
                MsgBox(My.Resources.裡面的高度)
                Exit Sub
            End If

            SL1 = Val(Me.TextBoxSL.Text) / 10
            SL = Val(Me.txt_SizeDep.Text) / 10
            If SL - SL1 < 1 Then
                MsgBox(My.Resources.裡面的深度)
                Exit Sub
            End If
            ' The same 1 cm rule applies to width, computed from the raw millimetre fields before
            ' dividing.
            If (Val(Me.txt_SizeRL.Text) - Val(Me.TextBoxSW.Text)) / 10 < 1 Then
                MsgBox(My.Resources.裡面的寬度)
                Exit Sub
            End If

            If OpenCorelDraw() = False Then Exit Sub

            Dim pmw As Single = 0
            Dim pmh As Single = 0
            Me.WindowState = FormWindowState.Minimized '視窗最小化

            計算A(Val(Me.labModel_W.Text), Val(Me.labModel_H.Text), pmw, pmh, Lin1, Paper1, True)

            ' 計算A has just filled the page size, offsets and TurnTo_Flage used from here on, so it
            ' must stay before this block.
            Draw.Unit = cdrCentimeter '設定單位
            '==========
            doc = Draw.CreateDocument
            doc.Unit = cdrCentimeter
            ' This page size is already padded with paper gap and grip, and swapped to landscape
            ' when TurnTo_Flage is set.
            doc.MasterPage.SetSize(Wid_size, Heig_size)
            '=========繪製底層
            lr1 = doc.Pages(1).CreateLayer(My.Resources.尺寸台紙)
            寫說明文字(0.3, -1, SL * 10 & " X " & Sw * 10 & " X " & SH * 10 & "mm  紙大: " & Val(LabPaperWd.Text) & " X " & Val(LabPaperHd.Text) & comPaperUnit.Text)

            格板襯底()
            ' TurnTo_Flage is True when the tiled block came out taller than wide; the page was
            ' swapped, so the turned tiler must lay pieces sideways to fit it.
            If TurnTo_Flage = True Then
                拼版轉向()
            Else
                拼版()
            End If

            全螢幕預覽()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one piece as a closed 29-point outline, where point 29 repeats point 1, plus ten fold
    ''' lines, and groups them as "Dstr_BoxGroup". With the defaults (SH 8, sh1 6, A 2, B 1, C 6, Sw
    ''' 30, SL1 20, B_Size 2), the outline spans x from Paper_Gap to Paper_Gap+60 and y from
    ''' Paper_Gap to Paper_Gap+38, matching SingModel_Wd and singModel_Hd.
    ''' </summary>
    Sub 格板襯底()
        ' Movey = A - Paper_Gap cancels the A added here, so the bottom edge Ay(1) sits at Y +
        ' Paper_Gap. The outline rises singModel_Hd from there.
        Ax(1) = X - Movex + SH + sh1 + B : Ay(1) = Y - Movey + A
        ' With defaults, points 2–6 step x to Paper_Gap+15, +16, +10, +8, then +0, reaching the
        ' left edge at height Paper_Gap+2.
        Ax(2) = Ax(1) : Ay(2) = Ay(1) + A
        Ax(3) = Ax(2) + B : Ay(3) = Ay(2)
        Ax(4) = Ax(3) - C : Ay(4) = Ay(3)
        Ax(5) = Ax(4) - A : Ay(5) = Ay(4)
        Ax(6) = Ax(5) - SH : Ay(6) = Ay(5)
        '-----------
        Ax(7) = Ax(6) : Ay(7) = Ay(6) + SL1
        Ax(8) = Ax(7) + SH : Ay(8) = Ay(7)
        Ax(9) = Ax(8) + A : Ay(9) = Ay(8)
        Ax(10) = Ax(9) + C : Ay(10) = Ay(9)
        Ax(11) = Ax(10) - B : Ay(11) = Ay(10)
        '-----------
        Ax(12) = Ax(11) : Ay(12) = Ay(11) + sh1
        ' Points 12–18 rise by sh1, B_Size and SH, cross Sw and drop back; Ay(14) is the top edge
        ' (Paper_Gap+38 with defaults).
        Ax(13) = Ax(12) : Ay(13) = Ay(12) + B_Size
        Ax(14) = Ax(13) : Ay(14) = Ay(13) + SH
        Ax(15) = Ax(14) + Sw : Ay(15) = Ay(14)
        Ax(16) = Ax(15) : Ay(16) = Ay(15) - SH
        Ax(17) = Ax(16) : Ay(17) = Ay(16) - B_Size
        Ax(18) = Ax(17) : Ay(18) = Ay(17) - sh1
        ' Points 19–28 repeat the left side's steps mirrored on the right and return to Ay(1);
        ' point 29 closes the outline on point 1.
        Ax(19) = Ax(18) - B : Ay(19) = Ay(18)
        Ax(20) = Ax(19) + sh1 : Ay(20) = Ay(19)
        Ax(21) = Ax(20) + A : Ay(21) = Ay(20)
        Ax(22) = Ax(21) + SH : Ay(22) = Ay(21)
        Ax(23) = Ax(22) : Ay(23) = Ay(22) - SL1
        Ax(24) = Ax(23) - SH : Ay(24) = Ay(23)
        Ax(25) = Ax(24) - A : Ay(25) = Ay(24)
        Ax(26) = Ax(25) - sh1 : Ay(26) = Ay(25)
        Ax(27) = Ax(26) + B : Ay(27) = Ay(26)
        Ax(28) = Ax(27) : Ay(28) = Ay(27) - A
        Ax(29) = Ax(1) : Ay(29) = Ay(1)

        ' LineGO1 receives points 1–29 with mode 0, and crv's path is then copied into the starter
        ' segment sX through CopyAssign, so sX carries the outline.
        crv = Draw.ActiveDocument.CreateCurve
        sX = Draw.ActiveLayer.CreateLineSegment(Ax(1), Ay(1), Ax(2), Ay(2))
        LineGO1(Ax, Ay, 1, 29, 0)
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        sX.Selected = True
        SetOutLineColor(0, sX)
        sX.Name = "Dstr_BoxTM_Line"
        '-------------check
        BX(1) = Ax(8) : BY(1) = Ay(8) 'TM-C
        BX(2) = Ax(5) : BY(2) = Ay(5) 'TM-D
        BX(3) = Ax(9) : BY(3) = Ay(9) 'TM-E
        BX(4) = Ax(4) : BY(4) = Ay(4) 'TM-F
        '----

        crv = Draw.ActiveDocument.CreateCurve
        sX = Draw.ActiveLayer.CreateLineSegment(BX(1), BY(1), BX(2), BY(2))
        LineGO1(BX, BY, 1, 2, 1)
        LineGO1(BX, BY, 3, 4, 1)

        '----
        BX(5) = Ax(10) : BY(5) = Ay(10) 'TB-C
        BX(6) = Ax(3) : BY(6) = Ay(3) 'TB-D
        '----
        BX(7) = Ax(19) : BY(7) = Ay(19)
        BX(8) = Ax(26) : BY(8) = Ay(26)
        LineGO1(BX, BY, 5, 6, 1)
        LineGO1(BX, BY, 7, 8, 1)
        '----
        BX(9) = Ax(20) : BY(9) = Ay(20)
        BX(10) = Ax(25) : BY(10) = Ay(25)
        '----
        BX(11) = Ax(21) : BY(11) = Ay(21)
        BX(12) = Ax(24) : BY(12) = Ay(24)
        LineGO1(BX, BY, 9, 10, 1)
        LineGO1(BX, BY, 11, 12, 1)
        '---------------
        '----
        BX(13) = Ax(3) : BY(13) = Ay(3)
        BX(14) = Ax(26) : BY(14) = Ay(26)
        '----
        BX(15) = Ax(10) : BY(15) = Ay(10)
        BX(16) = Ax(19) : BY(16) = Ay(19)
        LineGO1(BX, BY, 13, 14, 1)
        LineGO1(BX, BY, 15, 16, 1)
        '---
        BX(17) = Ax(12) : BY(17) = Ay(12)
        BX(18) = Ax(17) : BY(18) = Ay(17)
        '----
        BX(19) = Ax(13) : BY(19) = Ay(13)
        BX(20) = Ax(16) : BY(20) = Ay(16)
        LineGO1(BX, BY, 17, 18, 1)
        LineGO1(BX, BY, 19, 20, 1)
        '------------------------
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        sX.Selected = True
        SetOutLineColor(1, sX)
        sX.Name = "Dstr_Boxk_Line"

        ' Both shapes are found by name on the 尺寸台紙 layer created in 開始繪製, so these names and that
        ' layer must match; the tilers then look up the group by "Dstr_BoxGroup".
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
    End Sub
    ''' <summary>
    ''' Tiles without turning: Model_H rows of Model_W columns. Every copy duplicates the original
    ''' group, which stays at row 1 column 1, and moves by its whole offset from it. With defaults
    ''' and Gap_W 0.5 cm, column 2 moves 60.5 cm and column 3 moves 121 cm.
    ''' </summary>
    Sub 拼版()
        Dim Page As Integer
        Dim ROW As Integer
        Dim COLM As Integer
        Dim Adjust_W As Single
        Dim Adjust_H As Single
        For ROW = 1 To Model_H
            ' Adjust_W restarts at 0 each row, while Adjust_H grows by singModel_Hd + Gap_H only
            ' from row 2 on, so row 1 keeps the original's height.
            If Page = 1 And ROW = 1 Then
                Adjust_W = 0
            ElseIf ROW = 1 Then
                Adjust_W = 0
            Else
                Adjust_H = Adjust_H + singModel_Hd + Gap_H - UseCommon_distance
                Adjust_W = 0
            End If
            For COLM = 1 To Model_W
                ' Row 1 skips column 1 because the original group already sits there; later rows
                ' duplicate every column, including the first.
                If ROW = 1 Then   '================  複製物件
                    If COLM > 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        ' Renaming the copy keeps the lookup of "Dstr_BoxGroup" pointing at the
                        ' unmoved original.
                        S1.Name = "Dstr_BoxGroup" & COLM
                        Adjust_W = Adjust_W + SingModel_Wd + Gap_W
                        S1.Move(Adjust_W, Adjust_H)
                    End If
                Else
                    If COLM > 1 Then
                        Adjust_W = Adjust_W + SingModel_Wd + Gap_W
                    End If
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & COLM
                    If ROW Mod 2 = 0 Then
                    Else

                    End If
                    S1.Move(Adjust_W, Adjust_H)

                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Used after the page was swapped to landscape. The original group is turned -90 degrees, so
    ''' the piece's height runs across the page. Rows then advance along x and columns along y.
    ''' </summary>
    Sub 拼版轉向()
        Dim ROW As Integer
        Dim COLM As Integer
        Dim Adjust_W As Single = 0
        Dim Adjust_H As Single = 0

        '----產生第一個物件 轉向
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        S1.Rotate(-90.0)
        ' Turning about its centre leaves the group's box off the original corner. Shifting by
        ' (Hd-Wd)/2 right and the same down returns its lower-left to (Paper_Gap, Paper_Gap). With
        ' defaults, (38-60)/2 = -11, so it moves 11 left and 11 up.
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        '----
        For ROW = 1 To Model_H
            If ROW = 1 Then
                Adjust_H = 0
            Else
                Adjust_H = Adjust_H + singModel_Hd + Gap_H - UseCommon_distance
            End If
            ' Both branches reset Adjust_W, so every row starts its columns from the original's
            ' position.
            If ROW Mod 2 = 0 Then
                Adjust_W = 0
            Else
                Adjust_W = 0
            End If

            For COLM = 1 To Model_W
                If ROW = 1 Then   '================  複製物件
                    If COLM <> 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & ROW

                        ' In row 1 ROW Mod 2 is 1, so each column there steps by SingModel_Wd +
                        ' Gap_W.
                        If ROW Mod 2 = 0 Then
                            S1.Rotate(180)
                            Adjust_W = Adjust_W + singModel_Hd + Gap_W - UseCommon_distance
                        Else
                            If COLM Mod 2 = 0 Then
                                Adjust_W = Adjust_W + SingModel_Wd + Gap_W
                            Else
                                Adjust_W = Adjust_W + SingModel_Wd + Gap_W
                            End If

                        End If

                        ' The row offset goes to x and the column offset to y, matching the turned
                        ' layout.
                        S1.Move(Adjust_H, Adjust_W)
                    End If
                Else
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & ROW

                    ' Even rows turn a further 180 degrees, so neighbouring rows face opposite
                    ' ways; a half turn about the centre leaves the copy's box where it was before
                    ' the move.
                    If ROW Mod 2 = 0 Then
                        S1.Rotate(180.0)

                    Else
                    End If

                    If COLM > 1 Then
                        Adjust_W = Adjust_W + SingModel_Wd + Gap_W
                    End If

                    S1.Move(Adjust_H, Adjust_W)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Reads all size fields into the shared fields and derives the piece size, page size and
    ''' TurnTo_Flage. It returns pieces per sheet (Model_W × Model_H), or 0 when InitFlage is False.
    ''' When isPicture is False, it also returns the page size in the print unit through pmw/pmh and
    ''' fills the sheet counts.
    ''' </summary>
    Public Overrides Function 計算A(Model_W1 As Single, Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, isPicture As Boolean) As Integer
        If InitFlage = False Then Exit Function '確認 Textbox值

        SH = Val(Me.txt_SizeHieght.Text) / 10
        sh1 = Val(Me.TextBoxSR.Text) / 10
        SL1 = Val(Me.TextBoxSL.Text) / 10
        SL = Val(Me.txt_SizeDep.Text) / 10
        Sw = Val(Me.txt_SizeRL.Text) / 10
        ' A is outer minus inner height, B half the width difference, and C = SH − A, which equals
        ' sh1. With defaults: A = (80−60)/10 = 2, B = (300−280)/2/10 = 1, C = 6.
        A = (Val(Me.txt_SizeHieght.Text) - Val(Me.TextBoxSR.Text)) / 10
        B = (Val(Me.txt_SizeRL.Text) - Val(Me.TextBoxSW.Text)) / 2 / 10
        C = (Val(Me.txt_SizeHieght.Text) / 10 - A)
        X = 0
        Y = 0
        B_Size = (Val(Me.txt_SizeDep.Text) - Val(Me.TextBoxSL.Text)) / 10

        Model_W = Model_W1
        Model_H = Model_H1

        Paper_Gap = Val(Me.txtPaper_Gap.Text) / 10
        ' Grip size is typed in the print unit, so it is converted to centimetres rather than
        ' divided by 10; an unmatched unit leaves Grip_Size at its previous value.
        Select Case bLabPrintUnit
            Case My.Resources.公分
                Grip_Size = Val(txtGrip_Size.Text)
            Case My.Resources.吋
                Grip_Size = 英吋轉公分(Val(txtGrip_Size.Text), 3)
            Case My.Resources.寸
                Grip_Size = 台寸轉公分(Val(txtGrip_Size.Text), 3)
        End Select

        Gap_W = Val(txtGap_W.Text) / 10
        Gap_H = Val(txtGap_H.Text) / 10
        AppraiseNumber = Val(txtAppraiseNumber.Text)

        ' Defaults give SingModel_Wd = 30 + (8+1+6)×2 = 60 and singModel_Hd = 20+2+2+8+6 = 38.
        SingModel_Wd = Sw + ((SH + B + sh1) * 2)
        singModel_Hd = SL1 + A + B_Size + SH + sh1
        UseCommon_distance = 0

        Wid_size = SingModel_Wd * Model_W + (Gap_W * (Model_W - 1))
        Heig_size = (singModel_Hd * Model_H) + (Gap_H * (Model_H - 1)) - (UseCommon_distance * (Model_H - 1))
        ' One column by three rows of the default piece with zero gaps is 60 wide by 114 tall, so
        ' it is swapped to 114 by 60 and the turned tiler is chosen.
        If Heig_size > Wid_size Then
            Dim tmp As Single

            tmp = Heig_size
            Heig_size = Wid_size
            Wid_size = tmp
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If

        ' 格板癯底 subtracts these offsets, placing the outline Paper_Gap in from the left and bottom
        ' edges.
        Movex = -Paper_Gap
        Movey = A - Paper_Gap
        ' Paper gap pads both sides of the width but only one edge of the height; the grip margin
        ' is added to the height instead.
        Wid_size = Wid_size + (Paper_Gap * 2)

        Heig_size = Heig_size + Paper_Gap

        Heig_size = Heig_size + Grip_Size

        ' With the shared gripper edge checked, 0.5 cm comes off the height.
        If Me.ChkTonToGrp.Checked Then Heig_size = Heig_size - 0.5   '牙口共用

        If isPicture = False Then
            pmw = Wid_size
            pmh = Heig_size
            Select Case bLabPrintUnit
                Case My.Resources.公分
                    pmw = Wid_size : pmh = Heig_size
                Case My.Resources.吋
                    pmw = 公分轉英吋(Wid_size, 3) : pmh = 公分轉英吋(Heig_size, 3)
                Case My.Resources.寸
                    pmw = 公分轉台寸(Wid_size, 3) : pmh = 公分轉台寸(Heig_size, 3)
                ' Any unlisted unit falls back to the 台寸 conversion.
                Case Else
                    pmw = 公分轉台寸(Wid_size, 3) : pmh = 公分轉台寸(Heig_size, 3)
            End Select

            '計算一張紙上面有幾個單元，再計算晒幾張 
            Dim 張數 As Double = AppraiseNumber / (Model_W * Model_H)
            ' This rounds a fractional sheet count up. For example, 1000 pieces at 6 per sheet
            ' gives 166.67, which becomes 167, and 100.03 becomes 101.
            If 張數 <> Int(張數) Then
                張數 = Int(張數) + 1
            End If
            ' LabPaper shows the sheets beyond whole 500s and labLin the count of 500s: 1200
            ' sheets give 200 and 2, and 300 sheets give 300 and 0.
            LabPaper.Text = Int(張數 Mod 500)
            If 張數 >= 500 Then
                labLin.Text = (張數 - Val(LabPaper.Text)) / 500
            Else
                labLin.Text = 0
            End If
            LIN1 = Val(labLin.Text)
            PAPER1 = Val(LabPaper.Text)
        End If

        ' Pieces per sheet; the sheet-count block above divides by this same product.
        Return Model_W * Model_H
    End Function

    ''' <summary>
    ''' Sets default outer (300×220×80 mm) and inner (280×200×60 mm) sizes, hides unused option
    ''' groups and places the inner-size group beside the outer one.
    ''' </summary>
    Private Sub GA003_Frm_隔板襯底_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' While InitFlage is False, any call to 計算A returns 0 at once, so the defaults below are
        ' assigned before calculation is enabled.
        InitFlage = False
        GroupBox6.Width = 200
        txt_SizeRL.Text = 300
        txt_SizeDep.Text = 220
        txt_SizeHieght.Text = 80

        TextBoxSW.Text = 280
        TextBoxSL.Text = 200
        TextBoxSR.Text = 60

        GroupBox7.Visible = False
        GroupBoxStyle.Visible = False
        GroupBoxEarStyle.Visible = False
        Chk_AutoWindSize.Visible = False
        GroupBoxTon1.Visible = False

        GroupBox6.Height = 205 '實質 220
        GroupBox6.Text = My.Resources.成品尺寸
        GroupWinSize.Text = My.Resources.內容尺寸
        Label17.Text = My.Resources.左右
        Label16.Text = My.Resources.深度
        Label15.Text = My.Resources.高度
        '-----內盒--------
        With GroupWinSize
            .Left = 237
            .Top = GroupBox6.Top
            .Width = 222
            .Height = 118
            .Visible = True
        End With
        With Label51
            .Left = 23
            .Visible = True
            .Top = 19
            .Text = My.Resources.左右
        End With
        With Label50
            .Left = 23
            .Top = 53
            .Enabled = True
            .Text = My.Resources.深度
        End With
        With Label49
            .Left = 23
            .Enabled = True
            .Top = 83
            .Text = My.Resources.高度
        End With
        With TextBoxSW
            .Left = 77
            .Top = 16
            .Enabled = True
        End With
        With TextBoxSL
            .Left = 77
            .Top = 50
            .Enabled = True
        End With
        With TextBoxSR
            .Left = 77
            .Top = 80
            .Enabled = True
        End With
        With Label48
            .Top = 19
            .Left = 142
        End With
        With Label47
            .Top = 53
            .Left = 142
        End With
        With Label46
            .Top = 80
            .Left = 142
        End With
        InitFlage = True
        ' 分析 runs once here, after all defaults are in place and InitFlage is True.
        Call 分析()
    End Sub
End Class
