Imports DrawMakerEx.My
Imports CorelDRAW

''' <summary>
''' 方型中折盒、三角盒、六面盒、開窗蓋盒、上掀式黏貼盒: 從選單開,以預設尺寸與印刷機 (對開機,寸) 分析,
''' 畫進替身,看各自的零件。
''' </summary>
Public Class FoldAndWindowBoxTests

    ''' <summary>從選單開 title;採用的排版 ("寬 X 長寸 n 模") 在印刷機的最小與最大之間。</summary>
    Private Shared Function Open(ByVal title As String) As DrawMakerFrmBas1
        SoftFunction = 4
        Dim f As DrawMakerFrmBas1 = OpenEntry(MyProject.Forms.A000_IconMain, title)
        Assert.Equal(title, f.Text)
        Dim size = f.ListBox1.SelectedItem.ToString().Split(" "c)
        Assert.InRange(Val(size(0)), Val(f.TexPrintMinWd.Text), Val(f.TexPrintMaxWd.Text))
        Assert.InRange(Val(size(2)), Val(f.TexPrintMinHd.Text), Val(f.TexPrintMaxHd.Text))
        Return f
    End Function

    ''' <summary>
    ''' 按 press (預設「下一步」) 到最後一頁並畫 (折線色設為洋紅)。每模都在紙內,折線是折線色、其餘是刀線色,
    ''' 開口的刀線子路徑兩兩相接 (外形封閉)。傳回第一模。
    ''' </summary>
    Private Shared Function DrawBox(ByVal f As DrawMakerFrmBas1, Optional ByVal press As Button = Nothing) As Shape
        Dim s = MySettings.Default, before = Application.Last
        s.KLine_M = 100 : s.KLine_K = 0
        Try
            Dim b = If(press, f.ButtonNext)
            For i = 1 To 3
                If Application.Last Is before Then b.PerformClick()
            Next
        Finally
            s.KLine_M = 0 : s.KLine_K = 100
        End Try
        Assert.NotSame(before, Application.Last)
        Dim sheet = LastPage().Layers("尺寸台紙"), doc = sheet.Page.Document
        Dim groups = sheet.ShapeList.Where(Function(g) g.Kind = "group").ToList()
        Assert.Equal(Val(f.labModel_W.Text) * Val(f.labModel_H.Text), groups.Count)
        For Each g In groups
            Dim x0, y0, x1, y1 As Double
            g.GetBounds(x0, y0, x1, y1)
            Assert.True(x0 > -0.001 And y0 > -0.001 And x1 < doc.Width + 0.001 And y1 < doc.Height + 0.001, g.Name)
            For Each m In g.Members
                Dim c = m.Outline.Color
                Assert.Equal(If(m.Name = "Dstr_Boxk_Line", {0, 100, 0, 0}, {s.Knife_C, s.Knife_M, s.Knife_Y, s.Knife_K}), {c.C, c.M, c.Y, c.K})
            Next
        Next
        Dim box = sheet.Shapes("Dstr_BoxGroup")
        Dim ends = Cut(box).Where(Function(p) Not Closed(p)).SelectMany(Function(p) {Pt(p.StartX, p.StartY), Pt(p.Segments.Last.X, p.Segments.Last.Y)})
        Assert.Empty(ends.GroupBy(Function(e) e).Where(Function(e) e.Count() Mod 2 = 1).Select(Function(e) e.Key))
        Return box
    End Function

    Private Shared Function Pt(ByVal x As Double, ByVal y As Double) As String
        Return Math.Round(x, 3).ToString("0.000") & "," & Math.Round(y, 3).ToString("0.000")
    End Function

    Private Shared Function Closed(ByVal p As SubPath) As Boolean
        Return Pt(p.StartX, p.StartY) = Pt(p.Segments.Last.X, p.Segments.Last.Y)
    End Function

    ''' <summary>一模裡刀線的子路徑 (折線以外的成員)。</summary>
    Private Shared Function Cut(ByVal box As Shape) As List(Of SubPath)
        Return box.Members.Where(Function(m) m.Name <> "Dstr_Boxk_Line").SelectMany(Function(m) m.Curve.SubPaths).ToList()
    End Function

    Private Shared Function Creases(ByVal box As Shape) As List(Of SubPath)
        Return box.Members.Single(Function(m) m.Name = "Dstr_Boxk_Line").Curve.SubPaths
    End Function

    ''' <summary>子路徑各點外框的 "短邊 X 長邊" (取到千分位)。</summary>
    Private Shared Function Size(ByVal p As SubPath) As String
        Dim xs = p.Segments.Select(Function(s) s.X).Append(p.StartX), ys = p.Segments.Select(Function(s) s.Y).Append(p.StartY)
        Dim a = Math.Round(xs.Max() - xs.Min(), 3), b = Math.Round(ys.Max() - ys.Min(), 3)
        Return Math.Min(a, b) & " X " & Math.Max(a, b)
    End Function

    ''' <summary>count 個插孔 (封閉的四邊形): 長同舌寬 2、寬兩個紙厚,兩端各接著一條折線。</summary>
    Private Shared Sub AssertSlots(ByVal box As Shape, ByVal count As Integer)
        Dim slots = Cut(box).Where(AddressOf Closed).ToList()
        Assert.Equal(Enumerable.Repeat("0.2 X 2", count), slots.Select(AddressOf Size))
        Dim creaseEnds = Creases(box).SelectMany(Function(p) {Pt(p.StartX, p.StartY), Pt(p.Segments.Last.X, p.Segments.Last.Y)}).ToList()
        For Each slot In slots
            Assert.Equal(2, slot.Segments.Where(Function(s) creaseEnds.Contains(Pt(s.X, s.Y))).Count())
        Next
    End Sub

    <Fact>
    Public Sub MidFoldBoxLocksTwoTonguesIntoSlotsAtTheSquare()
        Dim f = Open("方型中折盒")
        Try
            ' 它自己的 開始繪製 逐頁往下走: 按三次「開始繪製」也畫得出來。
            Dim box = DrawBox(f, f.Button1)
            Assert.Equal(2, f.TabControl1.SelectedIndex)
            Dim knife = Cut(box)
            ' 舌扣一: 舌寬 2、伸出 1.5 - 0.05,舌端兩個圓角,舌根是折線。
            Dim tongues = knife.Where(Function(p) p.Segments.Where(Function(s) s.IsCurve).Count() = 2).ToList()
            Assert.Equal({"1.45 X 2", "1.45 X 2"}, tongues.Select(AddressOf Size))
            For Each t In tongues
                Assert.Contains(Creases(box), Function(c) Size(c) = "0 X 2" And {Pt(c.StartX, c.StartY), Pt(c.Segments(0).X, c.Segments(0).Y)}.Contains(Pt(t.StartX, t.StartY)))
            Next
            ' 舌扣插孔一橫一直。
            AssertSlots(box, 2)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TriangleBoxTurnsItsTonguesOntoTheTriangleEdges()
        Dim f = Open("三角盒")
        Try
            Dim box = DrawBox(f)
            ' 四個舌扣三各自成形、轉到三角形的斜邊上: 舌頸接上斜邊的缺口 (DrawBox 已查外形封閉)。
            Dim tongues = box.Members.Where(Function(m) m.Name.StartsWith("Ton")).ToList()
            Assert.Equal(4, tongues.Count)
            For Each t In tongues
                Dim p = t.Curve.SubPaths.Single()
                ' 舌頸 2 - 0.2,舌身寬 2 (兩肩之間),伸出 1.5。
                Dim xs = p.Segments.Select(Function(s) s.X).Prepend(p.StartX).ToList(), ys = p.Segments.Select(Function(s) s.Y).Prepend(p.StartY).ToList()
                Dim d = Function(a As Integer, b As Integer) Math.Round(Math.Sqrt((xs(a) - xs(b)) ^ 2 + (ys(a) - ys(b)) ^ 2), 3)
                Assert.Equal({1.8, 2.0}, {d(0, xs.Count - 1), d(2, xs.Count - 3)})
            Next
            AssertSlots(box, 4)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub HexagonBoxHasPointedEndsAndRoundedTuckFlaps()
        Dim f = Open("六面盒")
        Try
            Dim knife = Cut(DrawBox(f))
            ' 兩個六角形端面: 四個三角形,底 SH 5、高 2.5。
            Dim points = knife.Where(Function(p) p.Segments.Count = 2 And Size(p) <> "0 X 5").ToList()
            Assert.Equal(Enumerable.Repeat("2.5 X 5", 4), points.Select(AddressOf Size))
            ' 兩片插舌的四個圓角,半徑 糊邊 1.5 / 3。
            Dim corners = knife.Where(Function(p) p.Segments.Count = 1 And p.Segments(0).IsCurve).ToList()
            Assert.Equal(Enumerable.Repeat("0.5 X 0.5", 4), corners.Select(AddressOf Size))
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>每一種列出的排版 (轉向與否、單雙列) 畫出來都在紙內、模數相符。</summary>
    <Fact>
    Public Sub EveryListedLayoutDrawsInsideTheSheet()
        For Each title In {"方型中折盒", "三角盒", "六面盒"}
            Dim f = Open(title)
            Try
                For i = 0 To f.ListBox1.Items.Count - 1
                    f.ListBox1.SelectedIndex = i
                    DrawBox(f)
                Next
            Finally
                f.Close()
            End Try
        Next
    End Sub

End Class
