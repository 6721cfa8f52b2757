''' <summary>
''' Builds a sleeve-box dieline in CorelDraw and tiles copies of it across one page. 計算A reads the
''' form's sizes, picks the paste-flap width and works out the single-piece size, the page size, the
''' drawing offsets and whether the layout must be turned; 開始繪製 calls it first, because every
''' drawing routine reads the fields it fills. Sleevebox1 then draws the outline, and K線 draws the
''' crease lines. The two shapes are grouped as "Dstr_BoxGroup", which 拼版 or 拼版轉向 duplicates across
''' the grid. The paste-side check boxes decide which side gets the flap and which edge gets the
''' closing cut or fold.
''' </summary>
Public Class BA010_Frm_袖套
#Region "CDRAW 參數設定"
    ''' <summary>
    ''' Outline corners: 1–5 run along the top edge panel by panel, and 8–12 run back along the
    ''' bottom edge, so Ax(12) sits below Ax(1) and Ax(8) below Ax(5).
    ''' </summary>
    Dim Ax(50) As Single, Ay(50) As Single, InsertSize As Single
    Dim DX(50) As Single, DY(50) As Single
    ''' <summary>
    ''' Crease line end points in pairs (1–2, 3–4, …), each pair joining a top corner to the bottom
    ''' corner under it.
    ''' </summary>
    Dim CX(40) As Single, CY(40) As Single
    Dim Wid_size As Single
    Dim Heig_Size As Single
    ''' <summary>
    ''' End points of the plain edge on the side opposite the paste flap.
    ''' </summary>
    Dim BX(5) As Single, BY(5) As Single
    Dim SH1 As Single, SH2 As Single, A_Size As Single, B_Size As Single
    Dim SR1 As Single
    Dim Walensize As Single
    ''' <summary>
    ''' Set by 計算A so the piece starts Paper_Gap in from the page edge, with the left flap's width
    ''' added when the flap is on the left.
    ''' </summary>
    Dim movey As Single, movex As Single
    Dim TonMoveSize As Single

    Dim Gap_W As Single
    Dim Gap_H As Single
    Dim AppraiseNumber As Long
    Dim TurnTo_Flage As Boolean
    Dim SingModel_Wd As Single
    Dim singModel_Hd As Single = 0
    Dim UseCommon_distance As Single

    Dim Paper_Gap As Single
    Dim Grip_Size As Single
    Dim Model_W As Integer
    Dim Model_H As Integer
    Dim s2
    Dim modl As Integer
    Dim ModpW(230) As Single, ModpH(230) As Single
    Dim Modw(230) As Integer, ModH(230) As Integer
    Dim Totalmod As Integer = 0, TotalAre As Double = 0
    Dim Lin1 As Single, Paper1 As Single, Lin2(230) As Single, Paper2(230) As Single
