''' <summary>
''' Builds a die-cut layout for a stand made of one main board and two triangle support strips, then
''' repeats that piece across a page in the drawing application. 計算A reads the form's sizes, paper
''' thickness and spacing into the class fields and derives the tab width, slant lengths, the size
''' of one piece and the page size. 開始繪製 runs 計算A, draws 支架型一 and then 三角支架 twice, groups the three
''' parts as Dstr_BoxGroup and passes that group to 拼版 or 拼版轉向. The drawing and tiling methods read
''' the fields that 計算A sets and write into shared coordinate arrays, so 計算A has to run before any
''' of them. Each part is drawn as two curves, cut outline and fold lines, with outline colour
''' indices 0 and 1. Those curves are named and grouped so that later steps can find them by name.
''' </summary>
Public Class GA001_Frm_左右支架型一
    ''' <summary>
    ''' Outline points of the main board; 支架型一 fills indexes 0 to 56.
    ''' </summary>
    Dim AX(70), AY(70) As Single
    Dim Sl As Single
    Dim Sw As Single
    Dim Sh As Single
    Dim Paper_Depth As Single           '紙張厚度
    Dim InstrWd As Single               '插舌寬度
    Dim Deltoid_L As Single             '斜邊
    Dim Deltoid_C As Single             'R角三角寬度
    Dim Baso_Bear As Single             '延伸尺寸
    Dim R_Angle As Single               'R
    Dim Stw As Single                   '加強版
    Dim Wid_Size As Single
    Dim MoveX As Single
    Dim MoveY As Single
    Dim Heig_Size As Single
    Dim HypotenuseA As Single           '左右BOX 挖孔處到插舌間之寬
    Dim UPextend As Single              '上下延伸尺寸
    Dim Sh1 As Single                   '高-(左右加強版)
    ''' <summary>
    ''' Fold-line endpoints for the main board. In each pair (0,1), (2,3) and so on, both points
    ''' have the same Y, so every pair gives one horizontal line.
    ''' </summary>
    Dim LineX(30), LineY(30) As Single
    Dim Lx(30), Ly(30) As Single
    Dim ix(30), iy(30) As Single
    Dim kx(30), ky(30) As Single
    ''' <summary>
    ''' Fold-line endpoints for a support strip. In 三角支架 each even/odd pair shares one Y, and in
    ''' 三角支架橫向 one X. The two ends of a pair come from opposite edges of the outline.
    ''' </summary>
    Dim Mx1(30), My1(30) As Single
    Dim Ox(20), Oy(20) As Single
    Dim QX(30), QY(30) As Single
    ''' <summary>
    ''' Hsize1 is the height of the main board's outline and Hsize2 the height of one strip's outer
    ''' edge. The larger of the two becomes singModel_Hd.
    ''' </summary>
    Dim Hsize1 As Single
    Dim Hsize2 As Single
    Dim TonMoveSize As Single
    Dim Gap_W As Single
    Dim Gap_H As Single
    Dim AppraiseNumber As Long
    ''' <summary>
    ''' 計算A sets this when the page comes out taller than wide and swaps its sides. 開始繪製 then tiles
    ''' with 拼版轉向.
    ''' </summary>
    Dim TurnTo_Flage As Boolean
    Dim SingModel_Wd As Single          '獨立用
    Private singModel_Hd As Single      '直向定為1.所以用Hd
    ''' <summary>
    ''' Absolute difference between Hsize1 and Hsize2. It is subtracted once for each row join when
    ''' rows are stacked.
    ''' </summary>
    Dim UseCommon_distance As Single
    Dim Paper_Gap As Single
    Dim Grip_Size As Single
    Dim Model_W As Integer
    Dim Model_H As Integer
    Private TomSize As Single
    Dim modl As Integer
    Dim ModpW(230) As Single
    Dim ModpH(230) As Single
    Dim Modw(230) As Integer
    Dim ModH(230) As Integer
    Dim Totalmod As Integer = 0
    Dim TotalAre As Double = 0
    Dim Lin1 As Single
    Dim Paper1 As Single
    Dim Lin2(230) As Single
    Dim Paper2(230) As Single

    ''' <summary>
    ''' Draws one support strip as a closed outline Sh1 wide and Hsize2 high. It walks up the right
    ''' edge in ix, leftward across the top with two notches in kx, down the left edge in ix, and
    ''' then along an inner cut path in Lx and Ox. Each run of points goes to LineGO1 as an index
    ''' range, and 標準圓弧 fills the rounded corners. The fold lines from Mx1/My1 follow as a second
    ''' curve, and both curves are grouped as Dstr_Board.
    ''' </summary>
    Public Sub 三角支架(x As Single, y As Single)
        ' Uses the same rule as 計算A: 0.2 cm paper gives a 0.5 cm tab.
        InstrWd = Paper_Depth * 2.5 '插舌寬度 厚度最少2.5倍
        ' 開始繪製 passes y = -13 and MoveY = -13 - Paper_Gap with the defaults, so iy(0) works out to
        ' Paper_Gap.
        ix(0) = -MoveX + x
        iy(0) = -MoveY + y
        ' The bottom edge spans Sh1 = Sh + 2 * UPextend, which is 8 cm with the defaults.
        ix(1) = ix(0) + Sh1 '高
        iy(1) = iy(0)
        ix(2) = ix(1)
        ' Each break on the right edge stores one fold line's Y in My1 for both ends of a pair.
        ' The X of the far end is filled in later from the left side: Mx1(1) from Lx(20), Mx1(3)
        ' from ix(11), and so on.
        iy(2) = iy(1) + Sl + Baso_Bear + Paper_Depth
        Mx1(0) = ix(2)
        My1(0) = iy(2)
        My1(1) = My1(0)
        '
        ix(3) = ix(2)
        iy(3) = iy(2) + InstrWd
        Mx1(4) = ix(3)
        My1(4) = iy(3)
        My1(5) = My1(4)
        ix(4) = ix(3)
        iy(4) = iy(3) + HypotenuseA
        Mx1(8) = ix(4)
        My1(8) = iy(4)
        My1(9) = My1(8)
        '
        ix(5) = ix(4)
        iy(5) = iy(4) + Deltoid_L
        Mx1(10) = ix(5)
        My1(10) = iy(5)
        My1(11) = My1(10)
        ix(6) = ix(5)
        ' The right edge is made of five runs that add up to Hsize2: Sl + Baso_Bear + Paper_Depth,
        ' InstrWd, HypotenuseA, Deltoid_L, and Sl + Baso_Bear - Paper_Depth.
        iy(6) = iy(5) + (Sl + Baso_Bear - Paper_Depth)
        '-------------------------------------------------------4
        crv = Draw.ActiveDocument.CreateCurve
        With Draw.ActiveLayer
            sX = .CreateLineSegment(ix(0), iy(0), ix(0), iy(0))
        End With
        LineGO1(ix, iy, 0, 6, 0)
        '-------------------------------------------------------------------------------------------------------------------------------------3
        kx(0) = ix(6)
        ky(0) = iy(6)
        ' kx walks the top edge leftward. It makes a straight run, a notch Sl/2 deep and InstrWd
        ' wide, the span Sh - 2 * R_Angle, a second notch and a final run. Including the corners
        ' the total is Sh1, so kx(13) lands directly above ix(0).
        kx(1) = kx(0) - (UPextend - R_Angle - InstrWd)
        ky(1) = ky(0)
        LineGO1(kx, ky, 0, 1, 0)
        kx(2) = kx(1) - R_Angle
        ky(2) = ky(1) - R_Angle
        標準圓弧(kx(1) - R_Angle, ky(1) - R_Angle, R_Angle, 0)
        kx(3) = kx(2)
        ky(3) = ky(2) - (Sl / 2 - R_Angle)
        kx(4) = kx(3) - InstrWd
        ky(4) = ky(3)
        kx(5) = kx(4)
        ky(5) = ky(4) + (Sl / 2 - R_Angle)
        LineGO1(kx, ky, 2, 5, 0)
        標準圓弧(kx(5) - R_Angle, ky(5) + R_Angle, R_Angle, 1)
        kx(6) = kx(5) - R_Angle
        ky(6) = ky(5) + R_Angle
        kx(7) = kx(6) - (Sh - R_Angle * 2)
        ky(7) = ky(6)
        LineGO1(kx, ky, 6, 7, 0)
        標準圓弧(kx(7) - R_Angle, ky(7) - R_Angle, R_Angle, 0)
        kx(8) = kx(7) - R_Angle
        ky(8) = ky(7) - R_Angle
        kx(9) = kx(8)
        ky(9) = ky(8) - (Sl / 2 - R_Angle)
        kx(10) = kx(9) - InstrWd
        ky(10) = ky(9)
        kx(11) = kx(10)
        ky(11) = ky(10) + (Sl / 2 - R_Angle)
        LineGO1(kx, ky, 8, 11, 0)
        標準圓弧(kx(11) - R_Angle, ky(11) + R_Angle, R_Angle, 1)
        kx(12) = kx(11) - R_Angle
        ky(12) = ky(11) + R_Angle
        kx(13) = kx(12) - (UPextend - R_Angle - InstrWd)
        ky(13) = ky(12)
        LineGO1(kx, ky, 12, 13, 0)
        ' The left edge repeats the right edge's runs in reverse order, so iy(12) returns to iy(0)
        ' and the outline closes.
        ix(7) = kx(13)
        iy(7) = ky(13)
        '-----------------------------------------------------------------------------------------------------------------------------------------------2
        ix(8) = ix(7)
        iy(8) = iy(7) - (Sl + Baso_Bear - Paper_Depth)
        Mx1(11) = ix(8)
        ix(9) = ix(8)
        iy(9) = iy(8) - Deltoid_L
        Mx1(9) = ix(9)
        ix(10) = ix(9)
        iy(10) = iy(9) - HypotenuseA
        Mx1(7) = ix(10)
        ix(11) = ix(10)
        iy(11) = iy(10) - InstrWd
        ix(12) = ix(11)
        iy(12) = iy(11) - (Sl + Baso_Bear + Paper_Depth)
        Mx1(3) = ix(11)
        LineGO1(ix, iy, 7, 12, 0)
        '------------------------------------------------------------------------------------------------------------------------------------------1
        Lx(0) = ix(2) - (UPextend - R_Angle - InstrWd)
        Ly(0) = iy(2)
        標準圓弧(Lx(0) - R_Angle, Ly(0) - R_Angle, R_Angle, 0)
        Lx(1) = Lx(0) - R_Angle
        Ly(1) = Ly(0) - R_Angle
        Lx(2) = Lx(1)
        Ly(2) = Ly(1) - (Sl / 2 - R_Angle)
        Lx(3) = Lx(2) - InstrWd
        Ly(3) = Ly(2)
        Lx(4) = Lx(3)
        Ly(4) = Ly(3) + (Sl / 2 - R_Angle)
        LineGO1(Lx, Ly, 1, 4, 0)
        標準圓弧(Lx(4) - R_Angle, Ly(4) + R_Angle, R_Angle, 1)
        Lx(5) = Lx(4) - R_Angle
        Ly(5) = Ly(4) + R_Angle
        Lx(6) = Lx(5) - (Sh - R_Angle * 2)
        Ly(6) = Ly(5)
        LineGO1(Lx, Ly, 5, 6, 0)
        標準圓弧(Lx(6) - R_Angle, Ly(6) - R_Angle, R_Angle, 0)
        Lx(7) = Lx(6) - R_Angle
        Ly(7) = Ly(6) - R_Angle
        Lx(8) = Lx(7)
        Ly(8) = Ly(7) - (Sl / 2 - R_Angle)
        Lx(9) = Lx(8) - InstrWd
        Ly(9) = Ly(8)
        Lx(10) = Lx(9)
        Ly(10) = Ly(9) + (Sl / 2 - R_Angle)
        LineGO1(Lx, Ly, 7, 10, 0)
        標準圓弧(Lx(10) - R_Angle, Ly(10) + R_Angle, R_Angle, 1)
        Lx(11) = Lx(10) - R_Angle
        Ly(11) = Ly(10) + R_Angle
        ' Mx1(2) and My1(2) begin fold pair (2,3), which ends at ix(11) on the left edge. Mx1(6)
        ' below does the same for pair (6,7).
        Mx1(2) = Lx(11)
        My1(2) = Ly(11)
        My1(3) = My1(2)
        Lx(12) = Lx(11)
        Ly(12) = Ly(11) + InstrWd
        LineGO1(Lx, Ly, 11, 12, 0)
        Mx1(6) = Lx(12)
        My1(6) = Ly(12)
        My1(7) = My1(6)
        '------------------------------------------------------------------------------------------------------------------------------------------0
        Lx(13) = Lx(12) + R_Angle
        Ly(13) = Ly(12) + R_Angle
        標準圓弧(Lx(12) + R_Angle, Ly(12) + R_Angle, R_Angle, 2)
        Lx(14) = Lx(13)
        Ly(14) = Ly(13) + HypotenuseA - (R_Angle * 2 + UPextend)
        LineGO1(Lx, Ly, 13, 14, 0)
        標準圓弧(Lx(14), Ly(14), R_Angle, 0)
        Lx(15) = Lx(14) + R_Angle
        Ly(15) = Ly(14) + R_Angle
        '------------------------------------------------------------------------------------------------------------------------------------------4
        Ox(0) = Lx(15)
        Oy(0) = Ly(15)
        Mx1(15) = Ox(0)
        Ox(1) = Ox(0)
        Oy(1) = Oy(0) - Deltoid_C - Paper_Depth
        Mx1(13) = Ox(1)
        Ox(2) = Ox(1)
        Oy(2) = Oy(1) - UPextend - R_Angle - Paper_Depth
        LineGO1(Ox, Oy, 0, 2, 0)
        標準圓弧(Ox(2) + R_Angle, Oy(2) - R_Angle, R_Angle, 3)
        Ox(3) = Ox(2) + R_Angle
        Oy(3) = Oy(2) - R_Angle
        Ox(4) = Ox(3) + Sh - InstrWd * 2 - R_Angle * 2
        Oy(4) = Oy(3)
        LineGO1(Ox, Oy, 3, 4, 0)
        標準圓弧(Ox(4) + R_Angle, Oy(4) + R_Angle, R_Angle, 2)
        Ox(5) = Ox(4) + R_Angle
        Oy(5) = Oy(4) + R_Angle
        Ox(6) = Ox(5)
        Oy(6) = Oy(5) + (UPextend + R_Angle + Paper_Depth)
        Mx1(12) = Ox(6)
        My1(12) = Oy(6)
        My1(13) = My1(12)
        Ox(7) = Ox(6)
        Oy(7) = Oy(6) + Deltoid_C + Paper_Depth
        Mx1(14) = Ox(7)
        My1(14) = Oy(7)
        My1(15) = My1(14)
        LineGO1(Ox, Oy, 5, 7, 0)
        '---------------------------------------------------------------------------------------5
        Lx(16) = Lx(15) + Sh - R_Angle * 2 + InstrWd * 2
        Ly(16) = Ly(15)
        標準圓弧(Lx(16), Ly(16), R_Angle, 1)
        Lx(17) = Lx(16) + R_Angle
        Ly(17) = Ly(16) - R_Angle
        Lx(18) = Lx(17)
        Ly(18) = Ly(17) - (HypotenuseA - (R_Angle * 2 + UPextend))
        LineGO1(Lx, Ly, 17, 18, 0)
        標準圓弧(Lx(18) + R_Angle, Ly(18) - R_Angle, R_Angle, 3)
        Lx(19) = Lx(18) + R_Angle
        Ly(19) = Ly(18) - R_Angle
        Mx1(5) = Lx(19)
        Lx(20) = Lx(19)
        Ly(20) = Ly(19) - InstrWd
        LineGO1(Lx, Ly, 19, 20, 0)
        '-----------------------------------------------------------------------------------------------------------------------------------------------------8
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill
        sX.Name = "Dstr_BoxTM_Line"
        sX.Selected = True
        SetOutLineColor(0, sX)
        Mx1(1) = Lx(20)
        '==================================================================================================================================================9
        crv = Draw.ActiveDocument.CreateCurve
        With Draw.ActiveLayer
            sX = .CreateLineSegment(Mx1(0), My1(0), Mx1(0), My1(0))
        End With
        LineGO1(Mx1, My1, 0, 1, 1)
        LineGO1(Mx1, My1, 2, 3, 1)
        LineGO1(Mx1, My1, 4, 5, 1)
        LineGO1(Mx1, My1, 6, 7, 1)
        LineGO1(Mx1, My1, 8, 9, 1)
        LineGO1(Mx1, My1, 10, 11, 1)
        LineGO1(Mx1, My1, 12, 13, 1)
        LineGO1(Mx1, My1, 14, 15, 1)
        '
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill
        sX.Name = "Dstr_Boxk_Line"
        sX.Selected = True
        SetOutLineColor(1, sX)
        ' Selecting both named shapes on the layer and grouping them gives one Dstr_Board object
        ' per call. 開始繪製 renames that group before it calls this method again.
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_Board"
    End Sub
    '-------------------------------------------------------------------------------------------------------------------------------------
    Public Sub 三角支架橫向(x As Single, y As Single)
        Dim Ix1(20), Iy1(20) As Single
        Dim bb As Single = Baso_Bear
        Dim hh As Single = Sh + bb * 2
        Dim Mc(30), Md(30) As Single
        InstrWd = Paper_Depth * 2.5 '插舌寬度 厚度最少2.5倍
        '------------------------------------------------------------------------------------------------------------------------------------------1
        ix(0) = -MoveX + x
        iy(0) = -MoveY + y
        ix(1) = ix(0)
        iy(1) = iy(0) + hh
        ix(2) = ix(1) + Sl + Baso_Bear + Paper_Depth
        iy(2) = iy(1)
        Mx1(0) = ix(2)
        My1(0) = iy(2)
        Mx1(1) = Mx1(0)
        '
        ix(3) = ix(2) + InstrWd
        iy(3) = iy(2)
        Mx1(4) = ix(3)
        My1(4) = iy(3)
        Mx1(5) = Mx1(4)
        ix(4) = ix(3) + HypotenuseA
        iy(4) = iy(3)
        Mx1(8) = ix(4)
        My1(8) = iy(4)
        Mx1(9) = Mx1(8)
        '
        ix(5) = ix(4) + Deltoid_L
        iy(5) = iy(4)
        Mx1(10) = ix(5)
        My1(10) = iy(5)
        Mx1(11) = Mx1(10)

        ix(6) = ix(5) + (Sl + Baso_Bear - Paper_Depth)
        iy(6) = iy(5)
        '-------------------------------------------------------4
        crv = Draw.ActiveDocument.CreateCurve
        With Draw.ActiveLayer
            sX = .CreateLineSegment(ix(0), iy(0), ix(0), iy(0))
        End With
        LineGO1(ix, iy, 0, 6, 0)
        '-------------------------------------------------------------------------------------------------------------------------------------3
        kx(0) = ix(6)
        ky(0) = iy(6)
        kx(1) = kx(0)
        ' Here the notches cut leftward from the right edge rather than downward from the top.
        ' Each is still Sl/2 deep and InstrWd wide.
        ky(1) = ky(0) - (Baso_Bear - R_Angle - InstrWd)
        LineGO1(kx, ky, 0, 1, 0)
        kx(2) = kx(1) - R_Angle
        ky(2) = ky(1) - R_Angle
        標準圓弧(kx(1), ky(1), R_Angle, 2)
        kx(3) = kx(2) - (Sl / 2 - R_Angle)
        ky(3) = ky(2)
        kx(4) = kx(3)
        ky(4) = ky(3) - InstrWd
        kx(5) = kx(4) + (Sl / 2 - R_Angle)
        ky(5) = ky(4)
        LineGO1(kx, ky, 2, 5, 0)
        標準圓弧(kx(5), ky(5), R_Angle, 1)
        kx(6) = kx(5) + R_Angle
        ky(6) = ky(5) - R_Angle
        kx(7) = kx(6)
        ky(7) = ky(6) - (Sh - R_Angle * 2)
        LineGO1(kx, ky, 6, 7, 0)
        標準圓弧(kx(7), ky(7), R_Angle, 2)
        kx(8) = kx(7) - R_Angle
        ky(8) = ky(7) - R_Angle
        kx(9) = kx(8) - (Sl / 2 - R_Angle)
        ky(9) = ky(8)
        kx(10) = kx(9)
        ky(10) = ky(9) - InstrWd
        kx(11) = kx(10) + (Sl / 2 - R_Angle)
        ky(11) = ky(10)
        LineGO1(kx, ky, 8, 11, 0)
        標準圓弧(kx(11), ky(11), R_Angle, 1)
        kx(12) = kx(11) + R_Angle
        ky(12) = ky(11) - R_Angle
        kx(13) = kx(12)
        ky(13) = ky(12) - (Baso_Bear - R_Angle - InstrWd)
        LineGO1(kx, ky, 12, 13, 0)
        ix(7) = kx(13)
        iy(7) = ky(13)
        '-----------------------------------------------------------------------------------------------------------------------------------------------2
        ix(8) = ix(7) - (Sl + Baso_Bear - Paper_Depth)
        iy(8) = iy(7)
        My1(11) = iy(8)
        '
        ix(9) = ix(8) - Deltoid_L
        iy(9) = iy(8)
        My1(9) = iy(9)
        '
        ix(10) = ix(9) - HypotenuseA
        iy(10) = iy(9)
        My1(7) = iy(10)
        '
        ix(11) = ix(10) - InstrWd
        iy(11) = iy(10)
        '
        ix(12) = ix(11) - (Sl + Baso_Bear + Paper_Depth)
        iy(12) = iy(11)
        My1(3) = iy(11)
        LineGO1(ix, iy, 7, 12, 0)
        '------------------------------------------------------------------------------------------------------------------------------------------1
        Lx(0) = ix(2)
        Ly(0) = iy(2) - (Baso_Bear - R_Angle - InstrWd)

        標準圓弧(Lx(0), Ly(0), R_Angle, 2)
        Lx(1) = Lx(0) - R_Angle
        Ly(1) = Ly(0) - R_Angle
        Lx(2) = Lx(1) - (Sl / 2 - R_Angle)
        Ly(2) = Ly(1)
        Lx(3) = Lx(2)
        Ly(3) = Ly(2) - InstrWd
        Lx(4) = Lx(3) + (Sl / 2 - R_Angle)
        Ly(4) = Ly(3)
        LineGO1(Lx, Ly, 1, 4, 0)
        標準圓弧(Lx(4), Ly(4), R_Angle, 1)
        Lx(5) = Lx(4) + R_Angle
        Ly(5) = Ly(4) - R_Angle
        Lx(6) = Lx(5)
        Ly(6) = Ly(5) - (Sh - R_Angle * 2)
        LineGO1(Lx, Ly, 5, 6, 0)
        標準圓弧(Lx(6), Ly(6), R_Angle, 2)
        Lx(7) = Lx(6) - R_Angle
        Ly(7) = Ly(6) - R_Angle
        Lx(8) = Lx(7) - (Sl / 2 - R_Angle)
        Ly(8) = Ly(7)
        Lx(9) = Lx(8)
        Ly(9) = Ly(8) - InstrWd
        Lx(10) = Lx(9) + (Sl / 2 - R_Angle)
        Ly(10) = Ly(9)
        LineGO1(Lx, Ly, 7, 10, 0)
        標準圓弧(Lx(10), Ly(10), R_Angle, 1)
        Lx(11) = Lx(10) + R_Angle
        Ly(11) = Ly(10) - R_Angle
        Mx1(2) = Lx(11)
        My1(2) = Ly(11)
        Mx1(3) = Mx1(2)
        Lx(12) = Lx(11) + InstrWd
        Ly(12) = Ly(11)
        LineGO1(Lx, Ly, 11, 12, 0)
        Mx1(6) = Lx(12)
        My1(6) = Ly(12)
        Mx1(7) = Mx1(6)
        '------------------------------------------------------------------------------------------------------------------------------------------0
        Lx(13) = Lx(12) + R_Angle
        Ly(13) = Ly(12) + R_Angle
        標準圓弧(Lx(12), Ly(12), R_Angle, 0)
        Lx(14) = Lx(13) + HypotenuseA - (R_Angle * 2 + Baso_Bear)
        Ly(14) = Ly(13)
        LineGO1(Lx, Ly, 13, 14, 0)
        標準圓弧(Lx(14) + R_Angle, Ly(14) + R_Angle, R_Angle, 2)
        Lx(15) = Lx(14) + R_Angle
        Ly(15) = Ly(14) + R_Angle
        '------------------------------------------------------------------------------------------------------------------------------------------4
        Ix1(0) = Lx(15)
        Iy1(0) = Ly(15)
        My1(15) = Iy1(0)
        Ix1(1) = Ix1(0) - Deltoid_C - Paper_Depth
        Iy1(1) = Iy1(0)
        My1(13) = Iy1(1)
        '
        Ix1(2) = Ix1(1) - Baso_Bear - R_Angle - Paper_Depth
        Iy1(2) = Iy1(1)
        LineGO1(Ix1, Iy1, 0, 2, 0)
        標準圓弧(Ix1(2), Iy1(2), R_Angle, 3)

        Ix1(3) = Ix1(2) - R_Angle
        Iy1(3) = Iy1(2) + R_Angle
        Ix1(4) = Ix1(3)
        Iy1(4) = Iy1(3) + Sh - InstrWd * 2 - R_Angle * 2
        LineGO1(Ix1, Iy1, 3, 4, 0)
        標準圓弧(Ix1(4), Iy1(4), R_Angle, 0)

        Ix1(5) = Ix1(4) + R_Angle
        Iy1(5) = Iy1(4) + R_Angle
        Ix1(6) = Ix1(5) + (Baso_Bear + R_Angle + Paper_Depth)
        Iy1(6) = Iy1(5)
        Mx1(12) = Ix1(6)
        My1(12) = Iy1(6)
        Mx1(13) = Mx1(12)
        Ix1(7) = Ix1(6) + Deltoid_C + Paper_Depth
        Iy1(7) = Iy1(6)
        Mx1(14) = Ix1(7)
        My1(14) = Iy1(7)
        Mx1(15) = Mx1(14)
        LineGO1(Ix1, Iy1, 5, 7, 0)
        '
        '------------------------------------------------------------------------------------------------------------------------------------------2
        Lx(16) = Lx(15)
        Ly(16) = Ly(15) + Sh - R_Angle * 2 + InstrWd * 2
        標準圓弧(Lx(16) - R_Angle, Ly(16) + R_Angle, R_Angle, 1)
        Lx(17) = Lx(16) - R_Angle
        Ly(17) = Ly(16) + R_Angle
        Lx(18) = Lx(17) - (HypotenuseA - (R_Angle * 2 + Baso_Bear))
        Ly(18) = Ly(17)
        LineGO1(Lx, Ly, 17, 18, 0)
        標準圓弧(Lx(18), Ly(18), R_Angle, 3)
        Lx(19) = Lx(18) - R_Angle
        Ly(19) = Ly(18) + R_Angle
        My1(5) = Ly(19)
        Lx(20) = Lx(19) - InstrWd
        Ly(20) = Ly(19)
        LineGO1(Lx, Ly, 19, 20, 0)
        '-----------------------------------------------------------------------------------------------------------------------------------------------------8
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill
        sX.Name = "Dstr_BoxTM_Line"
        sX.Selected = True
        SetOutLineColor(0, sX)
        My1(1) = Ly(20)
        '==================================================================================================================================================9
        crv = Draw.ActiveDocument.CreateCurve
        With Draw.ActiveLayer
            sX = .CreateLineSegment(Mx1(0), My1(0), Mx1(0), My1(0))
        End With
        LineGO1(Mx1, My1, 0, 1, 1)
        LineGO1(Mx1, My1, 2, 3, 1)
        LineGO1(Mx1, My1, 4, 5, 1)
        LineGO1(Mx1, My1, 6, 7, 1)
        LineGO1(Mx1, My1, 8, 9, 1)
        LineGO1(Mx1, My1, 10, 11, 1)
        LineGO1(Mx1, My1, 12, 13, 1)
        LineGO1(Mx1, My1, 14, 15, 1)
        '
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill
        sX.Name = "Dstr_Boxk_Line"
        sX.Selected = True
        SetOutLineColor(1, sX)
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"))
        S1 = Draw.ActiveSelection.Group
    End Sub
    ''' <summary>
    ''' Draws the main board as one closed curve. It starts at (-MoveX, -MoveY), goes up the left
    ''' side by Sh, Sl and Sl + Baso_Bear, and crosses the top with two tab notches and two slanted
    ''' steps of LineCx. It then comes down the right side past AY(0) by mirror amounts and crosses
    ''' the bottom back. 插孔 cuts two insert holes at the X of the top notches, and the fold lines
    ''' from LineX/LineY follow as a second curve. All four shapes are grouped as Dstr_BoardGroup0.
    ''' </summary>
    Public Sub 支架型一()
        ' LineCx finds the slant's horizontal step by similar triangles, C3/C1 of the rise
        ' Baso_Bear: 6.125 / 7.5 * 2 = 1.633 with the defaults. This is the same value as
        ' Deltoid_C.
        Dim C1 As Single = Sl + Baso_Bear
        Dim C2 As Single = Baso_Bear
        Dim C3 As Single = Deltoid_L + InstrWd
        Dim LineCx As Single = C3 / C1 * C2
        Dim S1 As Object
        ' With the defaults AY(0) = 13 + Paper_Gap. The lowest point of the outline is Sl + Sl +
        ' Baso_Bear = 13 below AY(0), so it sits at Paper_Gap, level with the strips' bottoms.
        AX(0) = -MoveX
        AY(0) = -MoveY
        '------------------------------------------------------------0,1 8
        LineX(0) = AX(0)
        LineY(0) = AY(0)
        LineY(1) = LineY(0)
        '
        AX(1) = AX(0)
        AY(1) = AY(0) + Sh
        LineX(2) = AX(1)
        LineY(2) = AY(1)
        LineY(3) = LineY(2)
        '
        AX(2) = AX(1)
        AY(2) = AY(1) + Sl
        LineX(4) = AX(2)
        LineY(4) = AY(2)
        LineY(5) = LineY(4)
        '
        AX(3) = AX(2)
        AY(3) = AY(2) + (Sl + Baso_Bear) - R_Angle
        AX(4) = AX(3) + R_Angle
        AY(4) = AY(3) + R_Angle
        '
        AX(5) = AX(4) + Stw - InstrWd - R_Angle * 2
        AY(5) = AY(4)
        AX(6) = AX(5) + R_Angle
        AY(6) = AY(4) - R_Angle
        '
        AX(7) = AX(6)
        AY(7) = AY(6) - (Sl / 2 + Baso_Bear - R_Angle)
        AX(8) = AX(7) + InstrWd
        AY(8) = AY(7)
        AX(9) = AX(8)
        AY(9) = AY(8) + (Sl / 2 + Baso_Bear - R_Angle)
        AX(10) = AX(9) + R_Angle
        AY(10) = AY(9) + R_Angle
        '
        AX(11) = AX(10) + (Deltoid_L - LineCx - R_Angle)
        AY(11) = AY(10)
        AX(12) = AX(11) + R_Angle
        AY(12) = AY(11) - R_Angle
        '-----------------------------------------------------------------------------
        AX(13) = AX(12)
        AY(13) = AY(12) - (Baso_Bear - R_Angle)
        AX(14) = AX(13) + LineCx
        AY(14) = AY(13) + Baso_Bear

        ' The middle span is Sw less both slant-and-tab allowances: 37 - (6.125 + 0.5) * 2 = 23.75
        ' with the defaults.
        AX(15) = AX(14) + Sw - (C3 + InstrWd) * 2
        AY(15) = AY(14)
        AX(16) = AX(15) + LineCx
        AY(16) = AY(15) - Baso_Bear
        AX(17) = AX(16)
        AY(17) = AY(16) + (Baso_Bear - R_Angle)
        '------------------------------------------------
        AX(18) = AX(17) + R_Angle
        AY(18) = AY(17) + R_Angle
        AX(19) = AX(18) + (Deltoid_L - LineCx - R_Angle)
        AY(19) = AY(18)
        AX(20) = AX(19) + R_Angle
        AY(20) = AY(19) - R_Angle
        '----------------------------------------------------------------
        AX(21) = AX(20)
        AY(21) = AY(20) - (Sl / 2 + Baso_Bear - R_Angle)
        AX(22) = AX(21) + InstrWd
        AY(22) = AY(21)
        AX(23) = AX(22)
        AY(23) = AY(22) + (Sl / 2 + Baso_Bear - R_Angle)
        AX(24) = AX(23) + R_Angle
        ' AY(24) is taken from AY(3) directly, so the right top corner is level with the left one.
        AY(24) = AY(3) + R_Angle
        '
        AX(25) = AX(24) + (Stw - InstrWd - R_Angle * 2)
        AY(25) = AY(24)
        AX(26) = AX(25) + R_Angle
        AY(26) = AY(25) - R_Angle
        AX(27) = AX(26)
        AY(27) = AY(26) - (Sl + Baso_Bear - R_Angle)
        LineX(5) = AX(27)
        AX(28) = AX(27)
        AY(28) = AY(27) - Sl
        AX(29) = AX(28)
        AY(29) = AY(28) - Sh
        '------------------------------------------------------------
        crv = Draw.ActiveDocument.CreateCurve
        With Draw.ActiveLayer
            sX = .CreateLineSegment(AX(0), AY(0), AX(0), AY(0))
        End With
        LineGO1(AX, AY, 0, 3, 0)
        標準圓弧(AX(3), AY(3), R_Angle, 0)
        LineGO1(AX, AY, 4, 5, 0)
        標準圓弧(AX(5), AY(5), R_Angle, 1)
        LineGO1(AX, AY, 6, 9, 0)
        標準圓弧(AX(9), AY(9), R_Angle, 0)
        LineGO1(AX, AY, 10, 11, 0)
        標準圓弧(AX(11), AY(11), R_Angle, 1)

        LineGO1(AX, AY, 12, 17, 0)
        標準圓弧(AX(17), AY(17), R_Angle, 0)
        LineGO1(AX, AY, 18, 19, 0)
        標準圓弧(AX(19), AY(19), R_Angle, 1)
        '
        LineGO1(AX, AY, 20, 23, 0)
        標準圓弧(AX(23), AY(23), R_Angle, 0)
        LineGO1(AX, AY, 24, 25, 0)
        標準圓弧(AX(25), AY(25), R_Angle, 1)
        LineGO1(AX, AY, 26, 29, 0)
        '-------------------------------------------------------------3 4
        AX(30) = AX(29)
        AY(30) = AY(29) - Sl
        AX(31) = AX(30)
        AY(31) = AY(30) - (Sl + Baso_Bear - R_Angle)
        LineX(11) = AX(31)
        AX(32) = AX(31) - R_Angle
        AY(32) = AY(31) - R_Angle
        LineX(7) = AX(31)
        AX(33) = AX(32) - (Stw - InstrWd - R_Angle * 2)
        AY(33) = AY(32)
        AX(34) = AX(33) - R_Angle
        AY(34) = AY(33) + R_Angle
        '
        AX(35) = AX(34)
        AY(35) = AY(34) + (Sl / 2 + Baso_Bear - R_Angle)
        AX(36) = AX(35) - InstrWd
        AY(36) = AY(35)
        AX(37) = AX(36)
        AY(37) = AY(36) - (Sl / 2 + Baso_Bear - R_Angle)
        AX(38) = AX(37) - R_Angle
        AY(38) = AY(37) - R_Angle
        '
        AX(39) = AX(38) - (Deltoid_L - LineCx - R_Angle)
        AY(39) = AY(38)
        AX(40) = AX(39) - R_Angle
        AY(40) = AY(39) + R_Angle
        '
        AX(41) = AX(40)
        AY(41) = AY(40) + (Baso_Bear - R_Angle)

        AX(42) = AX(41) - LineCx
        AY(42) = AY(41) - Baso_Bear
        AX(43) = AX(42) - (Sw - (C3 + InstrWd) * 2)
        AY(43) = AY(42)
        AX(44) = AX(43) - LineCx
        AY(44) = AY(43) + Baso_Bear
        '
        AX(45) = AX(44)
        AY(45) = AY(44) - (Baso_Bear - R_Angle)
        AX(46) = AX(45) - R_Angle
        AY(46) = AY(45) - R_Angle
        '----------------------------------------------
        AX(47) = AX(46) - (Deltoid_L - LineCx - R_Angle)
        AY(47) = AY(46)
        AX(48) = AX(47) - R_Angle
        AY(48) = AY(47) + R_Angle
        '
        AX(49) = AX(48)
        AY(49) = AY(48) + (Sl / 2 + Baso_Bear - R_Angle)
        AX(50) = AX(49) - InstrWd
        AY(50) = AY(49)
        AX(51) = AX(50)
        AY(51) = AY(50) - (Sl / 2 + Baso_Bear - R_Angle)
        AX(52) = AX(51) - R_Angle
        AY(52) = AY(51) - R_Angle

        AX(53) = AX(52) - (Stw - InstrWd - R_Angle * 2)
        AY(53) = AY(52)
        AX(54) = AX(53) - R_Angle
        AY(54) = AY(53) + R_Angle
        AX(55) = AX(54)
        AY(55) = AY(54) + (Sl + Baso_Bear - R_Angle)
        LineX(6) = AX(55)
        LineY(6) = AY(55)
        LineY(7) = LineY(6)
        AX(56) = AX(55)
        AY(56) = AY(55) + Sl
        '---------------------------------------------------------------------------------------------------------------------
        LineGO1(AX, AY, 29, 31, 0)
        標準圓弧(AX(31), AY(31), R_Angle, 2)
        LineGO1(AX, AY, 32, 33, 0)
        標準圓弧(AX(33), AY(33), R_Angle, 3)
        LineGO1(AX, AY, 34, 37, 0)
        標準圓弧(AX(37), AY(37), R_Angle, 2)
        LineGO1(AX, AY, 38, 39, 0)
        標準圓弧(AX(39), AY(39), R_Angle, 3)
        LineGO1(AX, AY, 40, 45, 0)
        標準圓弧(AX(45), AY(45), R_Angle, 2)
        LineGO1(AX, AY, 46, 47, 0)
        標準圓弧(AX(47), AY(47), R_Angle, 3)
        LineGO1(AX, AY, 48, 51, 0)
        標準圓弧(AX(51), AY(51), R_Angle, 2)
        LineGO1(AX, AY, 52, 53, 0)
        標準圓弧(AX(53), AY(53), R_Angle, 3)
        LineGO1(AX, AY, 54, 56, 0)
        '-----------------------------------------------------------------------------------------
        S1 = 插孔(AX(0) + Stw - InstrWd, AY(0) - Sh / 2, InstrWd, Sh * 2, 0, "InsterHole")
        S1.Name = "Dstr_InsterHole1"
        LineX(1) = AX(7)
        LineX(8) = LineX(1) + InstrWd
        LineY(8) = LineY(1)
        LineY(9) = LineY(8)

        S1 = 插孔(AX(21), AY(0) - Sh / 2, InstrWd, Sh * 2, 0, "InsterHole")
        S1.Name = "Dstr_InsterHole2"
        LineX(9) = AX(21)
        LineX(10) = LineX(9) + InstrWd
        LineY(10) = LineY(9)
        LineY(11) = LineY(10)
        '=======================================================================================
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill
        sX.Name = "Dstr_BoxTM_Line"
        sX.Selected = True
        SetOutLineColor(0, sX)
        '-------------------------------------------------------------------------------------------------
        LineX(3) = LineX(1)
        '-----------------------------------------------------------------------------------------------------------------------------
        LineX(12) = LineX(8)
        '
        LineY(12) = LineY(3)
        LineY(13) = LineY(12)
        LineX(13) = LineX(9)
        LineX(14) = LineX(10)
        LineY(14) = LineY(12)
        '
        LineX(15) = LineX(11)
        LineY(15) = LineY(14)
        '*************************************************************************************中間輔助線
        crv = Draw.ActiveDocument.CreateCurve
        With Draw.ActiveLayer
            sX = .CreateLineSegment(LineX(0), LineY(0), LineX(0), LineY(0))
        End With
        LineGO1(LineX, LineY, 0, 1, 1)
        LineGO1(LineX, LineY, 8, 9, 1)
        '
        Call LineGO1(LineX, LineY, 10, 11, 1)
        LineGO1(LineX, LineY, 2, 3, 1)
        LineGO1(LineX, LineY, 12, 13, 1)
        LineGO1(LineX, LineY, 14, 15, 1)

        LineGO1(LineX, LineY, 4, 5, 1)
        LineGO1(LineX, LineY, 6, 7, 1)
        '---------------------------------------------------------------------------------------------
        sX.Curve.CopyAssign(crv)
        sX.Fill.ApplyNoFill
        sX.Selected = True
        SetOutLineColor(1, sX)
        sX.Name = "Dstr_Boxk_Line"
        Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_Boxk_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoxTM_Line"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_InsterHole1"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_InsterHole2"))
        S1 = Draw.ActiveSelection.Group
        S1.Name = "Dstr_BoardGroup0"
    End Sub
    ''' <summary>
    ''' Adapts the shared form for this product by hiding unused controls and relabelling and moving
    ''' others. It then writes the default sizes in mm before 計算A is enabled and 分析 runs.
    ''' </summary>
    Private Sub GA001_Frm_左右支架型一_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' 計算A returns at once while InitFlage is False, so no calculation runs on a half-filled
        ' form.
        InitFlage = False
        comPaperUnit.Text = My.Settings.UnitSet
        GroupBoxEarStyle.Visible = False
        Label11.Visible = False
        Label9.Visible = False
        TxtTonHd.Visible = False
        GroupBoxTon1.Text = My.Resources.整體尺寸
        TongBuckChkBox.Visible = False
        Label8.Text = My.Resources.延伸尺寸
        GroupBoxStyle.Visible = False
        GroupBox6.Height = 118
        GroupBoxTon1.Top = GroupBox6.Height + 20
        GroupBoxTon1.Width = GroupBox6.Width
        Label8.Left = 25
        TxtTonWd.Left = 76
        TxtTonWd.Enabled = True
        Label10.Left = 142
        ' The defaults are in mm. 計算A divides them by 10, giving Sw 37, Sl 5.5, Sh 4 and Baso_Bear
        ' 2 cm.
        txt_SizeRL.Text = 370
        txt_SizeDep.Text = 55
        txt_SizeHieght.Text = 40
        TxtTonWd.Text = 20
        PictureBox1.Image = My.Resources.支架平面圖2
        印刷機TableAdapter.Fill(Me.DrawMakerDataSet.印刷機)
        InitFlage = True
        分析()
    End Sub
    ''' <summary>
    ''' ClosingExitSub already shows BA001_緩衝包材1, so that form is on screen before this one closes.
    ''' </summary>
    Public Overrides Sub ExitSub()
        Call ClosingExitSub()
        BA001_緩衝包材1.Show()
        Me.Close()
    End Sub
    Public Overrides Sub ClosingExitSub()
        BA001_緩衝包材1.Show()
    End Sub
    ''' <summary>
    ''' Draws one complete piece in a new document and tiles it: main board, then two strips placed
    ''' to its right, all grouped as Dstr_BoxGroup. Any exception is shown in a message box.
    ''' </summary>
    Public Overrides Sub 開始繪製()
        Try
            Dim Wid_Size1 As Single = 0
            Dim Heig_Size1 As Single = 0
            If mainModule.OpenCorelDraw = False Then Exit Sub
            WindowState = FormWindowState.Minimized
            計算A(Val(labModel_W.Text), Val(labModel_H.Text), Wid_Size1, Heig_Size1, Lin1, Paper1, True)

            Draw.Unit = cdrCentimeter
            Dim Doc As Object = Draw.CreateDocument()
            Doc.Unit = cdrCentimeter
            Doc.MasterPage.SetSize(Wid_Size, Heig_Size)
            LR1 = Doc.Pages(1).CreateLayer(My.Resources.尺寸台紙)
            ' The note gives the size back in mm: 55 X 370 X 40mm with the defaults.
            Call 寫說明文字(0.3, -1, Sl * 10 & " X " & Sw * 10 & " X " & Sh * 10 & "mm  " & "紙大: " & Val(LabPaperWd.Text) & " X " & Val(LabPaperHd.Text) & comPaperUnit.Text)

            Call 支架型一()

            三角支架(Sw + Stw * 2, -Sl - Sl - Stw)
            ' 三角支架 always names its group Dstr_Board. Renaming it at once leaves that name free
            ' for the group the second call makes.
            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_Board")
            S1.Name = "Dstr_BorarGroup1"

            ' The strips sit at x = Sw + 2 * Stw and one Sh1 further, 41 and 49 cm with the
            ' defaults. The three parts together are SingModel_Wd = 57 wide.
            Call 三角支架(Sw + Stw * 2 + (Sh + Stw * 2), -Sl - Sl - Stw)
            S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_Board")
            S1.Name = "Dstr_BorarGroup2"

            Draw.ActiveDocument.CreateSelection(Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BoardGroup0"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BorarGroup1"), Draw.ActivePage.Layers(My.Resources.尺寸台紙).SelectableShapes("Dstr_BorarGroup2"))
            S1 = Draw.ActiveSelection.Group
            S1.Name = "Dstr_BoxGroup"
            ' TurnTo_Flage comes from 計算A's test of whether the page had to be swapped.
            If TurnTo_Flage = True Then Call 拼版轉向() Else Call 拼版()

            全螢幕預覽() '先放大才縮小,否則無作用
            全螢幕預覽() '先放大才縮小,否則無作用

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads sizes, paper thickness and layout spacing from the form into the class fields, derives
    ''' every length the drawing methods use, and sizes one piece and the whole page in cm. A page
    ''' taller than wide is swapped to landscape. When isPicture is False it also returns the page
    ''' size in the print unit through pmw/pmh. It then reports the sheet count split into whole
    ''' multiples of 500 and a remainder. It returns the number of pieces per page; with InitFlage
    ''' False it returns 0 and changes nothing.
    ''' </summary>
    Public Overrides Function 計算A(Model_W1 As Single, Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, isPicture As Boolean) As Integer
        If InitFlage = False Then Exit Function
        Sw = Val(txt_SizeRL.Text) / 10
        Sl = Val(txt_SizeDep.Text) / 10
        Sh = Val(txt_SizeHieght.Text) / 10
        Baso_Bear = Val(TxtTonWd.Text) / 10
        ' If no radio button is checked, Paper_Depth keeps its previous value. The custom
        ' thickness is entered in mm and divided by 10.
        If RadioButton1.Checked = True Then Paper_Depth = 0.1 _
            Else If RadioButton2.Checked = True Then Paper_Depth = 0.2 _
            Else If RadioButton3.Checked = True Then Paper_Depth = 0.3 _
            Else If RadioButton4.Checked = True Then Paper_Depth = Val(TxtUserDefPaperDep.Text) / 10
        InstrWd = Paper_Depth * 2.5     '插舌寬度 紙厚度最少2.5倍
        ' Deltoid_L is three quarters of Sl + Baso_Bear: 7.5 * 0.75 = 5.625 with the defaults.
        Deltoid_L = (Sl + Baso_Bear) / 4 * 3

        '-----------------------------------------------------------------------
        Model_W = Model_W1
        Model_H = Model_H1
        Paper_Gap = Val(txtPaper_Gap.Text) / 10
        ' The grip size is converted to cm according to the print unit. A unit matching none of
        ' the cases leaves Grip_Size as it was.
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
        '--------------------------------------
        R_Angle = 0.5
        ' Stw and UPextend are both set to Baso_Bear, so the board's side allowance and the
        ' strip's extension stay equal.
        Stw = Baso_Bear
        ' By similar triangles with the slant's legs: 6.125 / 7.5 * 2 = 1.633 with 0.2 cm paper.
        Deltoid_C = (Deltoid_L + InstrWd) / (Sl + Baso_Bear) * Baso_Bear
        '
        '斜邊
        ' Slant of a triangle with legs Sl + Baso_Bear and Deltoid_L + InstrWd: sqrt(7.5^2 +
        ' 6.125^2) = 9.683 with the defaults.
        HypotenuseA = Math.Sqrt((Sl + Baso_Bear) ^ 2 + (Deltoid_L + InstrWd) ^ 2)
        ' Hsize1 is the main board's full height, 7.5 + 5.5 + 4 + 5.5 + 7.5 = 30 with the
        ' defaults. Hsize2 is the length of the strip's right edge as 三角支架 builds it, 30.808.
        Hsize1 = (Sl + Baso_Bear) + Sl + Sh + Sl + (Sl + Baso_Bear)
        UPextend = Baso_Bear
        Sh1 = Sh + UPextend * 2
        Hsize2 = (Sl + Baso_Bear) + Paper_Depth + InstrWd + _
                  HypotenuseA + Deltoid_L + (Sl + Baso_Bear - Paper_Depth) '插舌寬度 厚度最少2.5倍
        ' One piece is the main board plus two strips side by side: 37 + 4 + 8 + 8 = 57 with the
        ' defaults.
        SingModel_Wd = Sw + Stw * 2 + (Sh + Stw * 2) + (Sh + Stw * 2)
        ' The taller part sets the height of one piece. The difference between the two heights,
        ' 0.81 with the defaults, goes into UseCommon_distance.
        If Hsize1 > Hsize2 Then singModel_Hd = Hsize1 : UseCommon_distance = Hsize1 - Hsize2 Else singModel_Hd = Hsize2 : UseCommon_distance = Hsize2 - Hsize1
        '-------------------------------------------------------------------------------------------
        Wid_Size = SingModel_Wd * Model_W + (Gap_W) * (Model_W - 1)      '別忘了間距，至少兩個模切片時要(模數-1)個間隔
        ' Each row join overlaps by UseCommon_distance. Defaults, two rows and Gap_H = 0: 30.81 *
        ' 2 - 0.81 = 60.81.
        Heig_Size = singModel_Hd * Model_H + (Gap_H) * (Model_H - 1) - UseCommon_distance * (Model_H - 1)
        ' When the block is taller than wide, the two sides are swapped. TurnTo_Flage then makes
        ' 開始繪製 tile with 拼版轉向, which turns the piece a quarter turn.
        If Heig_Size > Wid_Size Then
            Dim tmp As Single
            tmp = Heig_Size
            Heig_Size = Wid_Size
            Wid_Size = tmp
            TurnTo_Flage = True
        Else
            TurnTo_Flage = False
        End If
        ' MoveX and MoveY shift the drawing origins so that the parts start at Paper_Gap. MoveY
        ' also lifts everything by Sl + Sl + Stw, 13 with the defaults, which is how far the main
        ' board reaches below its start point.
        MoveX = -Paper_Gap
        MoveY = -(Sl + Sl + Stw) - Paper_Gap
        ' Margins are Paper_Gap on both sides of the width. The height gets Paper_Gap + 0.5 plus
        ' the grip size, less 0.5 when ChkTonToGrp is checked.
        Wid_Size = Wid_Size + (Paper_Gap * 2)
        Heig_Size = Heig_Size + Paper_Gap + 0.5
        Heig_Size = Heig_Size + Grip_Size
        If ChkTonToGrp.Checked = True Then Heig_Size = Heig_Size - 0.5
        If isPicture = False Then
            pmw = Wid_Size
            pmh = Heig_Size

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
                Case Else
                    pmw = 公分轉台寸(Wid_Size, 3)
                    pmh = 公分轉台寸(Heig_Size, 3)
            End Select
            Dim 張數 As Double

            ' Sheets needed are copies wanted over copies per sheet, raised to the next whole
            ' number when there is a fraction. For 1000 copies at 3 per sheet, 333.33 becomes 334.
            張數 = AppraiseNumber / (Model_W * Model_H)
            If 張數 <> Int(張數) Then
                張數 = Int(張數) + 1
            End If

            ' For example, 1234 sheets give 234 in LabPaper and (1234 - 234) / 500 = 2 in labLin.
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
    ''' Places Model_W by Model_H copies of Dstr_BoxGroup without turning the page. In row 1 the
    ''' original stays in column 1 and duplicates go every SingModel_Wd + Gap_W to the right. Later
    ''' rows duplicate every column, move up by singModel_Hd + Gap_H - UseCommon_distance per row,
    ''' and get a half turn when the row number is even.
    ''' </summary>
    Public Sub 拼版()
        Dim at As Integer
        Dim OffsetX As Single = 0
        Dim OffsetY As Single = 0
        For i As Integer = 1 To Model_H
            If at = 1 And i = 1 Then
                OffsetX = 0
            Else
                If i = 1 Then
                    OffsetX = 0
                Else
                    ' Row step with the defaults and Gap_H 0: 30.81 - 0.81 = 30, the height of the
                    ' main board.
                    OffsetY = OffsetY + singModel_Hd + Gap_H - UseCommon_distance
                    OffsetX = 0
                End If
            End If

            For at = 1 To Model_W
                If i = 1 Then
                    If at > 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & at
                        ' OffsetX grows by 57 + Gap_W per column with the defaults, measured from
                        ' the original group, which stays where it is.
                        OffsetX = OffsetX + SingModel_Wd + Gap_W
                        S1.Move(OffsetX, OffsetY)
                    End If
                Else
                    If at > 1 Then OffsetX = OffsetX + SingModel_Wd + Gap_W
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & at
                    ' Even rows get their half turn before they are moved into place.
                    If i Mod 2 = 0 Then
                        S1.Rotate(180.0)
                    End If
                    S1.Move(OffsetX, OffsetY)
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Used when 計算A swapped the page sides. The original group gets a quarter turn and a shift.
    ''' Copies then go in columns along X, one column per row index i, each singModel_Hd + Gap_H -
    ''' UseCommon_distance apart. Within a column they step along Y every SingModel_Wd + Gap_W, and
    ''' columns with an even index get a half turn.
    ''' </summary>
    Public Sub 拼版轉向()
        Dim OffsetX As Single = 0
        Dim OffsetY As Single = 0
        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup")
        S1.Rotate(-90.0)
        ' The shift is half the difference between the piece's sides: (30.81 - 57) / 2 = -13.1 in
        ' X and +13.1 in Y with the defaults. When the turn is about the group's centre, this puts
        ' the turned group back at the original lower-left corner.
        S1.Move((singModel_Hd - SingModel_Wd) / 2, -(singModel_Hd - SingModel_Wd) / 2)
        For i As Integer = 1 To Model_H
            If i = 1 Then
                OffsetX = 0
            Else
                OffsetX = OffsetX + singModel_Hd + Gap_H - UseCommon_distance
            End If

            ' OffsetY restarts at 0 for every column.
            If i Mod 2 = 0 Then
                OffsetY = 0
            Else
                OffsetY = 0
            End If

            For at As Integer = 1 To Model_W
                If i = 1 Then
                    If at <> 1 Then
                        S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                        S1.Name = "Dstr_BoxGroup" & i
                        If i Mod 2 = 0 Then
                            S1.Rotate(180)
                            OffsetY = OffsetY + singModel_Hd + Gap_W - UseCommon_distance
                        Else
                            If at Mod 2 = 0 Then
                                OffsetY = OffsetY + SingModel_Wd + Gap_W
                            Else
                                OffsetY = OffsetY + SingModel_Wd + Gap_W
                            End If
                        End If
                        '===
                        S1.Move(OffsetX, OffsetY)
                    End If
                Else
                    ' From the second column on, every position gets a duplicate, including at =
                    ' 1.
                    S1 = Draw.ActivePage.Layers(My.Resources.尺寸台紙).Shapes("Dstr_BoxGroup").Duplicate
                    S1.Name = "Dstr_BoxGroup" & i
                    If i Mod 2 = 0 Then
                        S1.Rotate(180.0)
                    Else
                    End If
                    '===
                    If at > 1 Then
                        OffsetY = OffsetY + SingModel_Wd + Gap_W
                    End If
                    S1.Move(OffsetX, OffsetY)
                End If

            Next
        Next

    End Sub
End Class
