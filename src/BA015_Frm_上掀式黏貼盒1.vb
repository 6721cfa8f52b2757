''' <summary>
''' Draws a box die-line in CorelDRAW and repeats it across a sheet. 開始繪製 drives the run. 計算A turns
''' the millimetre inputs into centimetre dimensions, page size, start offsets and a turn flag, all
''' held in shared fields. 上掀式黏貼盒 plots one box from those fields, draws its creases through K線, and
''' groups both as "Dstr_BoxGroup". 拼版 or 拼版轉向 then duplicates that group into the grid. 計算A must
''' run first, because the drawing methods read only the fields it sets; with isPicture False it
''' also reports the sheet size in the print unit and the sheet count.
''' </summary>
Public Class BA015_Frm_上掀式黏貼盒1

    ''' <summary>
    ''' Endpoints of the crease segments, which K線 reads in pairs (0,1), (2,3) up to (24,25).
    ''' </summary>
    Dim BX(30) As Single
    Dim BY(30) As Single

    ''' <summary>
    ''' Outline points 1 to 25 of a single box, filled in drawing order by 上掀式黏貼盒; index 0 is not
    ''' used.
    ''' </summary>
    Dim Ax(30) As Single
    Dim Ay(30) As Single

    Dim CX(50) As Single
    Dim CY(50) As Single

    ''' <summary>
    ''' Box dimensions in centimetres, set by 計算A by dividing millimetre inputs by 10.
    ''' </summary>
    Dim Prof_Height As Single   'A
    Dim Prof_Width As Single    'B
    Dim Prof_Dh As Single   'D
    Dim Prof_Eh As Single   'E
    Dim Prof_Fh As Single   'F
    Dim Prof_Gh As Single   'G
    ''' <summary>
    ''' Page size in centimetres; 計算A swaps the two values when the grid is taller than wide, then
    ''' adds the paper margins.
    ''' </summary>
    Dim wid_size As Single
    Dim heig_size As Single
    ''' <summary>
    ''' Crease points copied from the tongue and slot helpers, four per call: 1-4 top tongue, 5-8
    ''' bottom tongue, 9-12 and 13-16 the two slots.
    ''' </summary>
    Dim KLineX(20) As Single
    Dim KLiney(20) As Single
    Dim Right_ax(6) As Single
    Dim Right_aY(6) As Single
    Dim Hx(5) As Single
    Dim Hy(5) As Single

    Dim LeftDown_ax(6) As Single
    Dim LeftDown_ay(6) As Single

    Dim Tongue_height As Single
    Dim Tongue_width As Single
    Dim Tongue_arc As Single

    ''' <summary>
    ''' Start offsets for point A; 上掀式黏貼盒 uses movex as the y coordinate and the negated movey as
    ''' the x coordinate.
    ''' </summary>
    Dim movey As Single
    Dim movex As Single
    Dim prof_hh As Single
    Dim TonMoveSize As Single
    Dim Gap_W As Single
    Dim Gap_H As Single

    Dim AppraiseNumber As Long

    Dim Model_W As Integer
    Dim Model_H As Integer

    ''' <summary>
    ''' True when the grid is taller than wide; it selects 拼版轉向 over 拼版 and enlarges movex.
    ''' </summary>
    Dim TurnTo_Flage As Boolean

    Dim SingModel_Wd As Single

    Dim singModel_Hd As Single = 0

    ''' <summary>
    ''' Vertical overlap between consecutive rows, subtracted once for each extra row.
    ''' </summary>
    Dim UseCommon_distance As Single

    Dim Paper_Gap As Single
    Dim Grip_Size As Single

    ''' <summary>
    ''' Holds the most recently duplicated or turned group during layout.
    ''' </summary>
    Dim s2

    Dim modl As Integer
    Dim ModpW(230) As Single
    Dim ModpH(230) As Single
    Dim Modw(230) As Integer
    Dim ModH(230) As Integer
    Dim Totalmod As Integer = 0
    Dim TotalAre As Double = 0
    Dim Lin1 As Single
    Dim Paper1 As Single
    Dim Lin2(230), Paper2(230) As Single

    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
    End Sub
    Public Overrides Sub 開始繪製()
        Try
            ' 計算A exits at once while this flag is False, so the flag must be set before the size
            ' calculation.
            InitFlage = True

            If OpenCorelDraw() = False Then Exit Sub

            Dim pW, pH As Single

            pW = 0

            pH = 0

            ' With isPicture True, 計算A only fills the shared size and offset fields and leaves pW,
            ' pH, Lin1 and Paper1 as they are; the page is sized from wid_size and heig_size.
            WindowState = FormWindowState.Minimized
            計算A(Val(labModel_W.Text), Val(labModel_H.Text), pW, pH, Lin1, Paper1, True)

            '打開Corel DRAW 軟體並開啟新檔案
            SetNewPage()

            '-----美編化開始

            DOC1.MasterPage.SetSize(wid_size, heig_size)

            ' The caption turns centimetres back into millimetres, so 20 X 14 X 5 cm prints as 200
            ' X 140 X 50mm.
            Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()

            寫說明文字(0.3, 0.3, Prof_Height * 10 & " X " & Prof_Width * 10 & " X " & Prof_Dh * 10 & "mm")

            ' The box must exist as Dstr_BoxGroup before either layout method duplicates it.
            Call 上掀式黏貼盒()

            If TurnTo_Flage = True Then
                Call 拼版轉向()
            Else
                Call 拼版()
            End If

            全螢幕預覽()

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

    End Sub

    Public Overrides Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer

        ' While InitFlage is False the function returns 0, its default, and changes no field.
        If InitFlage = False Then Exit Function

        Dim tmp As Single
        Dim 張數 As Double

        ' Fh is always set equal to Eh, so every Eh - Fh term in the outline is zero.
        Prof_Height = Val(txt_SizeRL.Text) / 10
        Prof_Width = Val(txt_SizeDep.Text) / 10
        Prof_Dh = Val(txt_SizeHieght.Text) / 10
        Prof_Eh = Val(txt_Size2Side.Text) / 10
        Prof_Fh = Prof_Eh

        Paper_Gap = Val(txtPaper_Gap.Text) / 10

        ' Grip size is entered in the print unit rather than in millimetres; an unit not listed
        ' here leaves Grip_Size at its previous value.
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

        Model_W = Model_W1
        Model_H = Model_H1

        ' The glue flap width is fixed at 2 cm and the tongue arc at 1.
        Prof_Gh = 2

        Tongue_height = Val(TxtTonWd.Text) / 10
        Tongue_width = Val(TxtTonHd.Text) / 10
        Tongue_arc = 1
        '----------------------

        prof_hh = Prof_Dh / 7

        '計算單件模及整拼大小
        SingModel_Wd = (Prof_Dh + Prof_Width) * 2 + Prof_Gh

        '模份寬*模行數

        singModel_Hd = (Prof_Dh + Prof_Eh) * 2 + Prof_Height

        ' Worked example with the form defaults 200/140/50/30 mm: Height 20, Width 14, Dh 5 and Eh
        ' 3 give one box of (5+14)*2+2 = 40 by (5+3)*2+20 = 36 cm. With a 1 cm tongue height, rows
        ' overlap by 5+3-1 = 7.
        UseCommon_distance = Prof_Dh + Prof_Eh - Tongue_height

        ' 拼版 shifts even rows left by Dh - Gh, so a grid with more than one row needs that much
        ' extra width. A 2 by 2 grid with no gaps is 40*2+3 = 83 wide and 36*2-7 = 65 high.
        If Model_H > 1 Then
            wid_size = (SingModel_Wd * Model_W) + (Prof_Dh - Prof_Gh) + (Gap_W * (Model_W - 1))
        Else
            wid_size = (SingModel_Wd * Model_W) + (Gap_W * (Model_W - 1))
        End If
        heig_size = singModel_Hd * Model_H - UseCommon_distance * (Model_H - 1) + Gap_H * (Model_H - 1)

        ' A grid taller than wide is laid out turned by 90 degrees, so the page dimensions are
        ' swapped to match.
        If heig_size > wid_size Then
            tmp = heig_size
            heig_size = wid_size
            wid_size = tmp
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If

        ' movey becomes the negated x of point A. The glue flap reaches Gh left of A, so -Gh -
        ' Paper_Gap puts the left edge on the paper margin; unturned staggered rows need Dh - Gh
        ' more.
        If Model_H > 1 Then
            If TurnTo_Flage = True Then
                movey = -Prof_Gh - (Paper_Gap)
            Else
                movey = -(Prof_Gh + (Paper_Gap)) - (Prof_Dh - Prof_Gh)
            End If
        Else
            movey = -Prof_Gh - (Paper_Gap)
        End If

        ' movex becomes the y of point A. The box reaches Dh + Eh + Height below A, so this puts
        ' its bottom edge at Paper_Gap. The turned case adds Dh - Gh, which leaves room for the
        ' even rows that 拼版轉向 shifts down by that amount.
        If TurnTo_Flage = True Then
            movex = Prof_Dh + Prof_Eh + Prof_Height + Paper_Gap + (Prof_Dh - Prof_Gh)
        Else
            movex = Prof_Dh + Prof_Eh + Prof_Height + Paper_Gap
        End If


        B_Size = 0.2

        '台紙戳記顯示區
        wid_size = wid_size + (Paper_Gap * 2)
        ' The height gets one paper margin, a fixed 0.5 cm and the grip size, while the width gets
        ' a margin on both sides. The 0.5 is taken back when ChkTonToGrp is checked.
        heig_size = heig_size + Paper_Gap + 0.5
        heig_size = heig_size + Grip_Size

        If ChkTonToGrp.Checked = True Then
            heig_size = heig_size - 0.5
        End If

        '台紙戳記顯示區
        If isPicture = False Then
            ' Only this branch reports results: the page size in the print unit, with any unlisted
            ' unit treated as 寸, and the sheet counts.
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

            ' The order quantity is split across the boxes per sheet, and any fraction of a sheet
            ' rounds up. For example, 1000 / 3 gives 333.33, which becomes 334 sheets.
            張數 = AppraiseNumber / (Model_W * Model_H)
            If 張數 <> Int(張數) Then
                張數 = Int(張數) + 1
            End If
            ' The sheet count is split into whole 500s and a remainder, so 1234 sheets gives
            ' labLin 2 and LabPaper 234.
            LabPaper.Text = Int(張數 Mod 500)
            If 張數 >= 500 Then
                labLin.Text = (張數 - Val(LabPaper.Text)) / 500
            Else
                labLin.Text = 0
            End If

            ' The ByRef outputs are read back from the labels that were just filled.
            LIN1 = Val(labLin.Text)
            PAPER1 = Val(LabPaper.Text)
        End If

        計算A = Model_W * Model_H

    End Function

    ''' <summary>
    ''' Places Model_W by Model_H copies of Dstr_BoxGroup. The original serves as row 1, column 1,
    ''' and each copy is moved by offsets measured from it. Rows step up by singModel_Hd + Gap_H -
    ''' UseCommon_distance (29 in the example), and columns step right by SingModel_Wd + Gap_W (40).
    ''' </summary>
    Public Sub 拼版()

        Dim movex1 As Single
        Dim movey1 As Single
        Dim j As Integer

        movex1 = 0
        movey1 = 0

        For i = 1 To Model_H

            If i = 1 Then
                movey1 = 0
            Else
                movey1 = movey1 + singModel_Hd + Gap_H - UseCommon_distance
            End If

            movex1 = 0

            ' Even rows are turned 180 degrees and start Dh - Gh further left (3 cm in the
            ' example), which matches the extra width 計算A adds.
            If i Mod 2 = 0 Then
                movex1 = -(Prof_Dh - Prof_Gh)
            End If

            For k = 1 To Model_W

                If k = 1 Then

                    If i <> 1 Then

                        s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        s2.Name = "Dstr_BoxGroup" & j

                        If i Mod 2 = 0 Then s2.Rotate(180)

                        s2.Move(movex1, movey1)

                    End If
                Else

                    ' Each column after the first adds one box width plus the gap to the running
                    ' offset.
                    movex1 = movex1 + SingModel_Wd + (Gap_W)

                    s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate

                    s2.Name = "Dstr_BoxGroup" & j

                    If i Mod 2 = 0 Then s2.Rotate(180)


                    s2.Move(movex1, movey1)

                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Builds the same grid as 拼版, but the original is first turned 90 degrees and each Move swaps
    ''' the axes, so rows advance along x and columns along y.
    ''' </summary>
    Public Sub 拼版轉向()

        Dim movex1 As Single
        Dim movey1 As Single

        Dim j As Integer

        movex1 = 0
        movey1 = 0

        s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")

        s2.Rotate(90)
        ' The shift is half the difference of the two box dimensions, which keeps the lower-left
        ' corner in place when the turn is about the group's centre. In the example, (36-40)/2
        ' moves it 2 cm left and 2 cm up.
        s2.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)

        movey1 = 0

        For i = 1 To Model_H

            If i > 1 Then
                movey1 = movey1 + singModel_Hd + Gap_H - UseCommon_distance
            Else
                movey1 = 0
            End If

            movex1 = 0

            For k = 1 To Model_W

                If k = 1 Then

                    ' The stagger of even rows becomes a downward shift of Dh - Gh here, into the
                    ' space that the turned movex left below the box.
                    If i Mod 2 = 0 Then movex1 = movex1 - (Prof_Dh - Prof_Gh)

                    ' The first box of row 1 is the turned original itself, as in 拼版.
                    If i <> 1 Then
                    s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate

                    s2.Name = "Dstr_BoxGroup" & j

                    If i Mod 2 = 0 Then s2.Rotate(180)


                    s2.Move(movey1, movex1)
                    End If

                Else

                    movex1 = movex1 + SingModel_Wd + (Gap_W)

                    s2 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate

                    s2.Name = "Dstr_BoxGroup" & j

                    If i Mod 2 = 0 Then s2.Rotate(180)

                    s2.Move(movey1, movex1)
                End If
            Next
        Next

    End Sub


    Public Sub 上掀式黏貼盒()


        '-------------------
        'A
        Ay(1) = 0 + movex
        ' From A the outline runs right to B, diagonally up to the top flap (4-8) with its arcs,
        ' and down to the right edge at 11. It then drops Height to 12, crosses the bottom flap
        ' (14-18), rises to 21 and runs left to 22. It returns to A through the glue flap (23-25).
        Ax(1) = 0 - movey

        'B
        Ay(2) = Ay(1)
        Ax(2) = Ax(1) + Prof_Width

        'C(左2)
        Ay(3) = Ay(2) + (Prof_Dh - prof_hh)
        Ax(3) = Ax(2) + prof_hh

        'C(右2)
        Ay(4) = Ay(2) + Prof_Dh
        Ax(4) = Ax(2) + Prof_Dh

        'D(左2)
        Ay(5) = Ay(4) + Prof_Eh - Prof_Fh
        Ax(5) = Ax(4)

        'D(右2)
        Ay(6) = Ay(5) + Prof_Fh
        Ax(6) = Ax(5) + Prof_Fh

        'E
        Ax(7) = Ax(6) + Prof_Width - (Prof_Fh * 2)
        Ay(7) = Ay(6)


        'D(左2)
        Ax(8) = Ax(7) + Prof_Fh
        Ay(8) = Ay(7) - Prof_Fh


        '-----------------------

        '盒身	
        'F(左)
        Ax(9) = Ax(4) + Prof_Width
        Ay(9) = Ay(4)

        'F上1
        Ax(10) = Ax(9) + ((Prof_Dh - prof_hh))
        Ay(10) = Ay(9) + -prof_hh

        'F(右)
        Ax(11) = Ax(9) + Prof_Dh
        Ay(11) = Ay(9) - Prof_Dh

        'F下1
        '盒底	
        'G
        Ax(12) = Ax(11)
        Ay(12) = Ay(11) - Prof_Height

        'F(左)
        Ax(13) = Ax(12) - (prof_hh)
        Ay(13) = Ay(12) - (Prof_Dh - prof_hh)

        'F(右上)
        Ax(14) = Ax(12) - Prof_Dh
        Ay(14) = Ay(12) - Prof_Dh

        '盒底	
        'H
        Ax(15) = Ax(14)
        Ay(15) = Ay(14) - ((Prof_Eh - Prof_Fh))

        'I(左)
        Ax(16) = Ax(15) - Prof_Fh
        Ay(16) = Ay(15) - Prof_Fh

        'J
        Ax(17) = Ax(16) - ((Prof_Width - (Prof_Fh * 2)))
        Ay(17) = Ay(16)

        'I(右)
        Ax(18) = Ax(17) - Prof_Fh
        Ay(18) = Ay(17) + Prof_Fh

        '盒身	
        'H
        Ax(19) = Ax(18)
        Ay(19) = Ay(18) + ((Prof_Eh - Prof_Fh))


        '盒身	
        'F(左下)
        Ax(20) = Ax(19) - ((Prof_Dh - prof_hh))
        Ay(20) = Ay(19) + prof_hh

        'F(右)
        Ax(21) = Ax(19) - Prof_Dh
        Ay(21) = Ay(19) + Prof_Dh

        'F下1
        'K
        Ax(22) = Ax(21) - Prof_Width
        Ay(22) = Ay(21)

        'L
        Ax(23) = Ax(22) - Prof_Gh
        ' The glue flap is Gh wide with both ends tapered by Gh/2, so its straight edge 23-24 is
        ' Height - Gh long.
        Ay(23) = Ay(22) + (Prof_Gh / 2)
        '			
        'M
        Ax(24) = Ax(23)
        Ay(24) = Ay(23) + (Prof_Height - ((Prof_Gh / 2) * 2))
        '			
        'L
        Ax(25) = Ax(24) + Prof_Gh
        Ay(25) = Ay(24) + (Prof_Gh / 2)

        '灰色方塊
        Hx(0) = Ax(2) + Prof_Dh
        ' Of this rectangle, only Hx(0) and Hy(0) feed the crease list, as BX(9).
        Hy(0) = Ay(2)
        Hx(1) = Hx(0) + Prof_Width
        Hy(1) = Hy(0)
        Hx(2) = Hx(1)
        Hy(2) = Hy(1) + Prof_Height
        Hx(3) = Hx(0)
        Hy(3) = Hy(0) + Prof_Height


        '-*-*-*-*-*-*-*-*-*-*-*-
        '-------------------
        crv = Draw.ActiveDocument.CreateCurve

        ' crv is created fresh here and is copied onto this zero-length placeholder only at the
        ' end, so every outline call must stay between these two points.
        sX = Draw.ActiveLayer.CreateLineSegment(Ax(1), Ay(1), Ax(1), Ay(1))

        Call TongueLine1(Ax(1), Ay(1), Prof_Width, Tongue_height, Tongue_width, Tongue_arc, "up")

        ' Kline_X and Kline_Y hold the points from the latest tongue or slot helper. They are
        ' copied right away because the next helper call reuses the same arrays.
        KLineX(1) = Kline_X(1)
        KLiney(1) = Kline_Y(1)
        KLineX(2) = Kline_X(2)
        KLiney(2) = Kline_Y(2)
        KLineX(3) = Kline_X(3)
        KLiney(3) = Kline_Y(3)
        KLineX(4) = Kline_X(4)
        KLiney(4) = Kline_Y(4)


        'B-C (左 上)
        Call LineGO1(Ax, Ay, 2, 5, 0)
        '------
        '(
        '-*-*-*-*-*-*-
        Call LeftRadianNew(Ax(5), Ay(5), Val(Prof_Fh), 0, 0, 1)
        Call LineGO1(Ax, Ay, 6, 7, 0)
        Call LeftRadianNew(Ax(7), Ay(7), Val(Prof_Fh), 0, 1, 1)
        '-------------
        'Z幾
        Call LineGO1(Ax, Ay, 8, 14, 0)
        '-------------
        '(
        '-*-*-*-*-*-*-*
        Call LeftRadianNew(Ax(14), Ay(14), Val(Prof_Fh), 0, 2, 1)
        Call LineGO1(Ax, Ay, 16, 17, 0)
        Call LeftRadianNew(Ax(17), Ay(17), Val(Prof_Fh), 0, 3, 1)


        Call LineGO1(Ax, Ay, 18, 21, 0)

        Call TongueLine1(Ax(22), Ay(22), Prof_Width, Tongue_height, Tongue_width, Tongue_arc, "down")

        KLineX(5) = Kline_X(1)
        KLiney(5) = Kline_Y(1)
        KLineX(6) = Kline_X(2)
        KLiney(6) = Kline_Y(2)
        KLineX(7) = Kline_X(3)
        KLiney(7) = Kline_Y(3)
        KLineX(8) = Kline_X(4)
        KLiney(8) = Kline_Y(4)


        ' No LineGO1 range covers the 1-2 or 21-22 edges; those spans are handed to TongueLine1
        ' with Prof_Width instead.
        Call LineGO1(Ax, Ay, 22, 25, 0)
        '-------------------

        BX(0) = Ax(1)
        BY(0) = Ay(1)    'A

        ' BY(1) and BY(3) run Height straight down from A and B.
        BX(1) = BX(0)
        BY(1) = BY(0) - Prof_Height   'PL

        BX(2) = Ax(2)
        BY(2) = Ay(2)    'B

        BX(3) = BX(2)
        BY(3) = BY(2) - Prof_Height   'PL

        BX(4) = Ax(4)
        BY(4) = Ay(4)    'D+E,下

        BX(5) = Ax(19)
        BY(5) = Ay(19)    'D+E,下

        BX(6) = Ax(9)
        BY(6) = Ay(9)   'D+E,下

        BX(7) = Ax(14)
        BY(7) = Ay(14)    'D+E,下

        BX(8) = Ax(2)
        BY(8) = Ay(2)    'B

        BX(9) = Hx(0)
        BY(9) = Hy(0)    'B

        BX(10) = BX(9)
        BY(10) = BY(9)

        BX(11) = Ax(11)
        BY(11) = Ay(11)    'D

        BX(12) = Ax(21)
        BY(12) = Ay(21)    'F(右下)

        BX(13) = Ax(12)
        BY(13) = Ay(12)    '上掀

        BX(14) = Ax(12)
        BY(14) = Ay(12)    '上掀

        BX(15) = Ax(12)
        BY(15) = Ay(12)    '上掀


        BX(16) = Ax(15)
        BY(16) = Ay(15)    '上掀

        BX(17) = Ax(15)
        BY(17) = Ay(15)    '上掀

        BX(18) = Ax(3)
        BY(18) = Ay(3)    'C 

        ' Pairs 18-19, 20-21, 22-23 and 24-25 run from the diagonal corner points 3, 10, 13 and 20
        ' to the four corners of the central Width by Height panel.
        BX(19) = Ax(2) + Prof_Dh
        BY(19) = Ay(2)    'C 

        '	
        BX(20) = Ax(10)
        BY(20) = Ay(10)    'D

        BX(21) = Ax(11) - Prof_Dh
        BY(21) = Ay(11)    'D	


        BX(22) = Ax(13)
        BY(22) = Ay(13)    '掀蓋
        BX(23) = Ax(12) - Prof_Dh
        BY(23) = Ay(12)    '掀蓋

        BX(24) = Ax(20)
        BY(24) = Ay(20)    'F(左下)

        BX(25) = Ax(21) + Prof_Dh
        BY(25) = Ay(21)    'F(右下)

        '
        '================================================================================
        '
        TongueLineHole1(Ax(4), Ay(4), Prof_Width, Tongue_width, "up")

        KLineX(9) = Kline_X(1)
        KLiney(9) = Kline_Y(1)
        KLineX(10) = Kline_X(2)
        KLiney(10) = Kline_Y(2)
        KLineX(11) = Kline_X(3)
        KLiney(11) = Kline_Y(3)
        KLineX(12) = Kline_X(4)
        KLiney(12) = Kline_Y(4)


        TongueLineHole1(Ax(14), Ay(14), Prof_Width, Tongue_width, "down")


        KLineX(13) = Kline_X(1)
        KLiney(13) = Kline_Y(1)
        KLineX(14) = Kline_X(2)
        KLiney(14) = Kline_Y(2)
        KLineX(15) = Kline_X(3)
        KLiney(15) = Kline_Y(3)
        KLineX(16) = Kline_X(4)
        KLiney(16) = Kline_Y(4)


        ' Only now does the outline get its geometry; colour 0 marks cut lines, and K線 uses 1 for
        ' creases.
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill

        'SetOutLineColor(0),(sX),不要刀模線填色黑色
        SetOutLineColor(0, sX)

        ' 取名稱Curve
        sX.Name = "Dstr_BoxTM_Line"

        '== 噴 K 線開始 ===========================================================================================================

        Call K線()

        '== 噴 K 線結束 ===========================================================================================================

        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))

        ' The two named shapes are grouped into the one shape that both layout methods duplicate.
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoxGroup"

        Draw.ActivePage.Layers(My.Resources.尺寸台紙).Activate()

    End Sub

    ''' <summary>
    ''' Builds all creases into one curve the same way the outline is built: a fresh crv, a
    ''' placeholder segment, LineGO1 in mode 1 for each pair, and then CopyAssign.
    ''' </summary>
    Public Sub K線()

        Dim pX(2), pY(2) As Single

        crv = Draw.ActiveDocument.CreateCurve

        sX = Draw.ActiveLayer.CreateLineSegment(BX(0), BY(0), BX(0), BY(0))

        ' Steps by two through 13 pairs, (0,1) to (24,25), so BX must be filled up to index 25.
        For i = 0 To 25 Step 2

            pX(1) = BX(i)
            pY(1) = BY(i)

            pX(2) = BX(i + 1)
            pY(2) = BY(i + 1)

            LineGO1(pX, pY, 1, 2, 1)

        Next
        '舌根(上)
        LineGO1(KLineX, KLiney, 1, 2, 1)
        '舌端(上)
        LineGO1(KLineX, KLiney, 3, 4, 1)

        '
        LineGO1(KLineX, KLiney, 5, 6, 1)
        ' These calls draw the lower tongue pairs, then the two slots, each slot contributing four
        ' points.
        LineGO1(KLineX, KLiney, 7, 8, 1)
        LineGO1(KLineX, KLiney, 9, 10, 1)
        LineGO1(KLineX, KLiney, 11, 12, 1)
        LineGO1(KLineX, KLiney, 13, 14, 1)
        LineGO1(KLineX, KLiney, 15, 16, 1)

        sX.Curve.CopyAssign(crv)

        sX.Fill.ApplyNoFill

        ' 取名稱Curve
        sX.Name = "Dstr_Boxk_Line"
        SetOutLineColor(1, sX)

    End Sub

    ''' <summary>
    ''' Fills in default box sizes in millimetres, which the worked examples above use. It also
    ''' hides the style group boxes and sets InitFlage so that later size calculations run.
    ''' </summary>
    Private Sub BA015_Frm_上掀式黏貼盒1_Load1(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        txt_SizeRL.Text = 200
        txt_SizeDep.Text = 140
        txt_SizeHieght.Text = 50
        txt_Size2Side.Text = 30

        GroupBoxStyle.Visible = False
        GroupBoxEarStyle.Visible = False

        PictureBox1.Image = My.Resources.PIC_上掀式黏貼盒

        InitFlage = True

        分析()

    End Sub

End Class
