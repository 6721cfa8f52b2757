Imports DrawMakerEx.My

''' <summary>
''' 盒型表單 (DrawMakerFrmBas1) 以袖套 200 × 100 × 50 mm 試: 預設印刷機是對開機 (寸,最小 15 × 10、
''' 最大 36 × 26),印 1000 個。
''' </summary>
Public Class BoxFormTests

    ''' <summary>
    ''' Sets SoftFunction before OpenEntry so it is in place while the form opens, then fixes the
    ''' paper unit to 寸 so the size labels the tests read are in 寸.
    ''' </summary>
    Private Shared Function OpenSleeve() As BA010_Frm_袖套
        SoftFunction = 4
        Dim f As BA010_Frm_袖套 = OpenEntry(MyProject.Forms.A000_IconMain, "袖套")
        f.comPaperUnit.Text = "寸"
        Return f
    End Function

    Private Shared Function Texts(ParamArray labels As Control()) As String()
        Return labels.Select(Function(c) c.Text).ToArray()
    End Function

    ''' <summary>按「下一步」到最後一頁,再按「繪製稿件」;傳回畫好的尺寸台紙圖層。</summary>
    Private Shared Function DrawSleeve(ByVal f As BA010_Frm_袖套) As CorelDRAW.Layer
        Dim before = CorelDRAW.Application.Last
        ' Clicks Next until the last tab shows; there the same button reads 繪製稿件 and draws.
        While f.TabControl1.SelectedIndex < f.TabControl1.TabCount - 1
            f.ButtonNext.PerformClick()
        End While
        Assert.Equal("繪製稿件", f.ButtonNext.Text)
        f.ButtonNext.PerformClick()
        Assert.NotSame(before, CorelDRAW.Application.Last)
        ' A string key finds the last layer of that name and throws ArgumentException when there
        ' is none, so a missing layer fails here by name.
        Return CorelDRAW.Application.Last.ActivePage.Layers("尺寸台紙")
    End Function

    Private Shared Function Member(ByVal group As CorelDRAW.Shape, ByVal name As String) As CorelDRAW.Shape
        ' Single fails when the group holds none or more than one member of that name.
        Return group.Members.Single(Function(s) s.Name = name)
    End Function

    ''' <summary>糊邊 (刀線裡三段的那條子路徑) 在折線的上方傳回 1,下方傳回 -1。</summary>
    Private Shared Function FlapSide(ByVal group As CorelDRAW.Shape) As Integer
        ' The flap is the one cut subpath with exactly three segments. The end of its middle
        ' segment is compared with the highest and lowest crease start y, and a value between them
        ' gives 0, which the callers reject.
        Dim flap = Member(group, "Dstr_BoxTM_Line").Curve.SubPaths.Single(Function(p) p.Segments.Count = 3)
        Dim creases = Member(group, "Dstr_Boxk_Line").Curve.SubPaths.Select(Function(p) p.StartY)
        If flap.Segments(1).Y > creases.Max() Then Return 1
        If flap.Segments(1).Y < creases.Min() Then Return -1
        Return 0
    End Function

    <Fact>
    Public Sub SleeveFromTheMenuDrawsTheCheapestLayout()
        Dim f = OpenSleeve()
        Dim settings = MySettings.Default
        Try
            Assert.Equal("袖套", f.Text)
            Assert.Equal({"200", "100", "50"}, Texts(f.txt_SizeRL, f.txt_SizeDep, f.txt_SizeHieght))
            ' 一模 31.5 × 20 cm (四面加 1.5 糊邊);合乎對開機的 9 種排版裡 1 × 3 最便宜。
            Assert.Equal(9, f.ListBox1.Items.Count)
            Assert.Equal("20.46 X 11.24寸 3 模", f.ListBox1.SelectedItem)
            Assert.Equal({"1", "3", "20.46", "11.24", "0", "334"}, Texts(f.labModel_W, f.labModel_H, f.LabPaperWd, f.LabPaperHd, f.labLin, f.LabPaper))

            ' MySettings.Default is shared by all tests, so the crease colour set here is put back
            ' in Finally.
            settings.KLine_C = 0 : settings.KLine_M = 100 : settings.KLine_K = 0
            Dim sheet = DrawSleeve(f)
            ' Precision 3 compares after rounding to three decimals. The page is the chosen 20.46
            ' × 11.24 寸 sheet in cm, about 3.03 cm per 寸 (62 / 20.46, 34.061 / 11.24).
            Assert.Equal(62, sheet.Page.Document.Width, 3)
            Assert.Equal(34.061, sheet.Page.Document.Height, 3)
            ' ShapeList runs back to front, so the names are checked in drawing order, one group
            ' per copy of the 1 × 3 layout.
            Dim groups = sheet.ShapeList.Where(Function(s) s.Kind = "group").ToList()
            Assert.Equal({"Dstr_BoxGroup", "Dstr_BoxGroup2", "Dstr_BoxGroup3"}, groups.Select(Function(g) g.Name))
            For Each g In groups
                Dim cut = Member(g, "Dstr_BoxTM_Line"), crease = Member(g, "Dstr_Boxk_Line")
                ' 刀線: 上下兩邊、沒糊的那一邊、糊邊;折線: 三條面線與糊邊那一邊。
                Assert.Equal(4, cut.Curve.SubPaths.Count)
                Assert.Equal(4, crease.Curve.SubPaths.Count)
                Assert.Equal({settings.Knife_C, settings.Knife_M, settings.Knife_Y, settings.Knife_K}, {cut.Outline.Color.C, cut.Outline.Color.M, cut.Outline.Color.Y, cut.Outline.Color.K})
                Assert.Equal({0, 100, 0, 0}, {crease.Outline.Color.C, crease.Outline.Color.M, crease.Outline.Color.Y, crease.Outline.Color.K})
                ' 排版轉了向,右糊的糊邊在上方。
                Assert.Equal(1, FlapSide(g))
            Next

            ' Drawing again makes a new session, and Shapes by name gives the newest top-level
            ' group.
            f.PastLeft_Check.Checked = True
            Assert.Equal(-1, FlapSide(DrawSleeve(f).Shapes("Dstr_BoxGroup")))
        Finally
            settings.KLine_M = 0 : settings.KLine_K = 100
            f.Close()
        End Try
        Assert.True(MyProject.Forms.A000_IconMain.Visible)
    End Sub

    ''' <summary>轉向的 2 × 4 排版: 欄距 0、列距 10 mm,每模都在紙內,相鄰兩模隔的正是輸入的間距。</summary>
    <Fact>
    Public Sub TurnedLayoutSpacesCopiesByTheGapsTheSheetCounts()
        Dim f = OpenSleeve()
        Try
            f.txtGap_W.Text = "0" : f.txtGap_H.Text = "10"
            ' Jumps straight to the last tab, so DrawSleeve's loop clicks nothing before drawing.
            f.TabControl1.SelectedIndex = f.TabControl1.TabCount - 1
            f.ListBox1.SelectedIndex = Enumerable.Range(0, f.ListBox1.Items.Count).First(Function(i) f.ListBox1.Items(i).EndsWith(" 8 模"))
            Assert.Equal({"2", "4"}, Texts(f.labModel_W, f.labModel_H))
            Dim sheet = DrawSleeve(f), boxes = New List(Of Double())
            For Each g In sheet.ShapeList.Where(Function(s) s.Kind = "group")
                Dim x0, y0, x1, y1 As Double
                g.GetBounds(x0, y0, x1, y1)
                ' Tight bounds, Bezier bulges included, must lie within the page.
                Assert.InRange(x0, 0, x1) : Assert.InRange(y0, 0, y1)
                Assert.InRange(x1, x0, sheet.Page.Document.Width) : Assert.InRange(y1, y0, sheet.Page.Document.Height)
                boxes.Add({x0, y0, x1, y1})
            Next
            Assert.Equal(8, boxes.Count)
            ' 轉向後列沿 x 排 (隔 1 cm),欄沿 y 排 (緊貼)。
            Dim gaps = Function(a As Integer) boxes.SelectMany(Function(p) boxes.Select(Function(q) Math.Round(q(a) - p(a + 2), 3))).Where(Function(d) d >= 0).Min()
            Assert.Equal({1.0, 0.0}, {gaps(0), gaps(1)})
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ListsWhatThePressTakesAndPicksTheCheapest()
        Dim f = OpenSleeve()
        Try
            ' 十萬個時印工與紙張比每模 100 重,一張排最多模的 2 × 5 最便宜。
            f.txtAppraiseNumber.Text = "100000"
            Assert.Equal("33.66 X 21.635寸 10 模", f.ListBox1.SelectedItem)
            Assert.Equal({"2", "5", "20", "0"}, Texts(f.labModel_W, f.labModel_H, f.labLin, f.LabPaper))
            ' 按一下列出的排版即採用。
            f.ListBox1.SelectedIndex = 3
            Assert.Equal({"2", "2", "21.45", "14.05", "50", "0"}, Texts(f.labModel_W, f.labModel_H, f.LabPaperWd, f.LabPaperHd, f.labLin, f.LabPaper))

            ' 最大只有 5 × 5 寸的印刷機排不下任何一種。
            f.DrawMakerDataSet.印刷機.Rows.Add("小機", "寸", 1, 1, 5, 5, 0.3)
            f.combPrintName.SelectedIndex = 4
            Assert.Equal({"沒有符合這台印刷機可印尺寸的排版。", "請確認印刷機的最小與最大尺寸。"}, f.ListBox1.Items.Cast(Of String)())
            Assert.Equal({"0", "0", "0", "0"}, Texts(f.labModel_W, f.labModel_H, f.LabPaperWd, f.LabPaperHd))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EmptyPaperGapCountsAsZero()
        Dim f = OpenSleeve()
        Try
            f.txtPaper_Gap.Text = "0"
            ' NotEmpty keeps two empty lists from passing as equal.
            Dim listed = f.ListBox1.Items.Cast(Of String)().ToList()
            f.txtPaper_Gap.Text = ""
            Assert.Equal(listed, f.ListBox1.Items.Cast(Of String)())
            Assert.NotEmpty(listed)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ShowsTheChosenPaperUnitAndKeepsIt()
        Dim f = OpenSleeve()
        Try
            f.comPaperUnit.Text = "公分"
            Assert.Equal({"62", "34.06"}, Texts(f.LabPaperWd, f.LabPaperHd))
            ' Reopening through OpenEntry rather than OpenSleeve avoids the 寸 override, so the
            ' unit saved on Close shows.
            f.Close()
            Assert.Equal("公分", MySettings.Default.UnitSet)
            f = OpenEntry(MyProject.Forms.A000_IconMain, "袖套")
            Assert.Equal({"公分", "62", "34.06"}, Texts(f.comPaperUnit, f.LabPaperWd, f.LabPaperHd))
        Finally
            ' f now holds the reopened form, which is the one closed here.
            MySettings.Default.UnitSet = "寸"
            f.Close()
        End Try
    End Sub

End Class
