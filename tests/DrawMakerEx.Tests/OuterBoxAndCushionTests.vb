Imports DrawMakerEx.My

''' <summary>外箱A1斜邊 (BA024)、左右支架型一 (GA001) 與隔板襯底 (GA003)。</summary>
Public Class OuterBoxAndCushionTests

    ''' <summary>列出的排版都合乎印刷機;按「下一步」到最後一頁再按「繪製稿件」,傳回畫好的尺寸台紙圖層。</summary>
    Private Shared Function AnalyseAndDraw(ByVal f As DrawMakerFrmBas1) As CorelDRAW.Layer
        ' Each entry splits on " X " into a width part and a height part. Val reads only the
        ' leading number of each part, so any text after the height is ignored. Assert.InRange is
        ' inclusive, so a size equal to the press limit still passes.
        Assert.NotEmpty(f.ListBox1.Items)
        For Each item As String In f.ListBox1.Items
            Dim sizes = item.Split({" X "}, StringSplitOptions.None)
            Assert.InRange(Val(sizes(0)), Val(f.TexPrintMinWd.Text), Val(f.TexPrintMaxWd.Text))
            Assert.InRange(Val(sizes(1)), Val(f.TexPrintMinHd.Text), Val(f.TexPrintMaxHd.Text))
        Next
        ' The loop stops on the last tab without clicking it, so the extra click on the next line
        ' is the one that draws.
        While f.TabControl1.SelectedIndex < f.TabControl1.TabCount - 1
            f.ButtonNext.PerformClick()
        End While
        f.ButtonNext.PerformClick()
        ' LastPage reads the active page of the most recently drawn document, so this must run
        ' after the drawing click.
        Dim sheet = LastPage().Layers(Res.尺寸台紙)
        ' Expected copies equal across × down from the two labels, e.g. 2 × 3 must give 6
        ' top-level shapes whose names start with "Dstr_BoxGroup". CInt throws if either label is
        ' not numeric.
        Assert.Equal(CInt(f.labModel_W.Text) * CInt(f.labModel_H.Text), Named(sheet, "Dstr_BoxGroup").Count)
        Return sheet
    End Function

    ''' <summary>每一模都在頁面裡,左、右、下三邊留的都是紙邊留白 margin (公分)。</summary>
    Friend Shared Sub KeepsTheMargins(ByVal page As CorelDRAW.Page, ByVal margin As Double)
        ' The opposite extremes let the first group's bounds replace them. If the layer has no
        ' such group, they stay extreme and the margin asserts fail.
        Dim x0 = Double.MaxValue, y0 = Double.MaxValue, x1 = Double.MinValue, y1 = Double.MinValue
        For Each g In Named(page.Layers(Res.尺寸台紙), "Dstr_BoxGroup")
            Dim a, b, c, d As Double
            ' GetBounds gives left, bottom, right, top. That order is why y0 is the bottom edge
            ' checked below.
            g.GetBounds(a, b, c, d)
            x0 = Math.Min(x0, a) : y0 = Math.Min(y0, b) : x1 = Math.Max(x1, c) : y1 = Math.Max(y1, d)
        Next
        ' Left, bottom and right must equal the margin to three decimals. The top only has to lie
        ' between the margin and the page height, so spare space above the last row is allowed.
        Assert.Equal(margin, x0, 3)
        Assert.Equal(margin, y0, 3)
        Assert.Equal(margin, page.Document.Width - x1, 3)
        Assert.InRange(y1, margin, page.Document.Height)
    End Sub

    ''' <summary>紙邊留白清空也照樣列出排版;模間左右 0、上下 30 mm,畫出清單上 modules 模的排版,留足紙邊。</summary>
    Private Shared Sub GapsAndMarginsHold(ByVal f As DrawMakerFrmBas1, ByVal modules As Integer)
        ' An empty paper-margin field must still produce layouts, not an empty list.
        f.txtPaper_Gap.Text = ""
        Assert.NotEmpty(f.ListBox1.Items)
        ' A paper margin of 10 mm is the 1 cm passed to KeepsTheMargins below. The horizontal
        ' module gap is 0 and the vertical gap is 30 mm.
        f.txtPaper_Gap.Text = "10" : f.txtGap_W.Text = "0" : f.txtGap_H.Text = "30"
        ' This selects the entry whose text ends in " <modules> 模", e.g. " 2 模" for modules = 2.
        f.ListBox1.SelectedIndex = f.ListBox1.Items.Cast(Of String).ToList().FindIndex(Function(s) s.EndsWith(" " & modules & " " & Res.模))
        ' The form is still on the last tab from AnalyseAndDraw, so a single click redraws with
        ' the new gaps.
        f.ButtonNext.PerformClick()
        KeepsTheMargins(LastPage(), 1)
    End Sub

    ''' <summary>
    ''' Single throws if no member, or more than one member, of the group has that exact name.
    ''' </summary>
    Private Shared Function Member(ByVal group As CorelDRAW.Shape, ByVal name As String) As CorelDRAW.Shape
        Return group.Members.Single(Function(s) s.Name = name)
    End Function

    <Fact>
    Public Sub DividerLinerFromTheMainMenuDrawsAndReturnsToIt()
        ' The divider liner opens straight from the main menu, with no submenu in between.
        Dim f As GA003_Frm_隔板襯底 = OpenEntry(MyProject.Forms.A000_IconMain, "隔板襯底")
        Try
            ' 折線色設成洋紅,與替身線條預設的黑色分開。
            MySettings.Default.KLine_M = 100 : MySettings.Default.KLine_K = 0
            Dim g = AnalyseAndDraw(f).Shapes("Dstr_BoxGroup")
            ' 外框 1..29 一圈,折線十條;折線用折線色。
            Assert.Equal(28, Member(g, "Dstr_BoxTM_Line").Curve.SubPaths.Single().Segments.Count)
            Dim creases = Member(g, "Dstr_Boxk_Line")
            ' Ten creases appear here as ten subpaths of one crease shape, not as ten separate
            ' shapes.
            Assert.Equal(10, creases.Curve.SubPaths.Count)
            ' KLine_K was set to 0 above, so a crease drawn in the default black (K 100) fails
            ' this check.
            Assert.Equal(MySettings.Default.KLine_K, creases.Outline.Color.K)
            GapsAndMarginsHold(f, 2) ' 轉向的 1 × 2
        Finally
            ' The Finally block restores the default crease colour even when an assert fails, so
            ' later tests start from black.
            MySettings.Default.KLine_M = 0 : MySettings.Default.KLine_K = 100
            f.Close()
        End Try
        ' Closing the form must bring the main menu back into view.
        Assert.True(MyProject.Forms.A000_IconMain.Visible)
    End Sub

    <Fact>
    Public Sub DividerLinerSaysSoWhenTheInnerWidthIsNotSmaller()
        Dim f As GA003_Frm_隔板襯底 = OpenEntry(MyProject.Forms.A000_IconMain, "隔板襯底")
        Try
            ' The inner width is set equal to the outer size, so it is not smaller. The final
            ' click should then raise exactly one message.
            f.TextBoxSW.Text = f.txt_SizeRL.Text
            While f.TabControl1.SelectedIndex < f.TabControl1.TabCount - 1
                f.ButtonNext.PerformClick()
            End While
            ' Messages closes each dialog and returns its text. The single-element array requires
            ' one message whose text is Res.裡面的寬度, and no other.
            Assert.Equal({Res.裡面的寬度}, Messages(Sub() f.ButtonNext.PerformClick()))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SideStandFromItsSubMenuDrawsRoundedPiecesAndReturnsToTheSubMenu()
        ' The side stand is reached through the cushion-packaging submenu, which is why that
        ' submenu, not the main menu, is checked after closing.
        Dim menu As BA001_緩衝包材1 = OpenEntry(MyProject.Forms.A000_IconMain, "緩衝包材")
        Dim f As GA001_Frm_左右支架型一 = OpenEntry(menu, "左右支架型一")
        Try
            Dim g = AnalyseAndDraw(f).Shapes("Dstr_BoxGroup")
            ' The member names are compared in order and exactly as drawn, including their
            ' spelling.
            Assert.Equal({"Dstr_BoardGroup0", "Dstr_BorarGroup1", "Dstr_BorarGroup2"}, g.Members.Select(Function(m) m.Name))
            Dim board = g.Members(0)
            ' Only the first member, the board, is checked for the two holes.
            Assert.Equal(2, board.Members.Where(Function(m) m.Name.StartsWith("Dstr_InsterHole")).Count)
            For Each piece In g.Members
                ' 圓角是一段一段的四分之一圓: 從起點到終點橫直各走 R (0.5)。
                Dim arcs = Member(piece, "Dstr_BoxTM_Line").Curve.SubPaths.Where(Function(p) p.Segments.All(Function(s) s.IsCurve)).ToList()
                ' Arcs are subpaths made only of curve segments, and every piece must have at
                ' least one.
                Assert.NotEmpty(arcs)
                Assert.All(arcs, Sub(p)
                                     ' Math.Abs makes the check hold whichever way the quarter
                                     ' circle turns. Both legs must be 0.5 to four decimals.
                                     Assert.Equal(0.5, Math.Abs(p.Segments(0).X - p.StartX), 4)
                                     Assert.Equal(0.5, Math.Abs(p.Segments(0).Y - p.StartY), 4)
                                 End Sub)
            Next
            f.combPrintName.SelectedIndex = 2 : f.txt_SizeRL.Text = "200" '全開機,2 × 2 放得下
            ' Four modules fit because the full-size press and a 200 mm side were set on the line
            ' above.
            GapsAndMarginsHold(f, 4)
        Finally
            f.Close()
        End Try
        ' Closing the form returns to its submenu, while the main menu stays hidden.
        Assert.True(menu.Visible)
        Assert.False(MyProject.Forms.A000_IconMain.Visible)
        ' Hiding the submenu leaves only the main menu path for later tests, which reopen forms
        ' through OpenEntry.
        menu.Hide()
    End Sub


    ''' <summary>
    ''' The first OpenEntry opens the outer-box submenu, and the second opens the entry titled title
    ''' on that submenu.
    ''' </summary>
    Private Shared Function OpenOuterBox(ByVal title As String) As BA024_Frm_外箱A1斜邊
        Return OpenEntry(OpenEntry(MyProject.Forms.A000_IconMain, "外箱"), title)
    End Function

    ''' <summary>按「開始繪製」,傳回畫好的頁面。</summary>
    Private Shared Function Drawn(ByVal f As BA024_Frm_外箱A1斜邊) As CorelDRAW.Page
        ' This form draws on one button click, without stepping through tabs.
        f.Button1.PerformClick()
        Return LastPage()
    End Function

    ''' <summary>預設 400 × 300 × 300 mm、A 楞;頁面 145 × 62 公分,上下耳朵一樣深,頁面上下對稱。</summary>
    <Theory>
    <InlineData("外箱A1型斜邊", 0, 16)>
    <InlineData("外箱A1型斜邊手指孔", 2, 24)>
    Public Sub OuterBoxFromItsSubMenuDrawsBevelledFlapsAndReturnsToTheSubMenu(ByVal title As String, ByVal holes As Integer, ByVal arcs As Integer)
        Dim f = OpenOuterBox(title)
        Try
            Dim page = Drawn(f), sheet = page.Layers(Res.尺寸台紙)
            ' The page size is in centimetres, e.g. 145 × 62 for the default box.
            Assert.Equal({145.0, 62.0}, {page.Document.Width, page.Document.Height})
            ' 八片耳朵的兩個斜角各是一段弧;手指孔款多四個半個插孔,各有兩段弧。
            Dim outline = sheet.ShapeList.OrderBy(Function(s) s.Curve.SubPaths.Count).Last()
            ' The finger-hole variant adds 4 × 2 = 8 arcs to the 16, giving 24.
            Assert.Equal(arcs, outline.Curve.SubPaths.Where(Function(p) p.Segments.All(Function(g) g.IsCurve)).Count)
            ' The match is by name prefix, so every top-level shape whose name starts with
            ' "InsterHole" counts.
            Dim found = Named(sheet, "InsterHole")
            Assert.Equal(holes, found.Count)
            If holes > 0 Then
                ' 上下兩個手指孔對頁面中線對稱,對得上兩邊耳朵的半個插孔。
                Dim a, b, c, top, bottom As Double
                ' Only the bottom of the first hole and the top of the second are kept. Symmetry
                ' about the midline means they sum to the page height, e.g. 3 + 59 = 62.
                found(0).GetBounds(a, bottom, b, c)
                found(1).GetBounds(a, b, c, top)
                Assert.Equal(page.Document.Height, top + bottom, 4)
            End If
        Finally
            f.Close()
        End Try
        ' Closing returns to the outer-box submenu. Hiding it afterwards keeps it from lingering
        ' visible into the next test.
        Assert.True(MyProject.Forms.BA001_外箱.Visible)
        Assert.False(MyProject.Forms.A000_IconMain.Visible)
        MyProject.Forms.BA001_外箱.Hide()
    End Sub

    <Fact>
    Public Sub CheckBoxesAddGuidesCutMarksAndFiguresAndTheFluteSetsTheInset()
        Dim f = OpenOuterBox("外箱A1型斜邊")
        Try
            Dim page = Drawn(f)
            ' 導線: 糊邊與五條直摺位、四條橫的;裁切線記號十八個;尺寸 (mm) 在藏起來的尺寸標示圖層。
            Assert.Equal(10, page.GuidesLayer.ShapeList.Count)
            Assert.Equal(18, page.Layers(Res.裁切線).ShapeList.Single().Curve.SubPaths.Count)
            Dim figures = page.Layers(Res.尺寸標示)
            ' Assert.Equal compares the two sequences element by element, so the text shapes must
            ' also appear in this order.
            Assert.Equal({"400", "300", "400", "300", "300", "290", "150", "150"}, figures.ShapeList.Where(Function(s) s.Kind = "text").Select(Function(s) s.Text))
            Assert.False(figures.Visible)
            ' 每條尺寸線標在它那一邊的頁外 1 到 5 公分處。
            For Each line In figures.ShapeList.Where(Function(s) s.Kind <> "text")
                ' Only the first segment's end point is used to find where the line sits.
                Dim p = line.Curve.SubPaths.Single().Segments(0)
                ' The largest of the four values is the distance beyond the side the line lies
                ' past. For example, a point at y = -3 gives -p.Y = 3, which is inside 1..5.
                Assert.InRange({p.X - page.Document.Width, -p.X, p.Y - page.Document.Height, -p.Y}.Max(), 1, 5)
            Next

            ' With all three boxes cleared, the redraw must leave guides, cut marks and dimensions
            ' empty.
            f.Chk_GuideLine.Checked = False : f.Chk_CutLine.Checked = False : f.Chk_Dimension.Checked = False
            page = Drawn(f)
            Assert.Empty(page.GuidesLayer.ShapeList)
            Assert.Empty(page.Layers(Res.裁切線).ShapeList)
            Assert.Empty(page.Layers(Res.尺寸標示).ShapeList)

            ' 折線從面板邊 (x = 4) 內縮紙板厚度: A 楞 0.5、B 楞 0.3、AB 楞 0.8 公分,自訂的以 mm 填。
            Dim flutes = {f.RadioButtonA1, f.RadioButtonA2, f.RadioButtonA3, f.RadioButtonA4}
            Dim insets = {0.5, 0.3, 0.8, 0.4}
            ' The custom thickness is entered as 4 mm, which gives the 0.4 cm in the fourth inset.
            f.Tex_PaperDepthA.Text = "4"
            For i = 0 To 3
                flutes(i).Checked = True
                ' The first crease subpath must start at 4 plus the inset. For example, B flute
                ' gives 4 + 0.3 = 4.3.
                Assert.Equal(4 + insets(i), Drawn(f).Layers(Res.尺寸台紙).Shapes("Dstr_Boxk_Line").Curve.SubPaths(0).StartX, 4)
            Next
        Finally
            f.Close()
        End Try
        ' The submenu stays visible after Close, so it is hidden here.
        MyProject.Forms.BA001_外箱.Hide()
    End Sub
End Class
