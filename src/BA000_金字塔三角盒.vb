''' <summary>
''' Draws a die line of equilateral triangles of side SW with its crease lines in CorelDRAW, and
''' repeats it Model_W by Model_H times on one sheet. 計算A reads the form, derives the triangle
''' height HD, the single-net size and the sheet size, and stores them in fields that every drawing
''' method reads, so it must run first. 開始繪製 calls it and creates the document. 金字塔三角盒繪製 then draws
''' one net and groups it as Dstr_BoxGroup. Finally 拼版, or 拼版轉向 when the sheet was turned,
''' duplicates that group across the sheet.
''' </summary>
Public Class BA000_金字塔三角盒

    Private Gap_W, Gap_H As Single
    Private Paper_Gap As Single
    Private Grip_Size As Single

    Private Model_W, Model_H As Integer
    Private AppraiseNumber As Long

    '計算A使用變數*********************************************************************************
    Private Ply As Single '厚度
    Private SX As Object '記錄圖型速記用
    Private SD As Single 'BOX深度
    Private W1 As Double '記錄內容物實際WW

    '計算B使用變數
    Private R1 As Double '內直徑
    Private R2 As Double '內直徑 + 厚度
    Private R3 As Double '外直徑 + (摺疊時的厚度)
    Private H1 As Double '頭
    Private H2 As Double '緄邊

    Private W2 As Double '墊片WW
    Private W3 As Double '內容物 + 墊片的整體WW

    Private Ha1 As Single 'A圖紙角度
    Private Ha2 As Single '拉頭如大開程度

    ''' <summary>
    ''' Sheet size in cm, worked out in 計算A; width and height may be swapped there, and margins and
    ''' grip are then added.
    ''' </summary>
    Private Wid_Size As Single '畫面WW
    Private Heig_size As Single '畫面高度
    Private MoveX As Single
    Private Movey As Single

    ''' <summary>
    ''' Single-net footprint (2·SW wide, 3·HD tall) and the vertical overlap HD by which stacked
    ''' rows nest into each other.
    ''' </summary>
    Private SingModel_Wd As Single
    Private singModel_Hd As Single
    Private UseCommon_distance As Single

    ''' <summary>
    ''' Set when the laid-out height exceeded the width; it makes 開始繪製 use the rotated layout.
    ''' </summary>
    Private TurnTo_Flage As Boolean
    Private InsertSize As Single
    Private Lin1 As Single
    Private Paper1 As Single

    Private Lin2(230) As Single
    Private Paper2(230) As Single
    ''' <summary>
    ''' Outline vertices of one net, filled by 金字塔三角盒繪製; K線 reads only index 0 as its anchor.
    ''' </summary>
    Private Ax(60) As Single
    Private Ay(60) As Single

    Private W3A As Single = 0


    ''' <summary>
    ''' Set in 計算A to sin 60° × SW, the height of an equilateral triangle of side SW; SW = 6 gives
    ''' about 5.196.
    ''' </summary>
    Private HD As Single '等邊正六邊形 半高度 

    Private Sub BA000_金字塔三角盒_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.三角盒金字塔型
        Me.PictureBox1.Image = My.Resources.pic_三角盒金字塔型平面圖
        ' The side length is entered in mm; 計算A divides by 10 to get SW in cm.
        Me.txt_SizeRL.Text = 60
        Me.TxtUserDefPaperDep.Text = 2

        Me.GroupBoxStyle.Visible = False
        Me.GroupBoxTon1.Visible = False
        Me.GroupBoxEarStyle.Visible = False
        ' Only one dimension, the triangle side, drives this shape, so the depth and height inputs
        ' are hidden.
        Me.txt_SizeDep.Visible = False
        Me.Label5.Visible = False
        Me.Label2.Visible = False

        Me.txt_SizeHieght.Visible = False
        Me.Label6.Visible = False
        Me.Label3.Visible = False


        ' Until this flag is set, 計算A returns 0 without computing anything.
        Me.InitFlage = True
        分析()

    End Sub


    Public Overrides Function 計算A(Model_W1 As Single, Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, isPicture As Boolean) As Integer
        計算A = 0
        ' Returns 0 before the form has loaded; otherwise it returns the number of nets per sheet.
        If Me.InitFlage = False Then Exit Function

        SW = Val(Me.txt_SizeRL.Text) / 10
        Ply = 0.1 '塑料片厚度
        Dim lineX(10) As Single '=======================================預留直接行定位用
        Dim lineY(10) As Single

        Dim ha As Single '內摺懸空深度 0~1.0
        Dim Tmp_BSize As Single
        Dim peperSize As Single '=============================紙張落差
        ha = 0.8 '內摺懸空深度 0~1.0
        ' With the default 60 mm side, SW = 6, HD ≈ 5.196 and H2 = 3.
        HD = Math.Sin(60 * Math.PI / 180) * SW
        H2 = SW / 2

        '判段最適值 
        If Tmp_BSize > SH - A_Size Then '寬
            Tmp_BSize = SH - A_Size
        End If

        If Me.RadioButton1.Checked = True Then '無摺
            A_Size = 0
            B_Size = 0.1 '緄邊 (0.3) 0.2 看起來會滿厚ㄉ
        ElseIf Me.RadioButton2.Checked = True Then
            A_Size = 0.15
            B_Size = 0.15
        ElseIf Me.RadioButton3.Checked = True Then
            A_Size = 0.2 '變頭
            B_Size = 0.2 '緄邊
        ElseIf Me.RadioButton4.Checked = True Then
            A_Size = Val(Me.TxtUserDefPaperDep.Text) / 10
            B_Size = Val(Me.TxtUserDefPaperDep.Text) / 10
        End If

        ' The lowest vertex of the net lies 2·HD below the start point, so this puts it at y = 0.5
        ' and the left edge at x = 1.
        Movey = HD * 2 + 1 - 0.5
        MoveX = 1

        '##################################################計算單元#####################
        Paper_Gap = Val(Me.txtPaper_Gap.Text) / 10
        ' Grip size is entered in the chosen print unit and converted to cm, so it can be added to
        ' the cm sheet height.
        Select Case bLabPrintUnit
            Case My.Resources.公分
                Grip_Size = Val(Me.txtGrip_Size.Text)
            Case My.Resources.吋
                Grip_Size = 英吋轉公分(Val(Me.txtGrip_Size.Text), 3)
            Case My.Resources.寸
                Grip_Size = 台寸轉公分(Val(Me.txtGrip_Size.Text), 3)
        End Select

        Model_W = Model_W1
        Model_H = Model_H1

        ' Gaps between nets are entered in mm and stored in cm.
        Gap_W = Val(Me.txtGap_W.Text) / 10
        Gap_H = Val(Me.txtGap_H.Text) / 10

        AppraiseNumber = Val(Me.txtAppraiseNumber.Text)

        Ply = 0.1 '塑料片厚度

        Tmp_BSize = SW / 2
        '最適值
        If Tmp_BSize > SH - A_Size Then '寬
            Tmp_BSize = SH - A_Size
        End If
        Dim w1 As Single = SW * 0.3 '先等於0
        Dim d1 As Single = SD * 0.3

        If Me.RadioButton1.Checked = True Then '無摺
            A_Size = 0
            B_Size = 0.1 '緄邊 (0.3) 0.2 看起來會滿厚ㄉ

        ElseIf Me.RadioButton2.Checked = True Then
            A_Size = 0.15
            B_Size = 0.15

        ElseIf Me.RadioButton3.Checked = True Then
            A_Size = 0.2
            B_Size = 0.2


        ElseIf Me.RadioButton4.Checked = True Then
            A_Size = Val(Me.TxtUserDefPaperDep.Text) / 10
            B_Size = Val(Me.TxtUserDefPaperDep.Text) / 10

        End If

        '-----------------------------------------
        SingModel_Wd = SW * 2
        singModel_Hd = HD * 3
        UseCommon_distance = HD
        ' Rows overlap by HD. With SW 6, 2×2 nets and no gaps: width 24 and height 2·15.588 −
        ' 5.196 ≈ 25.98. Since the height exceeds the width, the two are swapped.
        Wid_Size = SingModel_Wd * Model_W + Gap_W * (Model_W - 1)
        Heig_size = singModel_Hd * Model_H + Gap_H * (Model_H - 1) - (UseCommon_distance * (Model_H - 1))
        If Heig_size > Wid_Size Then
            Dim _LiTmpX As Single
            _LiTmpX = Heig_size
            Heig_size = Wid_Size
            Wid_Size = _LiTmpX
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If


        Movey = HD * 2 + 1 - 0.5
        MoveX = 1
        ' The extra 0.5 matches the bottom margin set by Movey; the grip strip is added on top of
        ' it.
        Wid_Size = Wid_Size + Paper_Gap * 2
        Heig_size = Heig_size + Paper_Gap + 0.5
        Heig_size = Heig_size + Grip_Size
        If Me.ChkTonToGrp.Checked = True Then
            Heig_size = Heig_size - 0.5
        End If
        ' Units and sheet counts are only produced when the caller asks for figures, not when it
        ' is preparing a drawing.
        If isPicture = False Then
            pmw = Wid_Size : pmh = Heig_size
            Select Case bLabPrintUnit
                Case My.Resources.公分
                    pmw = Wid_Size : pmh = Heig_size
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
            Dim PaperAll As Double
            ' Sheets needed = run size / copies per sheet, rounded up to a whole sheet. E.g.
            ' 1000 / 6 = 166.7 gives 167, and 166.04 gives 167 too.
            PaperAll = AppraiseNumber / (Model_W * Model_H)
            If PaperAll <> Int(PaperAll) Then
                PaperAll = Int(PaperAll) + 1
            End If
            ' Sheets are split into whole reams of 500 plus a remainder. For example, 1500 sheets
            ' give remainder 0 and 3 reams, while 167 sheets give 167 and 0 reams.
            LabPaper.Text = Int(PaperAll Mod 500)
            If PaperAll >= 500 Then
                labLin.Text = (PaperAll - Val(LabPaper.Text)) / 500
            Else
                labLin.Text = 0
            End If
            LIN1 = Val(labLin.Text)
            PAPER1 = Val(LabPaper.Text)

        End If

        計算A = Model_W * Model_H
        Exit Function

    End Function

    Public Overrides Sub 開始繪製()

        If OpenCorelDraw() = False Then Exit Sub

        Try
            Dim W1 As Single = 0
            Dim H1 As Single = 0


            Dim SX As Object '記錄圖型速記用

            ' The recalculation passes isPicture True, so only the shared size fields are
            ' refreshed and the passed W1, H1, Lin1 and Paper1 are left unchanged.
            Me.WindowState = FormWindowState.Minimized
            計算A(Val(Me.labModel_W.Text), Val(Me.labModel_H.Text), W1, H1, Me.Lin1, Me.Paper1, True)
            mod_Module1.Draw.Unit = cdrCentimeter

            SX = Draw.CreateDocument
            SX.Unit = cdrCentimeter
            SX.MasterPage.SetSize(Wid_Size, Heig_size)

            ' The sizing text, the outline and the creases are all placed on this named layer,
            ' which later lookups find by the same resource name.
            LR1 = SX.Pages(1).CreateLayer(My.Resources.尺寸台紙)

            寫說明文字(0.3, -1, SD * 10 & " X " & SW * 10 & " X " & SH * 10 & "mm  紙大: " & RoundA(Val(LabPaperWd.Text), 2, 0) & " X " & RoundA(Val(LabPaperHd.Text), 2, 0) & comPaperUnit.Text) '使用者自訂選項

            金字塔三角盒繪製()
            '間隔排列

            If TurnTo_Flage = True Then
                拼版轉向()

            Else
                拼版()

            End If


            ' The layer is locked only after the nesting, because the nesting moves and duplicates
            ' shapes on it.
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Editable = False
            全螢幕預覽()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub


    Sub 金字塔三角盒繪製()

        SetNewPage()
        DOC1.MasterPage.SetSize(Wid_Size, Heig_size)
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()

        Ax(0) = MoveX
        Ay(0) = Movey

        ' Traced with SW 6 from (1, 10.892), the closed outline goes up to the apex (4, 16.088),
        ' across to (13, 10.892), down the tab edge to (13, 5.696), to the lowest point (7, 0.5)
        ' and back to (1, 10.892).
        Ax(1) = Ax(0) + H2
        Ay(1) = Ay(0) + HD

        Ax(2) = Ax(1) + H2
        Ay(2) = Ay(0)

        Ax(3) = Ax(2) + SW
        Ay(3) = Ay(2)

        Ax(4) = Ax(3)
        Ay(4) = Ay(3) - HD

        Ax(5) = Ax(4) - H2
        Ay(5) = Ay(4)

        Ax(6) = Ax(5) - H2
        Ay(6) = Ay(5) - HD

        Ax(7) = Ax(6) - H2
        Ay(7) = Ay(6) + HD

        Ax(8) = Ax(7) - H2
        Ay(8) = Ay(7)

        Ax(9) = Ax(8)
        Ay(9) = Ay(8) + HD

        crv = Draw.ActiveDocument.CreateCurve

        ' This zero-length segment is only a holder; its curve is replaced by crv after LineGO1
        ' runs through points 0 to 9.
        SX = Draw.ActiveLayer.CreateLineSegment(Ax(0), Ay(0), Ax(0), Ay(0))
        LineGO1(Ax, Ay, 0, 9, 0)
        SX.Selected = False
        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        ' The CreateSelection below finds this shape by name to build Dstr_BoxGroup. Renaming it breaks the grouping.
        SX.Name = "Dstr_BoxTM_Line"
        SX.Selected = True
        ' The outline takes colour index 0, and K線 gives the crease lines index 1, so the two can
        ' be told apart.
        SetOutLineColor(0, SX)
        SX.Selected = False

        ' Three small circles of radius 0.25 are placed at fixed offsets from the start point;
        ' they are not part of the group built below.
        SX = Draw.ActiveLayer.CreateEllipse2(Ax(0) + SW / 2, Ay(0) + (HD - 1.25), 0.25, 0.25, 90.0, 90.0, False)

        SetOutLineColor(0, SX)

        SX = Draw.ActiveLayer.CreateEllipse2(Ax(0) + (SW + H2) - 1.25, Ay(0) - HD, 0.25, 0.25, 90.0, 90.0, False)
        SetOutLineColor(0, SX)

        SX = Draw.ActiveLayer.CreateEllipse2(Ax(0) + (SW + H2), Ay(0) - HD + 1.25, 0.25, 0.25, 90.0, 90.0, False)
        SetOutLineColor(0, SX)

        K線()
        ' Only the two named shapes are grouped, and 拼版 and 拼版转向 later duplicate this group by its
        ' name.
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"))
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        With Draw.ActivePage
            .Layers(My.Resources.尺寸台紙).Activate()
        End With

    End Sub

    Sub K線()
        ' These local arrays hide the fields of the same names, so the anchor must be read as
        ' Me.Ax(0) and Me.Ay(0).
        Dim Ax(20) As Single
        Dim Ay(20) As Single

        crv = Draw.ActiveDocument.CreateCurve
        SX = Draw.ActiveLayer.CreateLineSegment(Me.Ax(0), Me.Ay(0), Me.Ax(0), Me.Ay(0))

        Ax(1) = Me.Ax(0) : Ay(1) = Me.Ay(0)
        ' With SW 6, the creases are two horizontals at y 10.892 and 5.696, four diagonals, and
        ' verticals at x 4 and x 10. Together they split the net into its triangles.
        Ax(2) = Ax(1) + SW : Ay(2) = Ay(1) '自己設定尺寸 自行計算
        LineGO1(Ax, Ay, 1, 2, 1)

        Ax(3) = Me.Ax(0) + H2 : Ay(3) = Me.Ay(0) - HD
        Ax(4) = Ax(3) + SW : Ay(4) = Ay(3) '自己設定尺寸 自行計算
        LineGO1(Ax, Ay, 3, 4, 1)

        Ax(5) = Me.Ax(0) : Ay(5) = Me.Ay(0)
        Ax(6) = Ax(5) + H2 : Ay(6) = Ay(5) - HD '自己設定尺寸 自行計算
        LineGO1(Ax, Ay, 5, 6, 1)

        Ax(7) = Ax(6) : Ay(7) = Ay(6)
        Ax(8) = Ax(7) + H2 : Ay(8) = Ay(7) + HD '自己設定尺寸 自行計算
        LineGO1(Ax, Ay, 7, 8, 1)

        Ax(9) = Me.Ax(0) + H2 : Ay(9) = Me.Ay(0) + HD
        Ax(10) = Ax(9) : Ay(10) = Ay(9) - HD '自己設定尺寸 自行計算
        LineGO1(Ax, Ay, 9, 10, 1)

        Ax(11) = Me.Ax(0) + H2 : Ay(11) = Me.Ay(0)
        Ax(12) = Ax(11) : Ay(12) = Ay(11) - HD '自己設定尺寸 自行計算
        LineGO1(Ax, Ay, 11, 12, 1)

        Ax(13) = Me.Ax(0) + SW : Ay(13) = Me.Ay(0)
        Ax(14) = Ax(13) + H2 : Ay(14) = Ay(13) - HD '自己設定尺寸 自行計算
        LineGO1(Ax, Ay, 13, 14, 1)

        Ax(15) = Ax(14) : Ay(15) = Ay(14)
        Ax(16) = Ax(15) + H2 : Ay(16) = Ay(15) + HD '自己設定尺寸 自行計算
        LineGO1(Ax, Ay, 15, 16, 1)

        Ax(17) = Ax(14) : Ay(17) = Ay(14)
        Ax(18) = Ax(17) : Ay(18) = Ay(17) + HD '自己設定尺寸 自行計算
        LineGO1(Ax, Ay, 17, 18, 1)

        SX.Curve.CopyAssign(crv)
        SX.Fill.ApplyNoFill()
        SX.Name = "Dstr_Boxk_Line"
        SX.Selected = True
        SetOutLineColor(1, SX)

    End Sub


    Sub 拼版()
        Dim Model_WX As Integer : Dim Model_HY As Integer
        Dim W1 As Single : Dim H1 As Single

        Try

            W1 = 0
            H1 = 0
            ' The original group stays at column 1, row 1, so that cell is never duplicated.
            For Model_WX = 1 To Model_W '左

                If Model_WX = 1 And Model_HY = 1 Then
                    W1 = 0
                ElseIf Model_WX = 1 Then
                    W1 = 0
                Else
                    ' With SW 6 and a 0.3 gap, column 3 is offset by 2 × 12.3 = 24.6.
                    W1 = (SingModel_Wd * (Model_WX - 1)) + Gap_W * (Model_WX - 1)
                End If
                H1 = 0

                For Model_HY = 1 To Model_H '下
                    If Model_HY = 1 Then
                        If Model_WX > 1 Then
                            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                            S1.Name = "Dstr_BoxGroup" & Model_WX
                            S1.Move(W1, H1)
                        End If

                    Else
                        ' Each row moves up 3·HD − HD + Gap_H, so a net nests by HD into the one
                        ' below it. With SW 6 and no gap, that is about 10.392 per row.
                        H1 = (singModel_Hd * (Model_HY - 1)) + Gap_H * (Model_HY - 1) - (UseCommon_distance * (Model_HY - 1))
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & Model_WX
                        S1.Move(W1, H1)

                    End If

                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub
    Sub 拼版轉向()

        Dim Model_WX As Integer : Dim Model_HY As Integer
        Dim W1 As Single = 0 : Dim H1 As Single = 0


        ' The group is turned by a quarter turn, then shifted by half the difference between the
        ' net's height and width (about 1.794 with SW 6) to bring it back into the margin corner.
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        S1.Rotate(-90.0)
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -((singModel_Hd - SingModel_Wd) / 2))

        For Model_HY = 1 To Model_H '下

            If Model_HY = 1 Then
                W1 = 0
            Else
                ' After the turn, rows run along x, so each row step uses the nested height 2·HD +
                ' Gap_H.
                W1 = W1 + singModel_Hd - UseCommon_distance + Gap_H
            End If

            If Model_HY = 1 Then
                H1 = 0
            End If

            H1 = 0

            For Model_WX = 1 To Model_W '左

                If Model_HY = 1 Then

                    If Model_WX <> 1 Then

                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & Model_HY

                        ' On the first row, columns run along y at intervals of 2·SW + Gap_W.
                        H1 = (SingModel_Wd * (Model_WX - 1)) + Gap_W * (Model_WX - 1)
                        S1.Move(W1, H1)
                    End If
                Else
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & Model_HY

                    If Model_WX > 1 Then
                        ' On later rows, H1 restarts at 0 and grows by one column pitch per
                        ' column, giving the same offsets as on row 1.
                        H1 = H1 + (SingModel_Wd) + Gap_W
                    End If

                    S1.Move(W1, H1)

                End If
            Next

        Next


    End Sub

End Class