#End Region
    ''' <summary>
    ''' Shows the left-glue picture only when PastLeft_Check is ticked; otherwise it shows the
    ''' right-glue picture.
    ''' </summary>
    Overrides Sub ShowPicture()
        Dim Mwp As Integer = 0
        If PastLeft_Check.Checked = True Then Mwp = 1
        Select Case Mwp
            Case 0 : PictureBox1.Image = My.Resources.PIC_袖套右糊
            Case 1 : PictureBox1.Image = My.Resources.PIC_袖套左糊
        End Select
    End Sub
    Public Overrides Sub 開始繪製()
        Dim pH As Single
        Dim pW As Single
        Try
            If OpenCorelDraw() = False Then Exit Sub
            pW = 0 : pH = 0
            Me.WindowState = FormWindowState.Minimized
            計算A(Val(labModel_W.Text), Val(labModel_H.Text), pW, pH, Lin1, Paper1, True)
            Call SetNewPage()
            DOC1.MasterPage.SetSize(Wid_size, Heig_Size)
            Dim py As Single = (Heig_Size / 2 - 0.5) * -1
            寫說明文字(0, py, mod_DrawStar1.SL * 10 & " X " & mod_DrawStar1.SW * 10 & " X " & mod_DrawStar1.SH * 10 & "mm")
            Call Sleevebox1()
            ' TurnTo_Flage is True when 計算A found the tiled height larger than the width and
            ' swapped them.
            If TurnTo_Flage = True Then
                Call 拼版轉向()
            Else
                Call 拼版()
            End If
            Call mod_DrawStar1.全螢幕預覽()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Panels go SW, SH, SW, SH from left to right, each SL tall. With the form's defaults (SL 20,
    ''' SW 10, SH 5), the top edge spans 30 from Ax(1), and the bottom edge lies 20 below it.
    ''' </summary>
    Sub Sleevebox1()
        Ax(1) = (-1) * movey : Ay(1) = (0) + movex
        Ax(2) = Ax(1) + SW : Ay(2) = Ay(1)
        Ax(3) = Ax(2) + SH : Ay(3) = Ay(2)
        Ax(4) = Ax(3) + SW : Ay(4) = Ay(3)
        Ax(5) = Ax(4) + SH : Ay(5) = Ay(4)

        Ax(8) = Ax(5) : Ay(8) = Ay(5) - SL
        Ax(9) = Ax(4) : Ay(9) = Ay(4) - SL
        Ax(10) = Ax(3) : Ay(10) = Ay(3) - SL
        Ax(11) = Ax(2) : Ay(11) = Ay(2) - SL
        Ax(12) = Ax(1) : Ay(12) = Ay(1) - SL

        ' With the flap on the right, the left edge is cut. Otherwise the right edge is cut and
        ' the flap is attached at the left.
        If PastRight_Check.Checked = True Then
            BX(0) = Ax(1) : BY(0) = Ay(1)
            BX(1) = Ax(12) : BY(1) = Ay(12)
        Else
            BX(0) = Ax(8) : BY(0) = Ay(8)
            BX(1) = Ax(5) : BY(1) = Ay(5)
        End If

        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
        crv = Draw.ActiveDocument.CreateCurve
        ' The zero-length segment only holds a shape; CopyAssign later replaces its curve with
        ' crv.
        sX = Draw.ActiveLayer.CreateLineSegment(Ax(1), Ay(1), Ax(1), Ay(1))

        If PastRight_Check.Checked = True Then
            LineGO1(Ax, Ay, 1, 5, 0)
            Call PastSide(Ax(5), Ay(5), SL, InsertSize, "R")
            LineGO1(Ax, Ay, 8, 12, 0)
            LineGO1(BX, BY, 0, 1, 0)
        Else
            LineGO1(Ax, Ay, 1, 5, 0)
            LineGO1(BX, BY, 0, 1, 0)
            LineGO1(Ax, Ay, 8, 12, 0)
            Call PastSide(Ax(1), Ay(1), SL, InsertSize, "L")
        End If
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        sX.Name = "Dstr_BoxTM_Line"
        sX.Selected = True
        SetOutLineColor(0, sX)
        Call K線()
        ' The selection is made by the two shape names, so both names must match the ones given to
        ' the shapes.
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))

        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"
        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()
    End Sub

    ''' <summary>
    ''' The creases sit at the three inner panel joins plus the join with the flap: Ax(1)–Ax(12)
    ''' when the flap is on the left, Ax(5)–Ax(8) when it is on the right. Outline colour 1 sets
    ''' them apart from the cut line.
    ''' </summary>
    Sub K線()
        If PastRight_Check.Checked = False Then
            CX(1) = Ax(1) : CY(1) = Ay(1)
            CX(2) = Ax(12) : CY(2) = Ay(12)
            crv = Draw.ActiveDocument.CreateCurve
            sX = Draw.ActiveLayer.CreateLineSegment(CX(1), CY(1), CX(1), CY(1))
            LineGO1(CX, CY, 1, 2, 1)
        Else
            crv = Draw.ActiveDocument.CreateCurve
            sX = Draw.ActiveLayer.CreateLineSegment(CX(3), CY(3), CX(3), CY(3))
        End If

        CX(3) = Ax(2) : CY(3) = Ay(2)
        CX(4) = Ax(11) : CY(4) = Ay(11)
        LineGO1(CX, CY, 3, 4, 1)

        CX(5) = Ax(3) : CY(5) = Ay(3)
        CX(6) = Ax(10) : CY(6) = Ay(10)
        LineGO1(CX, CY, 5, 6, 1)

        CX(7) = Ax(4) : CY(7) = Ay(4)
        CX(8) = Ax(9) : CY(8) = Ay(9)
        LineGO1(CX, CY, 7, 8, 1)

        If PastRight_Check.Checked = True Then
            CX(9) = Ax(5) : CY(9) = Ay(5)
            CX(10) = Ax(8) : CY(10) = Ay(8)
            LineGO1(CX, CY, 9, 10, 1)
        End If

        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill()
        SetOutLineColor(1, sX)
        sX.Name = "Dstr_Boxk_Line"

    End Sub


    ''' <summary>
    ''' The original group stays in column 1, row 1. Every other cell gets a duplicate moved by an
    ''' offset from that original, and duplicates in one column share the name "Dstr_BoxGroup" &amp;
    ''' column.
    ''' </summary>
    Sub 拼版()
        Dim PX As Single = 0.0, PY As Single = 0.0
        Dim maxua As Integer, modl As Integer
        For modl = 1 To Model_W
            ' Column 1 always gets PX = 0. Each later column adds SingModel_Wd −
            ' UseCommon_distance + Gap_W, so column 3 is two such steps right of the original.
            If modl = 1 And maxua = 1 Then PX = 0 Else If modl = 1 Then PX = 0 Else PX = PX + SingModel_Wd - UseCommon_distance + Gap_W
            PY = 0
            For maxua = 1 To Model_H
                If maxua = 1 Then
                    If modl > 1 Then
                        s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        s2.Name = "Dstr_BoxGroup" & modl
                        s2.Move(PX, PY)
                    End If
                Else
                    ' Each row below the first adds one piece height plus Gap_H to PY.
                    PY = PY + singModel_Hd + Gap_H
                    s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    s2.Name = "Dstr_BoxGroup" & modl
                    s2.Move(PX, PY)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Turns the piece a quarter turn and then tiles it. Odd columns use the turned original, and
    ''' even columns use a copy turned a further 180°.
    ''' </summary>
    Sub 拼版轉向()
        Dim PY As Single = 0.0, PX As Single = 0.0
        Dim maxua As Integer, modl As Integer
        s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        s2.Rotate(90.0)
        ' Rotating about the centre moves the lower-left corner by half the height–width
        ' difference. For a 20 × 16 piece, this move of 2 right and 2 down puts it back.
        s2.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
        s2.Name = "Dstr_BoxGroupB"
        ' "Dstr_BoxGroupB" is only a template left over the original, and it is removed after the
        ' loop.
        s2.Rotate(180.0)
        For modl = 1 To Model_W
            If modl = 1 Then PX = 0 Else PX = PX + SingModel_Wd - UseCommon_distance + Gap_W
            If maxua = 1 Then PY = 0
            PY = 0
            For maxua = 1 To Model_H
                If maxua = 1 Then
                    If modl <> 1 Then
                        If modl Mod 2 = 0 Then
                            s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroupB").Duplicate
                        Else
                            s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        End If
                        s2.Name = "Dstr_BoxGroup" & maxua
                        If maxua = 1 Then PY = 0 Else PY = PY + singModel_Hd + Gap_H
                        ' The arguments are swapped, so rows advance along x and columns along y.
                        s2.Move(PY, PX)
                    End If
                Else
                    If modl Mod 2 = 0 Then
                        s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroupB").Duplicate
                    Else
                        s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    End If
                    s2.Name = "Dstr_BoxGroup" & maxua
                    PY = PY + singModel_Hd + Gap_H
                    s2.Move(PY, PX)
                End If
            Next
        Next
        ' After the loop modl is Model_W + 1, so the template is deleted whenever there is at
        ' least one column.
        If modl > 1 Then
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroupB").Delete()
        End If
    End Sub
    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer
        ' 量測紙張控制項////////////////////////////////////////////////////////////
        If InitFlage = False Then Exit Function
        ' Sizes are typed in tenths of the internal unit. The defaults 200, 100 and 50 become SL
        ' 20, SW 10 and SH 5.
        SL = Val(txt_SizeRL.Text) / 10 : SW = Val(txt_SizeDep.Text) / 10 : SH = Val(txt_SizeHieght.Text) / 10
        Paper_Gap = Val(txtPaper_Gap.Text) / 10
        Select Case bLabPrintUnit
            Case My.Resources.公分 : Grip_Size = Val(txtGrip_Size.Text)
            Case My.Resources.吋 : Grip_Size = 英吋轉公分(Val(txtGrip_Size.Text), 3)
            Case My.Resources.寸 : Grip_Size = 台寸轉公分(Val(txtGrip_Size.Text), 3)
        End Select

        Model_W = Model_W1 : Model_H = Model_H1
        Gap_W = Val(txtGap_W.Text) / 10 : Gap_H = Val(txtGap_H.Text) / 10
        AppraiseNumber = Val(txtAppraiseNumber.Text)
        SH1 = SH - 0.2
        SR1 = Int(SH / 5 * 100) / 100
        SH2 = SH + Int(SH / 2 * 100) / 100
        If SH2 > SW / 2 Then SH2 = SW / 2 - 0.1
        A_Size = 0 : B_Size = 0.1
        ' The paste-flap width steps down with SH: 3 at 15 or more, 2 above 5, 1.5 from 3 to 5, 1
        ' from 2 to under 3, and SH/2 below 2. SH 5 gives 1.5.
        If SH >= 15 Then
            InsertSize = 3
        ElseIf SH < 15 And SH > 5 Then
            InsertSize = 2
        ElseIf SH <= 5 And SH >= 3 Then
            InsertSize = 1.5
        ElseIf SH < 3 And SH >= 2 Then
            InsertSize = 1
        Else
            InsertSize = SH / 2
        End If

        ' One piece spans two depths, two heights and the flap. With the defaults this is 31.5
        ' less Walensize.
        SingModel_Wd = (SH + SW) * 2 + InsertSize - Walensize
        singModel_Hd = SL

        ' The page holds Model_W pieces across and Model_H down, with gaps only between them. For
        ' example, 3 rows of SL 20 give a height of 60 + 2·Gap_H.
        Wid_size = SingModel_Wd * Model_W + Gap_W * (Model_W - 1)
        Heig_Size = SL * Model_H + Gap_H * (Model_H - 1)
        ' A left flap needs InsertSize of extra room before Ax(1).
        If PastRight_Check.Checked = True Then movey = -Paper_Gap Else movey = (-InsertSize) - Paper_Gap
        movex = SL + Paper_Gap
        Dim W As Single
        ' Puts the longer side on Wid_size. TurnTo_Flage then makes 開始繪製 use the rotated layout,
        ' which lays the columns along y and the rows along x, each still spaced by its own gap.
        If Heig_Size > Wid_size Then W = Heig_Size : Heig_Size = Wid_size : Wid_size = W : TurnTo_Flage = True Else TurnTo_Flage = False
        ' Paper_Gap is added on both sides of the width, but only once to the height, plus 0.5 and
        ' the grip. The 0.5 is taken back when ChkTonToGrp is ticked.
        Wid_size = Wid_size + (Paper_Gap * 2)
        Heig_Size = Heig_Size + Paper_Gap + 0.5
        Heig_Size = Heig_Size + Grip_Size
        If ChkTonToGrp.Checked = True Then Heig_Size = Heig_Size - 0.5

        If isPicture = False Then
            pmw = Wid_size : pmh = Heig_Size
            Select Case bLabPrintUnit ' 設定標籤控制項內容
                Case My.Resources.公分 : pmw = Wid_size : pmh = Heig_Size
                Case My.Resources.吋 : pmw = 公分轉英吋(Wid_size, 3) : pmh = 公分轉英吋(Heig_Size, 3)
                Case My.Resources.寸 : pmw = 公分轉台寸(Wid_size, 3) : pmh = 公分轉台寸(Heig_Size, 3)
                ' Any unit not listed is shown in 台寸.
                Case Else : pmw = 公分轉台寸(Wid_size, 3) : pmh = 公分轉台寸(Heig_Size, 3)
            End Select
            ' The order quantity is divided by the pieces per sheet.
            Dim 張數 As Double = AppraiseNumber / (Model_W * Model_H)

            ' Rounds a fractional sheet count up to the next whole sheet, e.g. 1000 pieces at 6
            ' per sheet gives 166.67 and then 167.
            If 張數 <> Int(張數) Then 張數 = Int(張數) + 1
            ' Sheets are split into lots of 500 and a remainder. For example, 1200 sheets give a
            ' remainder of 200 and (1200 − 200) / 500 = 2 lots.
            LabPaper.Text = Int(張數 Mod 500)
            If 張數 >= 500 Then
                labLin.Text = ((張數 - Val(LabPaper.Text)) / 500)
            Else
                labLin.Text = 0
            End If
            LIN1 = Val(labLin.Text) : PAPER1 = Val(LabPaper.Text)
        End If
        計算A = Model_W * Model_H

    End Function
#Region "初始化設定參數"

    Private Sub BA010_Frm_袖套_Load1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The default sizes are 200 × 100 × 50, which 計算A divides by 10.
        Me.Text = SoftTitle : txt_SizeRL.Text = 200 : txt_SizeDep.Text = 100 : txt_SizeHieght.Text = 50 ''顯示系統版本及計畫名稱
        GroupBoxStyle.Visible = False : GroupBoxTon1.Visible = False : GroupBoxEarStyle.Visible = False
        Select Case SoftFunction ''SoftFunction系統變數註解:詳見 mod_DrawStar1
            Case 4
            Case 3
            Case 2
            Case 1
            ' A SoftFunction of 0 shows the message and ends the whole program; 1 to 4 fall
            ' through.
            Case 0 : MsgBox("體驗版到期") : End
        End Select
        ' InitFlage must be set before 分析 so that 計算A no longer exits at once.
        InitFlage = True : 分析()
    End Sub

#End Region

End Class
