Imports DrawMakerEx.My
Imports CorelDRAW

''' <summary>
''' 方型中折盒、三角盒、六面盒、開窗蓋盒、上掀式黏貼盒: 從選單開,以預設尺寸與印刷機 (對開機,寸) 分析,
''' 畫進替身,看各自的零件。
''' </summary>
Public Class FoldAndWindowBoxTests

    ''' <summary>
    ''' 從選單開 title,採用的排版 ("寬 X 長寸 n 模") 在印刷機的最小與最大之間;做完 check 關掉。
    ''' </summary>
    Private Shared Sub OnForm(ByVal title As String, ByVal check As Action(Of DrawMakerFrmBas1))
        ' SoftFunction is set to 4 before each form opens.
        SoftFunction = 4
        Dim f As DrawMakerFrmBas1 = OpenEntry(MyProject.Forms.A000_IconMain, title)
        Try
            Assert.Equal(title, f.Text)
            ' The selected item splits on spaces into width, "X", and length with its unit. Val
            ' drops the unit before the range check.
            Dim size = f.ListBox1.SelectedItem.ToString().Split(" "c)
            Assert.InRange(Val(size(0)), Val(f.TexPrintMinWd.Text), Val(f.TexPrintMaxWd.Text))
            Assert.InRange(Val(size(2)), Val(f.TexPrintMinHd.Text), Val(f.TexPrintMaxHd.Text))
            check(f)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 按 press (預設「下一步」) 到最後一頁並畫 (折線色設為洋紅)。每模都在紙內,折線是折線色、其餘是刀線色,
    ''' 開口的刀線子路徑兩兩相接 (外形封閉)。傳回第一模。
    ''' </summary>
    Private Shared Function DrawBox(ByVal f As DrawMakerFrmBas1, Optional ByVal press As Button = Nothing) As Shape
        ' Application.Last is captured here so the test can tell whether a press actually produced
        ' a new drawing.
        Dim s = MySettings.Default, before = Application.Last
        s.KLine_M = 100 : s.KLine_K = 0
        Try
            Dim b = If(press, f.ButtonNext)
            For i = 1 To 3
                ' The test presses at most three times and stops as soon as a drawing appears.
                ' This keeps a form that draws in fewer presses from drawing twice.
                If Application.Last Is before Then b.PerformClick()
            Next
        Finally
            s.KLine_M = 0 : s.KLine_K = 100
        End Try
        ' At least one press must have drawn something.
        Assert.NotSame(before, Application.Last)
        Dim sheet = LastPage().Layers("尺寸台紙"), doc = sheet.Page.Document
        Dim groups = sheet.ShapeList.Where(Function(g) g.Kind = "group").ToList()
        Assert.Equal(Val(f.labModel_W.Text) * Val(f.labModel_H.Text), groups.Count)
        For Each g In groups
            Dim x0, y0, x1, y1 As Double
            g.GetBounds(x0, y0, x1, y1)
            ' The 0.001 slack lets shapes that touch the page edge pass despite floating-point
            ' rounding.
            Assert.True(x0 > -0.001 And y0 > -0.001 And x1 < doc.Width + 0.001 And y1 < doc.Height + 0.001, g.Name)
            For Each m In g.Members
                Dim c = m.Outline.Color
                ' The crease colour is checked against the literal magenta that the settings above
                ' produce. Every other member must carry the knife colour.
                Assert.Equal(If(m.Name = "Dstr_Boxk_Line", {0, 100, 0, 0}, {s.Knife_C, s.Knife_M, s.Knife_Y, s.Knife_K}), {c.C, c.M, c.Y, c.K})
            Next
        Next
        Dim box = sheet.Shapes("Dstr_BoxGroup")
        ' OddEnds run over every cut sub-path of the first module must find no unmatched end.
        Assert.Empty(OddEnds(Cut(box)))
        Return box
    End Function

    ''' <summary>選用列出的排版裡左右 w 模、上下 h 模的那一種。</summary>
    Private Shared Sub Pick(ByVal f As DrawMakerFrmBas1, ByVal w As Integer, ByVal h As Integer)
        ' The loop selects rows one by one until both labels match or the list runs out. And binds
        ' tighter than Or here. The assertion after the loop catches the case where the list ran
        ' out without a match.
        Dim i = 0
        Do
            f.ListBox1.SelectedIndex = i : i += 1
        Loop Until f.labModel_W.Text = CStr(w) And f.labModel_H.Text = CStr(h) Or i = f.ListBox1.Items.Count
        Assert.Equal({CStr(w), CStr(h)}, {f.labModel_W.Text, f.labModel_H.Text})
    End Sub

    Private Shared Function Pt(ByVal x As Double, ByVal y As Double) As String
        ' Points are rounded and formatted to three decimals so they can be compared as strings
        ' without floating-point noise.
        Return Math.Round(x, 3).ToString("0.000") & "," & Math.Round(y, 3).ToString("0.000")
    End Function

    Private Shared Function Ends(ByVal p As SubPath) As String()
        Return {Pt(p.StartX, p.StartY), Pt(p.Segments.Last.X, p.Segments.Last.Y)}
    End Function

    Private Shared Function Closed(ByVal p As SubPath) As Boolean
        ' A sub-path is closed when its start point and the end of its last segment print the
        ' same.
        Return Ends(p)(0) = Ends(p)(1)
    End Function

    ''' <summary>一模裡刀線的子路徑 (折線以外的成員)。</summary>
    Private Shared Function Cut(ByVal box As Shape) As List(Of SubPath)
        ' Every member except the crease line counts as cut line, so extra cut members such as
        ' windows or tongues are included.
        Return box.Members.Where(Function(m) m.Name <> "Dstr_Boxk_Line").SelectMany(Function(m) m.Curve.SubPaths).ToList()
    End Function

    Private Shared Function Creases(ByVal box As Shape) As List(Of SubPath)
        Return box.Members.Single(Function(m) m.Name = "Dstr_Boxk_Line").Curve.SubPaths
    End Function

    ''' <summary>"短邊 X 長邊" (取到千分位)。</summary>
    Private Shared Function Dims(ByVal w As Double, ByVal h As Double) As String
        ' Putting the short side first makes the text independent of orientation, e.g. Dims(2,
        ' 1.45) and Dims(1.45, 2) both give "1.45 X 2".
        Return Math.Round(Math.Min(w, h), 3) & " X " & Math.Round(Math.Max(w, h), 3)
    End Function

    ''' <summary>子路徑各點的外框。</summary>
    Private Shared Function Size(ByVal p As SubPath) As String
        ' Only the start point and segment end points are measured, so a curve's bulge beyond its
        ' end points is not counted.
        Dim xs = p.Segments.Select(Function(s) s.X).Append(p.StartX), ys = p.Segments.Select(Function(s) s.Y).Append(p.StartY)
        Return Dims(xs.Max() - xs.Min(), ys.Max() - ys.Min())
    End Function

    ''' <summary>刀線裡 curves 段弧的子路徑的外框: 1 是圓角,2 是有兩個圓角的舌片。</summary>
    Private Shared Function Arcs(ByVal box As Shape, ByVal curves As Integer) As IEnumerable(Of String)
        ' For a single arc, the sub-path must consist of that one curved segment alone, which
        ' excludes longer paths that merely contain one curve.
        Return Cut(box).Where(Function(p) p.Segments.Where(Function(s) s.IsCurve).Count() = curves And (curves > 1 Or p.Segments.Count = 1)).Select(AddressOf Size)
    End Function

    ''' <summary>count 個插孔 (封閉的四邊形): 長同舌寬 2、寬兩個紙厚,兩端各接著一條折線。</summary>
    Private Shared Sub AssertSlots(ByVal box As Shape, ByVal count As Integer)
        ' Closed cut sub-paths are taken to be the slots, and each must measure two paper
        ' thicknesses by 2.
        Dim slots = Cut(box).Where(AddressOf Closed).ToList()
        Assert.Equal(Enumerable.Repeat("0.2 X 2", count), slots.Select(AddressOf Size))
        Dim creaseEnds = Creases(box).SelectMany(AddressOf Ends).ToList()
        For Each slot In slots
            ' Exactly two segment end points of each slot must coincide with a crease end, one
            ' crease at each end.
            Assert.Equal(2, slot.Segments.Where(Function(s) creaseEnds.Contains(Pt(s.X, s.Y))).Count())
        Next
    End Sub

    ''' <summary>
    ''' 開窗蓋盒: 窗 (自成一個圖形) 外框 size、四個圓角半徑 r,在窗面正中 (左右、上下最近的折線一樣遠);
    ''' 單線插孔 slot 大。
    ''' </summary>
    Private Shared Sub AssertWindow(ByVal box As Shape, ByVal size As String, ByVal r As String, ByVal slot As String)
        ' The window is the only member whose name lacks the "Dstr_" prefix.
        Dim window = box.Members.Single(Function(m) Not m.Name.StartsWith("Dstr_"))
        Dim x0, y0, x1, y1 As Double
        window.GetBounds(x0, y0, x1, y1)
        Assert.Equal(size, Dims(x1 - x0, y1 - y0))
        ' Corner sub-paths are those whose first segment is a curve, and each must span r by r.
        Assert.Equal(Enumerable.Repeat(r & " X " & r, 4), window.Curve.SubPaths.Where(Function(p) p.Segments(0).IsCurve).Select(AddressOf FoldAndWindowBoxTests.Size))
        Dim cx = (x0 + x1) / 2, cy = (y0 + y1) / 2
        ' Each crease is reduced to the bounding box of its first segment, which is enough to tell
        ' vertical lines from horizontal ones.
        Dim lines = Creases(box).Select(Function(p) New With {.x0 = Math.Min(p.StartX, p.Segments(0).X), .x1 = Math.Max(p.StartX, p.Segments(0).X), .y0 = Math.Min(p.StartY, p.Segments(0).Y), .y1 = Math.Max(p.StartY, p.Segments(0).Y)}).ToList()
        ' Vertical creases that span the window centre's height give signed horizontal distances
        ' to the centre. Horizontal creases that span the centre's x do the same vertically.
        Dim upright = lines.Where(Function(l) l.x1 - l.x0 < 0.001 And l.y0 < cy And cy < l.y1).Select(Function(l) l.x0 - cx).ToList()
        Dim level = lines.Where(Function(l) l.y1 - l.y0 < 0.001 And l.x0 < cx And cx < l.x1).Select(Function(l) l.y0 - cy).ToList()
        ' The nearest crease on the left and the nearest on the right must be equally far to three
        ' decimals, and likewise above and below.
        Assert.Equal(-upright.Where(Function(d) d < 0).Max(), upright.Where(Function(d) d > 0).Min(), 3)
        Assert.Equal(-level.Where(Function(d) d < 0).Max(), level.Where(Function(d) d > 0).Min(), 3)
        ' The slot must be the only closed cut sub-path, so the window's own outline must not be
        ' closed in the cut members.
        Assert.Equal({slot}, Cut(box).Where(AddressOf Closed).Select(AddressOf FoldAndWindowBoxTests.Size))
    End Sub

    <Fact>
    Public Sub MidFoldBoxLocksTwoTonguesIntoSlotsAtTheSquare()
        OnForm("方型中折盒", Sub(f)
                             ' 它自己的 開始繪製 逐頁往下走: 按三次「開始繪製」也畫得出來。
                             Dim box = DrawBox(f, f.Button1)
                             ' 舌扣一: 舌寬 2、伸出 1.5 - 0.05,舌端兩個圓角,舌根是折線。
                             Assert.Equal({"1.45 X 2", "1.45 X 2"}, Arcs(box, 2))
                             For Each t In Cut(box).Where(Function(p) Size(p) = "1.45 X 2")
                                 ' Each tongue must start at an end of a 2-long crease, which is
                                 ' its root.
                                 Assert.Contains(Creases(box), Function(c) Size(c) = "0 X 2" And Ends(c).Contains(Ends(t)(0)))
                             Next
                             ' 舌扣插孔一橫一直。
                             AssertSlots(box, 2)
                             ' 小盒左右 3、上下 6 模 (轉向): 上下模數是偶數時多移的一個舌位不帶到左右下一模,每模仍在紙內 (DrawBox 查)。
                             f.txt_SizeRL.Text = "80" : f.txt_SizeDep.Text = "30"
                             ' Pick fails if no listed layout is 3 across and 6 down for this
                             ' size.
                             Pick(f, 3, 6)
                             DrawBox(f)
                             ' 咬口以印刷機的單位 (寸) 計: 咬口多 1 寸,紙長也多 1 寸。
                             Dim w, h0, h1, lin, paper As Single
                             ' 計算A fills w, h, lin and paper through its ByRef arguments. Only h
                             ' is compared, before and after the grip is raised by one, to two
                             ' decimals.
                             f.計算A(1, 1, w, h0, lin, paper, False)
                             f.txtGrip_Size.Text = CStr(Val(f.txtGrip_Size.Text) + 1)
                             f.計算A(1, 1, w, h1, lin, paper, False)
                             Assert.Equal(1, h1 - h0, 2)
                         End Sub)
    End Sub

    <Fact>
    Public Sub TriangleBoxTurnsItsTonguesOntoTheTriangleEdges()
        OnForm("三角盒", Sub(f)
                           Dim box = DrawBox(f)
                           ' 四個舌扣三各自成形、轉到三角形的斜邊上: 舌頸接上斜邊的缺口 (DrawBox 已查外形封閉)。
                           Dim tongues = box.Members.Where(Function(m) m.Name.StartsWith("Ton")).ToList()
                           Assert.Equal(4, tongues.Count)
                           For Each t In tongues
                               ' 舌頸 2 - 0.2,舌身寬 2 (兩肩之間)。
                               Dim p = t.Curve.SubPaths.Single()
                               ' The start point is put first so that point indices match the
                               ' drawn order.
                               Dim xs = p.Segments.Select(Function(s) s.X).Prepend(p.StartX).ToList(), ys = p.Segments.Select(Function(s) s.Y).Prepend(p.StartY).ToList()
                               Dim d = Function(a As Integer, b As Integer) Math.Round(Math.Sqrt((xs(a) - xs(b)) ^ 2 + (ys(a) - ys(b)) ^ 2), 3)
                               ' The first-to-last distance is the neck, 1.8. The distance from
                               ' point 2 to the third from last is the body width, 2.0.
                               Assert.Equal({1.8, 2.0}, {d(0, xs.Count - 1), d(2, xs.Count - 3)})
                           Next
                           AssertSlots(box, 4)
                           ' 三角形上下的蓋片 (刀線各段的方向,度): 蓋頂與下面的三角形邊平行 (-30 / -150),蓋端斜 60°。
                           Dim turns = Cut(box).Select(Function(p) " " & String.Join(" ", p.Segments.Select(Function(s, i) Math.Round(Math.Atan2(s.Y - If(i = 0, p.StartY, p.Segments(i - 1).Y), s.X - If(i = 0, p.StartX, p.Segments(i - 1).X)) * 180 / Math.PI))) & " ")
                           Assert.Contains(turns, Function(t) t.Contains(" 60 -30 60 -30 -60 "))
                           Assert.Contains(turns, Function(t) t.Contains(" -120 -150 120 -150 120 "))
                       End Sub)
    End Sub

    <Fact>
    Public Sub HexagonBoxHasPointedEndsAndRoundedTuckFlaps()
        OnForm("六面盒", Sub(f)
                           Dim box = DrawBox(f)
                           ' 兩個六角形端面: 四個三角形,底 SH 5、高 2.5。
                           Assert.Equal(Enumerable.Repeat("2.5 X 5", 4), Cut(box).Where(Function(p) p.Segments.Count = 2).Select(AddressOf Size).Where(Function(s) s <> "0 X 5"))
                           ' 兩片插舌的四個圓角,半徑 糊邊 1.5 / 3。
                           Assert.Equal(Enumerable.Repeat("0.5 X 0.5", 4), Arcs(box, 1))
                           ' 紙邊留白空著當 0,照樣列出排版。
                           f.txtPaper_Gap.Text = ""
                           ' A blank margin field must still leave a real layout at the top of the
                           ' list, not the no-fit message.
                           Assert.NotEqual(Res.無符合印刷機可印尺寸, f.ListBox1.Items(0))
                       End Sub)
    End Sub

    <Fact>
    Public Sub WindowLidBoxCutsARoundedWindowCentredOnTheLidPanel()
        OnForm("開窗蓋盒", Sub(f)
                             ' 預設窗寬 = 寬 120 × 0.8、窗高 = 高 180 - 寬 × 0.2、圓角 = 窗寬 / 8 (mm);單線插孔長 =
                             ' 方形舌扣 (高 180 的三分之一取整) 兩端各加紙厚 0.1,寬一個紙厚。
                             Dim box = DrawBox(f)
                             ' Sizes are in cm. The window is 120 × 0.8 = 96 mm by 180 − 24 = 156
                             ' mm, with corners 96 / 8 = 12 mm. The slot is 60 + 2 × 1 = 62 mm
                             ' long and 1 mm wide.
                             AssertWindow(box, "9.6 X 15.6", "1.2", "0.1 X 6.2")
                             Assert.Contains(Cut(box), Function(p) p.Segments.Count = 3 And Size(p) = "0.95 X 6")
                             ' 自訂開窗尺寸、厚紙 (0.2)。
                             f.Chk_AutoWindSize.Checked = True
                             f.TextBoxSW.Text = "80" : f.TextBoxSL.Text = "120" : f.TextBoxSR.Text = "5"
                             f.RadioButton3.Checked = True
                             ' With the thick board, the slot grows to 60 + 2 × 2 = 64 mm long and
                             ' 2 mm wide. The window follows the typed 80 × 120 mm with 5 mm
                             ' corners.
                             AssertWindow(DrawBox(f), "8 X 12", "0.5", "0.2 X 6.4")
                             ' 窗比寬少不到 2 cm 就排不出。
                             f.TextBoxSW.Text = "101"
                             Assert.Equal(Res.無符合印刷機可印尺寸, f.ListBox1.Items(0))
                             ' 換了左右,預設窗重算時每種排版仍只列一次。
                             f.Chk_AutoWindSize.Checked = False
                             f.txt_SizeRL.Text = "150"
                             ' Every listed row must be distinct.
                             Assert.Equal(f.ListBox1.Items.Count, f.ListBox1.Items.Cast(Of Object)().Distinct().Count())
                             ' 紙邊留白空著當 0,照樣列出排版。
                             f.txtPaper_Gap.Text = ""
                             Assert.NotEqual(Res.無符合印刷機可印尺寸, f.ListBox1.Items(0))
                         End Sub)
    End Sub

    <Fact>
    Public Sub FlipTopBoxRoundsItsLidFlapsAndSlotsThemForTheTongues()
        OnForm("上掀式黏貼盒", Sub(f)
                                 Dim box = DrawBox(f)
                                 ' 兩片上掀蓋片各兩個半徑 E 3 的圓角。
                                 Assert.Equal(Enumerable.Repeat("3 X 3", 4), Arcs(box, 1))
                                 ' 兩個舌片寬 2,穿過蓋片折線上寬 2、高 0.2 的舌孔。
                                 Assert.Equal(2, Arcs(box, 2).Count())
                                 AssertSlots(box, 2)
                                 ' 小盒左右 2、上下 3 模 (轉向)、模間上下 3 cm: 左右的模沿紙短邊排,間距是紙短邊所算的模間左右,每模在紙內 (DrawBox 查)。
                                 f.txt_SizeRL.Text = "100" : f.txt_SizeDep.Text = "60" : f.txt_SizeHieght.Text = "30" : f.txt_Size2Side.Text = "20"
                                 f.txtGap_H.Text = "30"
                                 ' Pick asserts that the list offers 2 across by 3 down for this
                                 ' size, and DrawBox then checks that each module stays on the
                                 ' sheet.
                                 Pick(f, 2, 3)
                                 DrawBox(f)
                             End Sub)
    End Sub

    ''' <summary>
    ''' 每一種列出的排版 (轉向與否、單雙列) 畫出來都在紙內、模數相符;模間左右、上下 (mm) 不同時也是。
    ''' </summary>
    <Theory>
    <InlineData("0", "0")>
    <InlineData("0", "30")>
    <InlineData("30", "0")>
    Public Sub EveryListedLayoutDrawsInsideTheSheet(ByVal gapW As String, ByVal gapH As String)
        ' Every listed layout of every one of the five forms is selected and drawn under each gap
        ' pair.
        For Each title In {"方型中折盒", "三角盒", "六面盒", "開窗蓋盒", "上掀式黏貼盒"}
            OnForm(title, Sub(f)
                              f.txtGap_W.Text = gapW : f.txtGap_H.Text = gapH
                              For i = 0 To f.ListBox1.Items.Count - 1
                                  f.ListBox1.SelectedIndex = i
                                  DrawBox(f)
                              Next
                          End Sub)
        Next
    End Sub

End Class
