Imports DrawMakerEx.My

''' <summary>
''' 金字塔三角盒、開放盒、畚箕盒、屋頂盒、三角盒開放式、多邊酒盒、立方盒、錐形盒: 從選單開、以預設尺寸
''' 分析、畫進 CorelDraw 替身;再看表單選項在零件裡選到的分支。
''' </summary>
Public Class OpenAndPolygonBoxTests

    Private Shared Function Open(ByVal title As String) As DrawMakerEx.DrawMakerFrmBas1
        ' SoftFunction is set to 4 before the form is opened from the main icon window's menu.
        SoftFunction = 4
        Return OpenEntry(MyProject.Forms.A000_IconMain, title)
    End Function

    ''' <summary>按「下一步」到最後一頁再按「繪製稿件」(不得跳出訊息);傳回畫好的第一組。</summary>
    Private Shared Function DrawFirst(ByVal f As DrawMakerEx.DrawMakerFrmBas1) As CorelDRAW.Shape
        Assert.Empty(Messages(Sub()
                                  ' ButtonNext is pressed until the last tab is showing; one
                                  ' further press draws. No message may appear at any point.
                                  While f.TabControl1.SelectedIndex < f.TabControl1.TabCount - 1
                                      f.ButtonNext.PerformClick()
                                  End While
                                  f.ButtonNext.PerformClick()
                              End Sub))
        ' The group named "Dstr_BoxGroup" on the 尺寸台紙 layer of the newest page is returned.
        Return LastPage().Layers("尺寸台紙").Shapes("Dstr_BoxGroup")
    End Function

    Private Shared Function Member(ByVal g As CorelDRAW.Shape, ByVal name As String) As CorelDRAW.Shape
        Return g.Members.Single(Function(s) s.Name = name)
    End Function

    Private Shared Function Ink(ByVal s As CorelDRAW.Shape) As Integer()
        Return {s.Outline.Color.C, s.Outline.Color.M, s.Outline.Color.Y, s.Outline.Color.K}
    End Function

    ''' <summary>子路徑端點的寬與高,由小到大 (排版轉向時兩者對調)。</summary>
    Private Shared Function Extent(ByVal p As CorelDRAW.SubPath) As Double()
        Dim xs = p.Segments.Select(Function(s) s.X).Append(p.StartX), ys = p.Segments.Select(Function(s) s.Y).Append(p.StartY)
        Return {Math.Round(xs.Max - xs.Min, 3), Math.Round(ys.Max - ys.Min, 3)}.OrderBy(Function(d) d).ToArray()
    End Function

    ''' <summary>圖形外框的寬與高,由小到大。</summary>
    Private Shared Function Size(ByVal s As CorelDRAW.Shape) As Double()
        Dim x0, y0, x1, y1 As Double
        s.GetBounds(x0, y0, x1, y1)
        Return {Math.Round(x1 - x0, 3), Math.Round(y1 - y0, 3)}.OrderBy(Function(d) d).ToArray()
    End Function

    Private Shared Function Curves(ByVal p As CorelDRAW.SubPath) As Integer
        Return p.Segments.Where(Function(s) s.IsCurve).Count()
    End Function

    Private Shared Function Pt(ByVal p As CorelDRAW.SubPath, ByVal i As Integer) As Double()
        ' Point 0 is the start. Point i is the end of segment i − 1, so a five-segment path has
        ' points 0 to 5.
        If i = 0 Then Return {p.StartX, p.StartY}
        Return {p.Segments(i - 1).X, p.Segments(i - 1).Y}
    End Function

    Private Shared Function Dist(ByVal a As Double(), ByVal b As Double()) As Double
        Return Math.Sqrt((a(0) - b(0)) ^ 2 + (a(1) - b(1)) ^ 2)
    End Function

    ''' <summary>
    ''' 刀線裡五段的子路徑 (耳朵、凸片) 有 count 個: 根的兩點 (第 i、j 點) 都是折線的端點,伸出去的
    ''' 第 k 點比根離那組的中心遠。
    ''' </summary>
    Private Shared Sub FlapsStandOnTheirCreases(ByVal g As CorelDRAW.Shape, ByVal count As Integer, ByVal i As Integer, ByVal j As Integer, ByVal k As Integer)
        ' Every crease sub-path contributes its start and end point.
        Dim ends = Member(g, "Dstr_Boxk_Line").Curve.SubPaths.SelectMany(Function(p) {Pt(p, 0), Pt(p, p.Segments.Count)}).ToList()
        Dim x0, y0, x1, y1 As Double
        g.GetBounds(x0, y0, x1, y1)
        ' The centre of the whole group's bounds is used as the reference for which way a flap
        ' points.
        Dim c = {(x0 + x1) / 2, (y0 + y1) / 2}
        Dim flaps = Member(g, "Dstr_BoxTM_Line").Curve.SubPaths.Where(Function(p) p.Segments.Count = 5).ToList()
        Assert.Equal(count, flaps.Count)
        For Each f In flaps
            Assert.Contains(ends, Function(e) Dist(e, Pt(f, i)) < 0.001)
            Assert.Contains(ends, Function(e) Dist(e, Pt(f, j)) < 0.001)
            ' Point k must lie farther from the group centre than root point i, which shows the
            ' flap points outward.
            Assert.True(Dist(Pt(f, k), c) > Dist(Pt(f, i), c))
        Next
    End Sub

    ''' <summary>
    ''' 左右間距 0、上下間距 10 mm,排 1 × 3 模畫好 (這幾種盒排成一直列時轉向,列沿 x 排): 每模都在頁面裡;
    ''' 傳回相鄰兩列之間的空隙。
    ''' </summary>
    Private Shared Function RowGaps(ByVal f As DrawMakerEx.DrawMakerFrmBas1) As Double()
        f.txtGap_W.Text = "0" : f.txtGap_H.Text = "10"
        ' Jumping straight to the last tab lets the module counts be typed in before drawing.
        f.TabControl1.SelectedIndex = f.TabControl1.TabCount - 1
        f.labModel_W.Text = "1" : f.labModel_H.Text = "3"
        Dim page = DrawFirst(f).Layer.Page
        Dim boxes As New List(Of Double())
        For Each s In page.Layers("尺寸台紙").ShapeList.Where(Function(x) x.Kind = "group")
            Dim b(3) As Double
            s.GetBounds(b(0), b(1), b(2), b(3))
            ' The strict 0 lower bound means no module may start even slightly off the page.
            Assert.True(b(0) >= 0 AndAlso b(1) >= 0 AndAlso b(2) <= page.SizeWidth + 0.001 AndAlso b(3) <= page.SizeHeight + 0.001, s.Name)
            boxes.Add(b)
        Next
        ' The rows run along x, so sorting by left edge puts them in order.
        boxes = boxes.OrderBy(Function(b) b(0)).ToList()
        Assert.Equal(3, boxes.Count)
        ' Each gap is the next row's left edge minus the previous row's right edge.
        Return {Math.Round(boxes(1)(0) - boxes(0)(2), 3), Math.Round(boxes(2)(0) - boxes(1)(2), 3)}
    End Function

    <Theory>
    <InlineData("三角盒金字塔型")>
    <InlineData("開放盒型1")>
    <InlineData("畚箕盒I")>
    <InlineData("畚箕盒II")>
    <InlineData("屋頂盒")>
    <InlineData("三角盒開放式")>
    <InlineData("多邊酒盒")>
    <InlineData("立方盒")>
    <InlineData("錐形盒")>
    Public Sub EachFormFromItsMenuEntryAnalysesAndDraws(ByVal title As String)
        Dim f = Open(title)
        Dim settings = MySettings.Default
        Try
            Assert.Equal(title, f.Text)
            ' The product of the across and down labels is the number of groups the drawing must
            ' contain.
            Dim models = Val(f.labModel_W.Text) * Val(f.labModel_H.Text)
            Assert.True(models > 0 AndAlso f.ListBox1.SelectedIndex >= 0)
            ' 每種排版只列一次 (計算A 改寫尺寸欄時不再套一層 分析)。
            Assert.Equal(f.ListBox1.Items.Count, f.ListBox1.Items.Cast(Of Object)().Distinct().Count())
            settings.KLine_M = 100 : settings.KLine_K = 0 ' 洋紅的折線,與替身線條預設的黑色分開
            Dim g = DrawFirst(f)
            ' Every group on the layer is counted, not only the one named "Dstr_BoxGroup".
            Assert.Equal(models, g.Layer.ShapeList.Where(Function(s) s.Kind = "group").Count())
            Dim cut = Member(g, "Dstr_BoxTM_Line"), crease = Member(g, "Dstr_Boxk_Line")
            Assert.Equal({settings.Knife_C, settings.Knife_M, settings.Knife_Y, settings.Knife_K}, Ink(cut))
            Assert.Equal({settings.KLine_C, settings.KLine_M, settings.KLine_Y, settings.KLine_K}, Ink(crease))
            Dim paths = cut.Curve.SubPaths
            Select Case title
                Case "三角盒金字塔型" ' 一圈九邊的三角形展開,頂上是邊長 60 的正三角形
                    Assert.Equal(9, paths.Single().Segments.Count)
                    ' The first two sides must each be 6.0 drawing units, i.e. 60 mm.
                    Assert.All({Dist(Pt(paths(0), 0), Pt(paths(0), 1)), Dist(Pt(paths(0), 1), Pt(paths(0), 2))}, Sub(d) Assert.Equal(6.0, d, 3))
                Case "開放盒型1"
                    ' 疊放用的圓角凸片從兩側折線往外伸 2 × 0.5;底板插孔寬 2 倍紙厚、長 250 / 4。
                    FlapsStandOnTheirCreases(g, 2, 0, 5, 2)
                    Assert.Equal({0.2, 6.25}, Size(Member(g, "Dstr_BoxInsertHole1")))
                    Assert.Equal({0.2, 6.25}, Size(Member(g, "Dstr_BoxInsertHole2")))
                    ' 紙邊留白清空時當 0 算,照樣列出排版;填回去後列的與原先相同。
                    Dim listed = f.ListBox1.Items.Cast(Of Object)().ToList()
                    f.txtPaper_Gap.Text = ""
                    Assert.NotEmpty(f.ListBox1.Items)
                    ' Clearing the margin must change what is listed. Typing 10 back must restore
                    ' exactly the original list.
                    Assert.NotEqual(listed, f.ListBox1.Items.Cast(Of Object)())
                    f.txtPaper_Gap.Text = "10"
                    Assert.Equal(listed, f.ListBox1.Items.Cast(Of Object)())
                Case "畚箕盒I", "畚箕盒II" ' 兩個耳朵立在自己的折線上往外伸
                    ' Here the roots are points 1 and 4, with the tip at point 2.
                    FlapsStandOnTheirCreases(g, 2, 1, 4, 2)
                Case "屋頂盒" ' 舌扣插孔: 舌寬 80 / 4、紙厚高的方孔
                    ' The slot is a four-segment sub-path whose sides, in either orientation, are
                    ' 0.1 and 2.0.
                    Assert.Contains(paths, Function(p) p.Segments.Count = 4 AndAlso Extent(p).SequenceEqual({0.1, 2.0}))
                Case "多邊酒盒" ' 四個圓耳、兩個蓋子的插舌各兩個圓角;紙厚中時耳朵仍接上兩旁全高的邊,刀線封閉。
                    ' Curved segments are summed over all cut sub-paths.
                    Assert.Equal(8, paths.Sum(Function(p) Curves(p)))
                    ' RadioButton2 picks the medium board, and the redrawn cut line must leave no
                    ' unmatched end.
                    f.RadioButton2.Checked = True
                    Assert.Empty(OddEnds(Member(DrawFirst(f), "Dstr_BoxTM_Line").Curve.SubPaths))
                Case "三角盒開放式"
                    ' 底下 200 寬、糊邊 3 深的斜邊耳朵,兩個 R 角;蓋舌插的孔寬 200 / 8,高 2.5 倍紙厚。
                    Dim ear = paths.Single(Function(p) Curves(p) = 2 AndAlso p.Segments.Count = 7)
                    Assert.Equal({3.0, 20.0}, Extent(ear))
                    Dim hole = Member(g, "DrawStarInsertHole")
                    Assert.Equal(2, Curves(hole.Curve.SubPaths.Single()))
                    ' The hole is drawn in the knife colour, like the main cut line.
                    Assert.Equal(Ink(cut), Ink(hole))
                    Assert.Equal({0.25, 2.5}, Size(hole))
                    ' 底板兩旁斜摺的折線長同蓋深 60: 兩個 Hd 面 (深 × sin 45°) 在蓋下直角相接。
                    Dim gusset = Member(g, "Dstr_Boxk_Line").Curve.SubPaths.First(Function(p) Extent(p)(0) > 0 AndAlso Extent(p)(0) = Extent(p)(1))
                    Assert.Equal(6.0, Math.Round(Dist(Pt(gusset, 0), Pt(gusset, 1)), 3))
                Case "立方盒" ' 六面與八個耳一圈,八個小圓孔在同一組裡
                    Assert.Equal(24, paths.Single().Segments.Count)
                    Assert.Equal(8, g.Members.Where(Function(m) m.Name = "Dstr_BoxHole").Count())
                Case "錐形盒" ' 兩側片各兩個圓角
                    Assert.Equal(4, paths.Sum(Function(p) Curves(p)))
            End Select
        Finally
            ' The crease colour is reset in Finally, so later tests see the default black again.
            settings.KLine_M = 0 : settings.KLine_K = 100
            f.Close()
        End Try
    End Sub

    ''' <summary>上下、左右間距不同時,轉向排的各列照上下間距隔開,紙也照它算,每模都在頁面裡。</summary>
    <Theory>
    <InlineData("開放盒型1")>
    <InlineData("畚箕盒I")>
    <InlineData("畚箕盒II")>
    Public Sub TurnedRowsKeepTheRowGapOnThePage(ByVal title As String)
        Dim f = Open(title)
        Try
            ' A 10 mm row gap appears on the page as 1.0 between each pair of adjacent rows.
            Assert.Equal({1.0, 1.0}, RowGaps(f))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>選「厚」紙 (0.2 公分): 開放盒的插孔寬 2 倍、三角盒開放式的高 2.5 倍紙厚。</summary>
    <Theory>
    <InlineData("開放盒型1", "Dstr_BoxInsertHole1", 0.4, 6.25)>
    <InlineData("三角盒開放式", "DrawStarInsertHole", 0.5, 2.5)>
    Public Sub SlotsFollowTheThickBoard(ByVal title As String, ByVal hole As String, ByVal narrow As Double, ByVal length As Double)
        Dim f = Open(title)
        Try
            ' RadioButton3 selects the thick board before drawing.
            f.RadioButton3.Checked = True
            Assert.Equal({narrow, length}, Size(Member(DrawFirst(f), hole)))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>開程式後第一個畫的是錐形盒 (還沒有別的表單開過文件) 也畫得出來。</summary>
    <Fact>
    Public Sub ConeBoxDrawsAsTheFirstDrawing()
        Dim f = Open("錐形盒")
        Try
            ' Clearing DOC1 makes the draw behave as though no form has opened a document yet.
            DOC1 = Nothing
            Dim g = DrawFirst(f)
            ' The default cone layout must still draw two groups.
            Assert.Equal(2, g.Layer.ShapeList.Where(Function(s) s.Kind = "group").Count())
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 橫間距 0、直間距 10 mm (給了 size 時先填左右、深度、高度 mm),排 w × h 模畫出來 (轉向與否照 計算A):
    ''' 每一模都在頁面裡,兩模的刀線不互相穿過;立方盒每一模都帶著八個小圓孔。
    ''' </summary>
    <Theory>
    <InlineData("多邊酒盒", 2, 3)>
    <InlineData("立方盒", 3, 3)>
    <InlineData("立方盒", 8, 3)>
    <InlineData("錐形盒", 1, 3)>
    <InlineData("錐形盒", 2, 2)>
    <InlineData("錐形盒", 3, 2, "40", "100", "200")>
    Public Sub CopiesStayOnThePageWithTheRowGap(ByVal title As String, ByVal w As Integer, ByVal h As Integer, ParamArray size As String())
        Dim f = Open(title)
        Try
            ' In a single-line If, every statement after Then belongs to it, so all three sizes
            ' are set only when sizes were passed.
            If size.Length > 0 Then f.txt_SizeRL.Text = size(0) : f.txt_SizeDep.Text = size(1) : f.txt_SizeHieght.Text = size(2)
            f.txtGap_W.Text = "0" : f.txtGap_H.Text = "10"
            While f.TabControl1.SelectedIndex < f.TabControl1.TabCount - 1
                f.ButtonNext.PerformClick()
            End While
            ' The counts are typed in after reaching the last tab so that they replace whatever
            ' layout was selected.
            f.labModel_W.Text = w : f.labModel_H.Text = h
            Assert.Empty(Messages(Sub() f.ButtonNext.PerformClick()))
            Dim page = LastPage(), x0, y0, x1, y1 As Double
            Dim groups = page.Layers("尺寸台紙").ShapeList.Where(Function(s) s.Kind = "group").ToList()
            Assert.Equal(w * h, groups.Count)
            For Each g In groups
                g.GetBounds(x0, y0, x1, y1)
                ' There is no tolerance here, so no module may even touch past the page edge.
                Assert.True(x0 >= 0 AndAlso y0 >= 0 AndAlso x1 <= page.SizeWidth AndAlso y1 <= page.SizeHeight, g.Name & " 出了頁面")
                ' Skipping up to the current index checks each pair of groups only once.
                For Each other In groups.Skip(groups.IndexOf(g) + 1)
                    Assert.False(CutLinesCross(g, other), g.Name & " / " & other.Name)
                Next
                If title = "立方盒" Then Assert.Equal(8, g.Members.Where(Function(m) m.Name = "Dstr_BoxHole").Count())
            Next
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 盒子小到一張排得下二十模以上 (左右、深度、高度 mm,空的不填),選模數最多的排版,訂 50 張又多一盒:
    ''' 零頭不到 0.05 張也要多一張,共 51 張。
    ''' </summary>
    <Theory>
    <InlineData("三角盒開放式", "100", "30", "")>
    <InlineData("多邊酒盒", "25", "100", "")>
    <InlineData("立方盒", "30", "", "")>
    <InlineData("錐形盒", "20", "30", "80")>
    Public Sub AnOddBoxOverWholeSheetsTakesOneMoreSheet(ByVal title As String, ByVal rl As String, ByVal dep As String, ByVal hi As String)
        Dim f = Open(title)
        Try
            f.txt_SizeRL.Text = rl
            If dep <> "" Then f.txt_SizeDep.Text = dep
            If hi <> "" Then f.txt_SizeHieght.Text = hi
            ' A row such as "W X H寸 n 模" splits on spaces into W, X, H寸 and n, so field 3 is the
            ' module count.
            Dim items = f.ListBox1.Items.Cast(Of Object)().Select(Function(o) Val(o.ToString().Split(" "c)(3))).ToList()
            Dim most = items.IndexOf(items.Max())
            Assert.True(items(most) > 20)
            ' Ordering 50 full sheets plus one box must leave a remainder of 0 on labLin and round
            ' up to 51 sheets on LabPaper.
            f.txtAppraiseNumber.Text = items(most) * 50 + 1
            f.ListBox1.SelectedIndex = most
            Assert.Equal({"0", "51"}, {f.labLin.Text, f.LabPaper.Text})
        Finally
            f.Close()
        End Try
    End Sub

End Class
