Imports DrawMakerEx.My

''' <summary>外箱A1斜邊 (BA024)、左右支架型一 (GA001) 與隔板襯底 (GA003)。</summary>
Public Class OuterBoxAndCushionTests

    ''' <summary>列出的排版都合乎印刷機;按「下一步」到最後一頁再按「繪製稿件」,傳回畫好的尺寸台紙圖層。</summary>
    Private Shared Function AnalyseAndDraw(ByVal f As DrawMakerFrmBas1) As CorelDRAW.Layer
        Assert.NotEmpty(f.ListBox1.Items)
        For Each item As String In f.ListBox1.Items
            Dim sizes = item.Split({" X "}, StringSplitOptions.None)
            Assert.InRange(Val(sizes(0)), Val(f.TexPrintMinWd.Text), Val(f.TexPrintMaxWd.Text))
            Assert.InRange(Val(sizes(1)), Val(f.TexPrintMinHd.Text), Val(f.TexPrintMaxHd.Text))
        Next
        While f.TabControl1.SelectedIndex < f.TabControl1.TabCount - 1
            f.ButtonNext.PerformClick()
        End While
        f.ButtonNext.PerformClick()
        Dim sheet = LastPage().Layers(Res.尺寸台紙)
        Assert.Equal(CInt(f.labModel_W.Text) * CInt(f.labModel_H.Text), Named(sheet, "Dstr_BoxGroup").Count)
        Return sheet
    End Function

    Private Shared Function Member(ByVal group As CorelDRAW.Shape, ByVal name As String) As CorelDRAW.Shape
        Return group.Members.Single(Function(s) s.Name = name)
    End Function

    <Fact>
    Public Sub DividerLinerFromTheMainMenuDrawsAndReturnsToIt()
        SoftFunction = 4
        Dim f As GA003_Frm_隔板襯底 = OpenEntry(MyProject.Forms.A000_IconMain, "隔板襯底")
        Try
            Dim g = AnalyseAndDraw(f).Shapes("Dstr_BoxGroup")
            ' 外框 1..29 一圈,折線十條;折線用折線色。
            Assert.Equal(28, Member(g, "Dstr_BoxTM_Line").Curve.SubPaths.Single().Segments.Count)
            Dim creases = Member(g, "Dstr_Boxk_Line")
            Assert.Equal(10, creases.Curve.SubPaths.Count)
            Assert.Equal(MySettings.Default.KLine_K, creases.Outline.Color.K)
        Finally
            f.Close()
        End Try
        Assert.True(MyProject.Forms.A000_IconMain.Visible)
    End Sub

    <Fact>
    Public Sub SideStandFromItsSubMenuDrawsRoundedPiecesAndReturnsToTheSubMenu()
        SoftFunction = 4
        Dim menu As BA001_緩衝包材1 = OpenEntry(MyProject.Forms.A000_IconMain, "緩衝包材")
        Dim f As GA001_Frm_左右支架型一 = OpenEntry(menu, "左右支架型一")
        Try
            Dim g = AnalyseAndDraw(f).Shapes("Dstr_BoxGroup")
            Assert.Equal({"Dstr_BoardGroup0", "Dstr_BorarGroup1", "Dstr_BorarGroup2"}, g.Members.Select(Function(m) m.Name))
            Dim board = g.Members(0)
            Assert.Equal(2, board.Members.Where(Function(m) m.Name.StartsWith("Dstr_InsterHole")).Count)
            For Each piece In g.Members
                ' 圓角是一段一段的四分之一圓: 從起點到終點橫直各走 R (0.5)。
                Dim arcs = Member(piece, "Dstr_BoxTM_Line").Curve.SubPaths.Where(Function(p) p.Segments.All(Function(s) s.IsCurve)).ToList()
                Assert.NotEmpty(arcs)
                Assert.All(arcs, Sub(p)
                                     Assert.Equal(0.5, Math.Abs(p.Segments(0).X - p.StartX), 4)
                                     Assert.Equal(0.5, Math.Abs(p.Segments(0).Y - p.StartY), 4)
                                 End Sub)
            Next
        Finally
            f.Close()
        End Try
        Assert.True(menu.Visible)
        Assert.False(MyProject.Forms.A000_IconMain.Visible)
        menu.Hide()
    End Sub

End Class
