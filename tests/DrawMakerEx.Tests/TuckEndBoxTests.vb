Imports DrawMakerEx.My
Imports CorelDRAW

''' <summary>
''' 插舌盒: 雙蓋盒 (BA001)、插底糊底盒 (BA002)、斜蓋盒 (BA009)、插底糊底展示盒 (BA025) 從選單開,以預設尺寸
''' 分析、畫進替身;再試零件隨標題與選項走的分支。折線色在測試裡設成洋紅,好與刀線、替身的預設黑色分開。
''' </summary>
Public Class TuckEndBoxTests

    Private Shared Function Open(ByVal title As String) As DrawMakerFrmBas1
        ' SoftFunction is set to 4 before every form opens, so each test starts from the same
        ' value.
        SoftFunction = 4
        Return OpenEntry(MyProject.Forms.A000_IconMain, title)
    End Function

    ''' <summary>
    ''' 按「下一步」到最後一頁再按「繪製稿件」(給了 down 時改排 across × down 模),檢查每個群組都在紙內、
    ''' 刀線與折線色、兩模的刀線不互相穿過,傳回尺寸台紙上的群組,原稿在前。
    ''' </summary>
    Private Shared Function Drawn(ByVal f As DrawMakerFrmBas1, Optional ByVal down As Integer = 0, Optional ByVal across As Integer = 1) As List(Of Shape)
        While f.TabControl1.SelectedIndex < f.TabControl1.TabCount - 1
            f.ButtonNext.PerformClick()
        End While
        ' In a single-line If, both colon-separated assignments belong to the Then part, so the
        ' layout changes only when down is given.
        If down > 0 Then f.labModel_W.Text = across : f.labModel_H.Text = down
        Dim s = MySettings.Default
        ' The crease colour is set just for the drawing click and restored in Finally, even if
        ' drawing throws.
        s.KLine_M = 100 : s.KLine_K = 0
        Try
            f.ButtonNext.PerformClick()
        Finally
            s.KLine_M = 0 : s.KLine_K = 100
        End Try
        ' Only group shapes on the sheet layer count as copies.
        Dim groups = LastPage().Layers("尺寸台紙").ShapeList.Where(Function(g) g.Kind = "group").ToList()
        Assert.Equal(Val(f.labModel_W.Text) * Val(f.labModel_H.Text), groups.Count)
        For Each g In groups
            Dim b = Bounds(g)
            ' The page size is rounded like the bounds, so floating noise at the paper edge does
            ' not fail the check.
            Assert.True(b(0) >= 0 And b(1) >= 0 And b(2) <= Math.Round(LastPage().SizeWidth, 3) And b(3) <= Math.Round(LastPage().SizeHeight, 3), g.Name & " 出了紙")
            ' 雙蓋盒換邊那幾列的刀線、折線叫 Dstr_Box2TM_Line、Dstr_Box2k_Line。
            Dim cut = g.Members.Single(Function(m) m.Name.EndsWith("TM_Line")).Outline.Color
            Dim crease = g.Members.Single(Function(m) m.Name.EndsWith("k_Line")).Outline.Color
            Assert.Equal({s.Knife_C, s.Knife_M, s.Knife_Y, s.Knife_K}, {cut.C, cut.M, cut.Y, cut.K})
            ' The crease must be the magenta set before drawing, not the settings' default black.
            Assert.Equal({0, 100, 0, 0}, {crease.C, crease.M, crease.Y, crease.K})
            ' 舌片、底片都伸不進別一模: 兩模的刀線不互相穿過。
            For Each other In groups.Skip(groups.IndexOf(g) + 1)
                Assert.False(CutLinesCross(g, other), g.Name & " / " & other.Name)
            Next
        Next
        ' False sorts before True, so the group named exactly "Dstr_BoxGroup" comes first. OrderBy
        ' is stable, so the rest keep their layer order.
        Return groups.OrderBy(Function(g) g.Name <> "Dstr_BoxGroup").ToList()
    End Function

    ''' <summary>外框 x0、y0、x1、y1,取到千分位。</summary>
    Private Shared Function Bounds(ByVal g As Shape) As Double()
        Dim x0, y0, x1, y1 As Double
        g.GetBounds(x0, y0, x1, y1)
        Return R(x0, y0, x1, y1)
    End Function

    Private Shared Function Paths(ByVal g As Shape, Optional ByVal name As String = "TM_Line") As List(Of SubPath)
        Return g.Members.Single(Function(m) m.Name.EndsWith(name)).Curve.SubPaths
    End Function

    ''' <summary>子路徑的段數與其中曲線段數。</summary>
    Private Shared Function Segs(ByVal p As SubPath) As Integer()
        ' For example, a lid subpath gives {5, 2}: five segments, two of them curves.
        Return {p.Segments.Count, p.Segments.Where(Function(s) s.IsCurve).Count()}
    End Function

    Private Shared Function Xs(ByVal p As SubPath) As IEnumerable(Of Double)
        Return {p.StartX}.Concat(p.Segments.Select(Function(s) s.X))
    End Function

    ''' <summary>上蓋: 兩邊、插舌兩個圓角、插舌頂邊。</summary>
    Private Shared Function Lids(ByVal g As Shape) As List(Of SubPath)
        ' Highest first, so index 0 is the upper lid.
        Return Paths(g).Where(Function(p) Segs(p).SequenceEqual({5, 2})).OrderByDescending(Function(p) p.StartY).ToList()
    End Function

    ''' <summary>
    ''' 各標題從選單開、排滿一張再畫。底部隨標題: 插底 (插底底片) 四面底片一條子路徑 20 段,勾插底兩側面各多
    ''' 一個三段的倒勾,糊底 (糊底底片) 12 段、前後兩面各多一條斜折線。斜蓋盒本來就有兩條斜折線 (斜面)。
    ''' 雙蓋盒沒有底片 (bottomSegments 0)。
    ''' </summary>
    <Theory>
    <InlineData("雙蓋盒1", 2, 0, 0)>
    <InlineData("雙蓋盒2", 2, 0, 0)>
    <InlineData("上蓋插底盒", 1, 20, 0)>
    <InlineData("上蓋勾插底盒", 1, 26, 0)>
    <InlineData("上蓋糊底盒", 1, 12, 2)>
    <InlineData("斜蓋盒插底型", 1, 20, 2)>
    <InlineData("斜蓋盒勾插底型", 1, 26, 2)>
    <InlineData("斜蓋盒糊底型", 1, 12, 4)>
    <InlineData("展示盒插底型", 1, 20, 0)>
    <InlineData("展示盒勾插底型", 1, 26, 0)>
    <InlineData("展示盒糊底型", 1, 12, 2)>
    Public Sub EachEntryAnalysesAndDrawsItsBoxAcrossTheSheet(ByVal title As String, ByVal lidCount As Integer, ByVal bottomSegments As Integer, ByVal slantCreases As Integer)
        Dim f = Open(title)
        Try
            Assert.Equal(title, f.Text)
            ' 只列合乎印刷機的排版,採用了其中一種。
            Assert.NotEqual(Res.無符合印刷機可印尺寸, f.ListBox1.Items(0))
            ' A layout is selected, and it places more than one module per sheet.
            Assert.True(f.ListBox1.SelectedIndex >= 0 And Val(f.labModel_W.Text) * Val(f.labModel_H.Text) > 1)
            Dim g = Drawn(f)(0)
            Assert.Equal(lidCount, Lids(g).Count)
            Assert.True(Paths(g, "k_Line").Count >= 8)
            If bottomSegments > 0 Then
                Assert.Equal(title.Contains("糊底"), f.RadioStyls2.Checked)
                Assert.Equal(title.Contains("勾"), f.chkInsertHook.Checked)
                ' 深度的三分之二 (6) 大過寬 (5): 糊片的斜邊從 5 - 6 / 2 起,斜折線要停在糊片裡。
                f.txt_SizeRL.Text = "50" : f.txt_SizeDep.Text = "90" : f.txt_SizeHieght.Text = "70"
                g = Drawn(f, 1)(0)
                ' The bottom piece is taken to be the cut subpath with the most segments.
                Dim bottom = Paths(g).OrderByDescending(Function(p) p.Segments.Count).First()
                Assert.Equal(bottomSegments, bottom.Segments.Count)
                ' 底片接在盒身底邊,從左端一路畫到右端 (四面寬)。
                Assert.Equal(bottom.StartY, bottom.Segments.Last().Y, 3)
                ' Four panels span 2 × (5 + 9) cm, which is (50 + 90) / 5 = 28.
                Assert.Equal((Val(f.txt_SizeRL.Text) + Val(f.txt_SizeDep.Text)) / 5, bottom.Segments.Last().X - bottom.StartX, 3)
                ' A slant crease is one whose first segment changes both x and y.
                Dim slants = Paths(g, "k_Line").Where(Function(p) p.StartX <> p.Segments(0).X And p.StartY <> p.Segments(0).Y).ToList()
                Assert.Equal(slantCreases, slants.Count)
                For Each c In slants.Where(Function(p) Math.Abs(p.StartY - bottom.StartY) < 0.001)
                    Dim x = c.Segments(0).X, y = c.Segments(0).Y
                    Dim py = {bottom.StartY}.Concat(bottom.Segments.Select(Function(q) q.Y)).ToList(), px = Xs(bottom).ToList()
                    ' The slant's end must lie on a horizontal segment of the bottom piece at the
                    ' same y, within that segment's x range (±0.001), so it stops inside the flap.
                    Assert.Contains(Enumerable.Range(1, px.Count - 1), Function(i) Math.Abs(py(i - 1) - y) < 0.001 And Math.Abs(py(i) - y) < 0.001 And x >= Math.Min(px(i - 1), px(i)) - 0.001 And x <= Math.Max(px(i - 1), px(i)) + 0.001)
                Next
            End If
            ' 厚紙加舌扣排兩列,舌片不伸進對面那一模 (Drawn 查)。
            f.TongBuckChkBox.Checked = True : f.RadioButton3.Checked = True
            Drawn(f, 2)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 斜蓋盒插底型 160 / 60 / 120、4000 個,排版 1 × 4 有兩模轉半圈: 插底只深到排版留給它的深度三分之二,
    ''' 轉過的那兩模的底片不穿過旁邊那一模 (Drawn 查)。
    ''' </summary>
    <Fact>
    Public Sub SlantLidTuckBottomStaysInTheRowTheLayoutLeaves()
        Dim f = Open("斜蓋盒插底型")
        Try
            f.txt_SizeRL.Text = "160" : f.txt_SizeDep.Text = "60" : f.txt_SizeHieght.Text = "120" : f.txtAppraiseNumber.Text = "4000"
            ' Four copies must be drawn, and Drawn also checks that none of their cut lines cross.
            Assert.Equal(4, Drawn(f).Count)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 模間留白左右 5、上下 15 (mm) 時排 across × down 模: 每模都在紙內、刀線不互相穿過 (Drawn 查),紙寬兩邊
    ''' 留的一樣,第一列各模間距一樣。展示盒轉向排三列時,第三列只隔留白,底片不伸進第二列。
    ''' </summary>
    <Theory>
    <InlineData("雙蓋盒1", 1, 3)>
    <InlineData("上蓋插底盒", 3, 2)>
    <InlineData("斜蓋盒插底型", 3, 2)>
    <InlineData("展示盒插底型", 3, 3)>
    <InlineData("展示盒糊底型", 1, 3)>
    Public Sub CopiesKeepTheGapsInsideTheSheet(ByVal title As String, ByVal across As Integer, ByVal down As Integer)
        Dim f = Open(title)
        Try
            f.txtGap_W.Text = "5" : f.txtGap_H.Text = "15"
            Dim groups = Drawn(f, down, across)
            ' The left gap of the leftmost copy must equal the right gap of the rightmost copy, to
            ' three decimals.
            Assert.Equal(groups.Min(Function(g) Bounds(g)(0)), LastPage().SizeWidth - groups.Max(Function(g) Bounds(g)(2)), 3)
            If across > 1 Then
                ' The first row is the set of copies whose rounded bottom equals that of the
                ' first-returned group.
                Dim xs = groups.Where(Function(g) Bounds(g)(1) = Bounds(groups(0))(1)).Select(Function(g) Bounds(g)(0)).OrderBy(Function(x) x).ToList()
                Assert.Equal(across, xs.Count)
                ' Every step between neighbouring x positions, rounded, must be the same single
                ' value, so the row is evenly spaced.
                Assert.Single(xs.Zip(xs.Skip(1), Function(a, b) Math.Round(b - a, 3)).Distinct())
            End If
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>上蓋插底盒 50 / 30 / 300 只排一模時轉向畫,沒有第二列的稿要刪,不跳錯誤訊息。</summary>
    <Fact>
    Public Sub TallTuckBottomBoxDrawsTurnedAlone()
        Dim f = Open("上蓋插底盒")
        Try
            f.txt_SizeRL.Text = "50" : f.txt_SizeDep.Text = "30" : f.txt_SizeHieght.Text = "300"
            ' The draw must finish without any message box appearing.
            Assert.Empty(Messages(Sub() Drawn(f, 1)))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>2001 個、每張 5 × 8 = 40 模: 50.025 張的零頭也要一張,共 51 張。</summary>
    <Theory>
    <InlineData("雙蓋盒1")>
    <InlineData("上蓋插底盒")>
    <InlineData("斜蓋盒插底型")>
    <InlineData("展示盒插底型")>
    Public Sub SheetsRoundUpAnyFraction(ByVal title As String)
        Dim f = Open(title)
        Try
            f.txtAppraiseNumber.Text = "2001"
            Assert.Equal(40, f.計算A(5, 8, 0, 0, 0, 0, False))
            ' The labels are read right after 計算A, which fills them: 2001 / 40 = 50.025 sheets,
            ' rounded up to 51.
            Assert.Equal({"0", "51"}, {f.labLin.Text, f.LabPaper.Text})
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>糊邊: 三段直線的那條子路徑。</summary>
    Private Shared Function Flap(ByVal g As Shape) As SubPath
        ' Single requires exactly one subpath of three straight segments, so a second such subpath
        ' throws.
        Return Paths(g).Single(Function(p) Segs(p).SequenceEqual({3, 0}))
    End Function

    Private Shared Function R(ParamArray v As Double()) As Double()
        ' Rounding to three decimals lets coordinates be compared exactly with SequenceEqual.
        Return v.Select(Function(x) Math.Round(x, 3)).ToArray()
    End Function

    ''' <summary>
    ''' 雙蓋盒2 的下蓋在第四面 (上蓋往右 SH + SW = 16)。雙蓋盒1 兩蓋同在第二面;排兩列時第二列換邊
    ''' (換邊稿的複本,兩蓋都在第四面),不換邊時第二列是轉了半圈的原稿 (糊邊從右邊到了左邊)。
    ''' </summary>
    <Fact>
    Public Sub DoubleLidBoxLidSidesAndItsSecondRow()
        Dim f = Open("雙蓋盒2")
        Try
            ' These are the entry's default choices, checked before anything is changed.
            Assert.True(DirectCast(f, BA001_Frm_雙蓋盒).RadioButton5.Checked And Not f.CheckBoxChangeSide.Checked)
            Dim top = Lids(Drawn(f, 1)(0))
            ' top(0) is the upper lid and top(1) the lower one. The lower lid's left edge must be
            ' 16 further right.
            Assert.Equal(16, Xs(top(1)).Min() - Xs(top(0)).Min(), 3)
        Finally
            f.Close()
        End Try
        f = Open("雙蓋盒1")
        Try
            Assert.True(DirectCast(f, BA001_Frm_雙蓋盒).RadioButton6.Checked And f.CheckBoxChangeSide.Checked)
            ' RadioButton2 picks medium board thickness.
            f.RadioButton2.Checked = True
            Dim rows = Drawn(f, 2)
            ' 紙厚中: 兩列的刀線外形都封閉,耳朵接上兩旁的邊 (盒身左邊短了 A_Size / 2,舌扣邊不短)。
            For Each g In rows
                Assert.Empty(OddEnds(Paths(g)))
            Next
            Dim top = Lids(rows(0))
            ' In the first row, both lids start at the same x.
            Assert.Equal(Xs(top(0)).Min(), Xs(top(1)).Min(), 3)
            ' In the second row, both lids sit 16 to the right of the first row's lids.
            Assert.True(Lids(rows(1)).All(Function(p) Math.Abs(Xs(p).Min() - Xs(top(0)).Min() - 16) < 0.001))
            f.CheckBoxChangeSide.Checked = False
            rows = Drawn(f, 2)
            ' Without the side change, the glue flap is right of the lid in the first row and left
            ' of it in the rotated second row.
            Assert.True(Xs(Flap(rows(0))).Min() > Xs(Lids(rows(0))(0)).Max())
            Assert.True(Xs(Flap(rows(1))).Max() < Xs(Lids(rows(1))(0)).Min())
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 雙蓋盒2 加舌扣 (舌寬 2、舌高 1.5,伸出 1.5 - 0.15 / 2)、耳型二、紙厚中: 第四面頂邊與第二面底邊各一個置中的圓頭舌片 (TongueLine1),
    ''' 舌根與舌端各一條折線;兩個上蓋的插舌折線中間各斷開 2 的舌孔 (UP_lid1);四個耳朵帶圓弧 (BoxEarNew2)。
    ''' 糊邊 (PastSideNew) 右糊在盒身右邊、左糊在左邊,兩端都只斜進 0.5。
    ''' </summary>
    <Fact>
    Public Sub DoubleLidBoxTongueEarsAndGlueSide()
        Dim f = Open("雙蓋盒2")
        Try
            f.TongBuckChkBox.Checked = True
            f.EarRadioButton2.Checked = True
            f.RadioButton2.Checked = True
            Dim g = Drawn(f, 1)(0)
            ' Tongues are the subpaths with seven segments, two of them curves.
            Dim tongues = Paths(g).Where(Function(p) Segs(p).SequenceEqual({7, 2})).ToList()
            Assert.Equal(2, tongues.Count)
            For Each t In tongues
                Dim s = t.Segments
                ' For example, the root starts 4 in and ends at 6, a width of 2. The far end is at
                ' 10, and the depth is 1.5 - 0.15 / 2 = 1.425.
                Assert.Equal(R(4, 6, 10, 1.425), R(s(0).X - t.StartX, s(5).X - t.StartX, s(6).X - t.StartX, Math.Abs(s(3).Y - t.StartY)))
            Next
            ' The Count = 1 test runs first, so Segments(0) is only read when it exists. The
            ' lambda matches a single horizontal segment exactly 2 long.
            Dim twoLong = Function(p As SubPath) p.Segments.Count = 1 AndAlso p.Segments(0).Y = p.StartY AndAlso Math.Round(Math.Abs(p.Segments(0).X - p.StartX), 3) = 2
            Assert.Equal(2, Paths(g).Where(twoLong).Count())
            Assert.Equal(4, Paths(g, "k_Line").Where(twoLong).Count())
            ' 耳朵的折線接著耳根的兩點,比面邊低 A_Size / 2 (中: 0.075);盒身左邊 (右糊時是刀線) 也短了這麼多,
            ' 上下兩端正好接上第一面的兩個耳朵。
            Dim ears = Paths(g).Where(Function(p) Segs(p).SequenceEqual({4, 1})).ToList()
            Assert.Equal(4, ears.Count)
            ' Each crease is reduced to its start and first segment end, rounded, for matching
            ' against ear points.
            Dim creases = Paths(g, "k_Line").Select(Function(p) R(p.StartX, p.StartY, p.Segments(0).X, p.Segments(0).Y)).ToList()
            For Each e In ears
                Dim s = e.Segments
                ' An ear's crease runs from its first segment end to its third segment end.
                Assert.Contains(creases, Function(c) c.SequenceEqual(R(s(0).X, s(0).Y, s(2).X, s(2).Y)))
                ' The larger of the two end drops must be 0.075, which is 0.15 / 2.
                Assert.Equal(0.075, Math.Max(Math.Abs(e.StartY - s(0).Y), Math.Abs(s(3).Y - s(2).Y)), 3)
            Next
            ' The left edge is the one vertical single-segment cut subpath at the smallest x in
            ' the whole cut line.
            Dim edge = Paths(g).Single(Function(p) p.Segments.Count = 1 And p.StartX = p.Segments(0).X And p.StartX = Paths(g).Min(Function(q) Xs(q).Min()))
            Dim earEnds = ears.SelectMany(Function(p) {R(p.StartX, p.StartY), R(p.Segments(3).X, p.Segments(3).Y)}).ToList()
            ' Both ends of that edge must coincide with an ear end point, so the outline is closed
            ' there.
            Assert.Contains(earEnds, Function(x) x.SequenceEqual(R(edge.StartX, edge.StartY)))
            Assert.Contains(earEnds, Function(x) x.SequenceEqual(R(edge.Segments(0).X, edge.Segments(0).Y)))

            Dim right = Flap(g)
            ' The right flap's first segment goes 2 right and 0.5 down, and it ends at the
            ' rightmost x of the cut line.
            Assert.Equal(R(2, -0.5), R(right.Segments(0).X - right.StartX, right.Segments(0).Y - right.StartY))
            Assert.Equal(Paths(g).Max(Function(p) Xs(p).Max()), right.Segments(0).X, 3)
            f.PastLeft_Check.Checked = True
            g = Drawn(f, 1)(0)
            Dim left = Flap(g)
            ' After the left glue option is chosen, the mirrored flap goes 2 left and 0.5 down,
            ' ending at the leftmost x.
            Assert.Equal(R(-2, -0.5), R(left.Segments(0).X - left.StartX, left.Segments(0).Y - left.StartY))
            Assert.Equal(Paths(g).Min(Function(p) Xs(p).Min()), left.Segments(0).X, 3)
            ' 舌高欄清空也照樣列出排版。
            f.TxtTonWd.Text = ""
            Assert.NotEqual(Res.無符合印刷機可印尺寸, f.ListBox1.Items(0))
        Finally
            f.Close()
        End Try
    End Sub

End Class
