Imports DrawMakerEx.My

''' <summary>
''' The tests drive G013格板襯底frm from its menu entry and check both the layouts it lists and the
''' CorelDraw shapes it draws.
''' </summary>
Public Class DividerInsertTests

    ''' <summary>格板襯底: 由選單開啟,列出合乎印刷機的排版,最後一步把刀線與折線畫進 CorelDraw。</summary>
    <Fact>
    Public Sub ListsLayoutsAndDrawsTheInsertAcrossTheSheet()
        Dim frm As G013格板襯底frm = OpenEntry(MyProject.Forms.A000_IconMain, "格板襯底")
        Try
            ' Every listed layout reads "W X H..." and is split on " X ". Val reads the leading
            ' number of each part and ignores the trailing unit, so both sides can be compared
            ' with the press's minimum and maximum.
            Dim maxW = Val(frm.TexPrintMaxWd.Text), maxH = Val(frm.TexPrintMaxHd.Text)
            Assert.NotEmpty(frm.ListBox1.Items)
            For Each item As String In frm.ListBox1.Items
                Dim sizes = item.Split({" X "}, StringSplitOptions.None)
                Assert.InRange(Val(sizes(0)), Val(frm.TexPrintMinWd.Text), maxW)
                Assert.InRange(Val(sizes(1)), Val(frm.TexPrintMinHd.Text), maxH)
            Next
            Dim across = CInt(frm.labModel_W.Text), down = CInt(frm.labModel_H.Text)
            ' The suggestion text must name the same module count as the across and down labels,
            ' e.g. 2 × 3 gives "6 " followed by Res.模.
            Assert.Contains(across * down & " " & Res.模, frm.LabSuggestionMessage.Text)

            ' 折線色設成洋紅,與替身線條預設的黑色分開。
            MySettings.Default.KLine_M = 100 : MySettings.Default.KLine_K = 0
            ' Three presses step the form through to the drawing step.
            For i = 1 To 3
                frm.Button1.PerformClick()
            Next

            Dim layer = LastPage().Layers(Res.尺寸台紙)
            ' There must be one group per module. The group named exactly "Dstr_BoxGroup" is the
            ' one inspected below.
            Dim groups = Named(layer, "Dstr_BoxGroup")
            Assert.Equal(across * down, groups.Count)
            Dim original = groups.First(Function(g) g.Name = "Dstr_BoxGroup")
            Dim outline = original.Members.Single(Function(s) s.Name = "Dstr_BoxTM_Line")
            ' The outer cut line is one closed sub-path of 28 segments, and the creases are 10
            ' separate sub-paths.
            Assert.Equal(28, outline.Curve.SubPaths.Single().Segments.Count)
            Dim creases = original.Members.Single(Function(s) s.Name = "Dstr_Boxk_Line")
            Assert.Equal(10, creases.Curve.SubPaths.Count)
            ' The K value of 0 set above shows the creases took the crease colour, not the shape's
            ' default black.
            Assert.Equal(MySettings.Default.KLine_K, creases.Outline.Color.K)
            Assert.Equal(MySettings.Default.Knife_C, outline.Outline.Color.C)
        Finally
            ' Finally puts back the default crease colour even when an assertion fails, so later
            ' tests are not affected.
            MySettings.Default.KLine_M = 0 : MySettings.Default.KLine_K = 100
            frm.Close()
        End Try
    End Sub

    ''' <summary>內外高度或左右差不到 10 mm: 改一次說一次,沒有排版可列。</summary>
    <Theory>
    <InlineData("TextBoxSR", "45", "裡面的高度")>
    <InlineData("TextBoxSW", "95", "裡面的寬度")>
    Public Sub InnerSizeTooCloseSaysSoOnceAndListsNothing(ByVal field As String, ByVal value As String, ByVal message As String)
        Dim frm As G013格板襯底frm = OpenEntry(MyProject.Forms.A000_IconMain, "格板襯底")
        Try
            ' Controls.Find with True also searches nested containers. Setting the text must raise
            ' exactly the one resource message named by the test data.
            Dim said = Messages(Sub() frm.Controls.Find(field, True).Single().Text = value)
            Assert.Equal({Res.ResourceManager.GetString(message, Res.Culture)}, said)
            Assert.Contains(Res.無符合印刷機可印尺寸, frm.ListBox1.Items.Cast(Of String))
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 模組正方時 1 × 2 與 2 × 1 的紙一樣大、價錢一樣 (最便宜),模數也一樣: 留住先找到的那一筆,
    ''' 顯示的模數與清單所選的一致。
    ''' </summary>
    <Fact>
    Public Sub TieKeepsTheFirstLayoutFound()
        Dim frm As G013格板襯底frm = OpenEntry(MyProject.Forms.A000_IconMain, "格板襯底")
        Try
            ' Index 1 is a press measured in 公分. With these sizes the module is square, so 1 × 2
            ' and 2 × 1 need the same sheet.
            frm.combPrintName.SelectedIndex = 1 '公分的印刷機
            frm.txt_SizeDep.Text = "180" : frm.TextBoxSL.Text = "160" '模組 28 × 28 公分
            ' The selected row and the across/down labels must both show the 1 × 2 layout that was
            ' found first, not the equal 2 × 1.
            Assert.Equal("58 X 30" & Res.公分 & " 2 " & Res.模, frm.ListBox1.Text)
            Assert.Equal("1", frm.labModel_W.Text)
            Assert.Equal("2", frm.labModel_H.Text)
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 模間左右 0、上下 30 mm: 3 × 4 與轉向的 2 × 5 都在頁面裡留足紙邊,清單列的紙大就是畫出的頁面。
    ''' </summary>
    <Fact>
    Public Sub RowGapCountsInTheListedSheetAndTheDrawing()
        Dim frm As G013格板襯底frm = OpenEntry(MyProject.Forms.A000_IconMain, "格板襯底")
        Try
            frm.txtGap_W.Text = "0" : frm.txtGap_H.Text = "30"
            ' Two presses reach the step where the across and down counts can be typed in.
            frm.Button1.PerformClick() : frm.Button1.PerformClick()
            For Each ab In {({3, 4}), ({2, 5})}
                frm.labModel_W.Text = ab(0) : frm.labModel_H.Text = ab(1)
                frm.Button1.PerformClick()
                Dim page = LastPage()
                ' The margin field is divided by 10 before it is compared with the page units of
                ' the drawing.
                OuterBoxAndCushionTests.KeepsTheMargins(page, Val(frm.txtPaper_Gap.Text) / 10)
                ' The drawn page size, converted by 公分轉台寸 to three decimals, must appear in the
                ' list with its module count. This shows the row gap was included in the listed
                ' sheet.
                Dim size = CSng(公分轉台寸(page.Document.Width, 3)) & " X " & CSng(公分轉台寸(page.Document.Height, 3))
                Assert.Contains(size & Res.寸 & " " & ab(0) * ab(1) & " " & Res.模, frm.ListBox1.Items.Cast(Of String))
            Next
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ShowsTheSheetInThePaperUnit()
        Dim w As New Label, h As New Label
        顯示紙張尺寸(Res.寸, Res.公分, 10, 20, w, h)
        ' When the units differ the sizes are converted, so 10 and 20 show as 30.3 and 60.61.
        Assert.Equal("30.3", w.Text)
        Assert.Equal("60.61", h.Text)
        顯示紙張尺寸(Res.吋, Res.吋, 31, 43, w, h)
        ' When both units are the same, the value is shown unchanged.
        Assert.Equal("31", w.Text)
    End Sub

End Class
