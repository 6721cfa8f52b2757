''' <summary>
''' 盒型表單共用的視窗: 三個步驟的頁籤 (尺寸、印刷機、排版)、印刷機資料與排版分析。表單覆寫
''' 計算A (排 w × h 模時的紙張尺寸與令數)、開始繪製與 ShowPicture;分析 用表單自己的 計算A 試排版,
''' 列出合乎印刷機的排版並選最便宜的。
''' </summary>
Public Class DrawMakerFrmBas1

    ''' <summary>
    ''' 分析 列出的排版,從 1 起算,0 留著全是零 (沒有排版合乎時顯示它)。15 × 15 = 225 種。
    ''' </summary>
    Dim ModpW(230), ModpH(230) As Single  '印刷機單位的紙張寬、長
    Dim Modw(230), ModH(230) As Integer   '橫、直模數
    Dim Lin2(230), Paper2(230) As Single  '整令、零張
    Dim 可排數 As Integer                  '列出的排版數
    Dim 選用 As Integer                    '採用的排版
    Dim 分析中 As Boolean                  '分析 正在跑: 表單的 計算A 改寫尺寸欄時不再重新分析

    ''' <summary>
    ''' frmBase 的 Load 先把 InitFlage 設為 False;這裡填好印刷機,表單自己的 Load 隨後設預設值、
    ''' 把 InitFlage 設為 True 再執行 分析。
    ''' </summary>
    Private Sub DrawMakerFrmBas1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Filling the table moves the binding source, so CurrentChanged may call 分析 here; it
        ' returns at once because InitFlage is still False.
        Me.印刷機TableAdapter.Fill(Me.DrawMakerDataSet.印刷機)
        Me.comPaperUnit.Text = My.Settings.UnitSet
    End Sub

    ''' <summary>
    ''' frmBase 關閉時已叫出主選單;要回到哪裡由 ClosingExitSub 決定。
    ''' </summary>
    Private Sub DrawMakerFrmBas1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the chosen paper unit so that the next Load can restore it into comPaperUnit.
        My.Settings.UnitSet = Me.comPaperUnit.Text
        A000_IconMain.Hide()
        ' Overridable, so a form can choose which menu comes back; the base version shows the main
        ' form again.
        Call ClosingExitSub()
    End Sub

    ''' <summary>關閉表單後顯示的選單;GA001 改回它的子選單。</summary>
    Public Overridable Sub ClosingExitSub()
        A000_IconMain.Show()
    End Sub

    ''' <summary>
    ''' 排 Model_W1 × Model_H1 模時的紙張尺寸 (印刷機單位) 與令數;isPicture 為 True 時只算繪圖用的尺寸。
    ''' 傳回一張的模數。
    ''' </summary>
    Public Overridable Function 計算A(ByVal Model_W1 As Single, ByVal Model_H1 As Single, ByRef pmw As Single, ByRef pmh As Single, ByRef LIN1 As Single, ByRef PAPER1 As Single, ByVal isPicture As Boolean) As Integer
    End Function

    ''' <summary>
    ''' The base version draws nothing; each form overrides it, and both ButtonNext on the last tab
    ''' and Go開始繪製 reach it.
    ''' </summary>
    Public Overridable Sub 開始繪製()
    End Sub

    ''' <summary>frmBase 的「開始繪製」按鈕。</summary>
    Public Overrides Sub Go開始繪製()
        Call 開始繪製()
    End Sub

    ''' <summary>所選印刷機的單位 (公分、吋、寸)。</summary>
    Public ReadOnly Property bLabPrintUnit() As String
        Get
            Return labPrintUnit.Text
        End Get
    End Property

    ''' <summary>
    ''' 試 1 × 1 到 15 × 15 的排版,列出紙張在印刷機最小與最大尺寸之間的,每種的價格為印工 +
    ''' 紙張費用 + 模數 × 100,採用最便宜的,同價時取模數少的。
    ''' </summary>
    Public Sub 分析()
        Dim pW, pH, lin, paper As Single
        Dim modl As Integer
        Dim 張數, 價格, 最低價 As Double
        ' Returns before clearing the list or the arrays, so a call made while the form is still
        ' loading leaves them as they were.
        If InitFlage = False Then Exit Sub

        ' Val reads only a leading number, so an empty press field gives 0.
        Dim Maxw1 As Single = Val(TexPrintMaxWd.Text), Maxh1 As Single = Val(TexPrintMaxHd.Text)
        Dim Minw1 As Single = Val(TexPrintMinWd.Text), Minh1 As Single = Val(TexPrintMinHd.Text)
        可排數 = 0 : 選用 = 0 : 分析中 = True
        ' Finally always clears 分析中, even if 計算A throws; otherwise size edits would never start an
        ' analysis again.
        Try
            ListBox1.Items.Clear()
            For w1 As Integer = 1 To 15
                For h1 As Integer = 1 To 15
                    ' pW, pH, lin and paper come back through ByRef, and modl is the module count
                    ' of one sheet.
                    modl = Me.計算A(w1, h1, pW, pH, lin, paper, False)
                    ' Both bounds include their ends, and the sheet's width and height are each
                    ' checked against the press's own width and height in the press unit. For
                    ' example, with a press of 50–100 × 40–70, a sheet of 80 × 60 is listed.
                    If pW <= Maxw1 And pH <= Maxh1 And pW >= Minw1 And pH >= Minh1 Then
                        可排數 = 可排數 + 1
                        ListBox1.Items.Add(pW & " X " & pH & labPrintUnit.Text & " " & modl & " " & My.Resources.模)
                        ModpW(可排數) = pW : ModpH(可排數) = pH
                        Modw(可排數) = w1 : ModH(可排數) = h1
                        Lin2(可排數) = lin : Paper2(可排數) = paper

                        張數 = lin * 500 + paper
                        價格 = 取得印工價格(張數) + 取得紙張費用(pW, pH, labPrintUnit.Text, 張數) + modl * 100
                        ' The first listed layout is always taken. After that a lower price wins,
                        ' and an equal price wins only with fewer modules: 1 × 6 at 5000 and then
                        ' 2 × 2 at 5000 switches the choice to 2 × 2, because w1 is the outer
                        ' loop.
                        If 選用 = 0 OrElse 價格 < 最低價 OrElse (價格 = 最低價 And modl < Modw(選用) * ModH(選用)) Then
                            選用 = 可排數
                            最低價 = 價格
                        End If
                    End If
                Next
            Next

            ' The notes are added after the loop, so they sit at list index 0 and 1 only when no
            ' layout fits.
            If 可排數 = 0 Then
                ListBox1.Items.Add(My.Resources.無符合印刷機可印尺寸)
                ListBox1.Items.Add(My.Resources.確認印刷機尺寸)
            End If
            ' 計算A 每試一種都改寫令數標籤,所以最後再顯示採用的那一種。
            ListBox1.SelectedIndex = 選用 - 1
            ' When 選用 is 0, SelectedIndex is already -1 after Clear, so no change event fires;
            ' this call still fills the labels, here with the zeros at index 0.
            Call 採用排版(選用)
        Finally
            分析中 = False
        End Try
    End Sub

    Private Sub 採用排版(ByVal index As Integer)
        選用 = index
        ' Every label comes from the same index, so the module counts, runs, remainder and paper
        ' size always describe one layout.
        labModel_W.Text = Modw(index)
        labModel_H.Text = ModH(index)
        labLin.Text = Lin2(index)
        LabPaper.Text = Paper2(index)
        Call 顯示紙張()
    End Sub

    ''' <summary>採用的紙張尺寸,以 comPaperUnit 所選的單位顯示。</summary>
    Private Sub 顯示紙張()
        顯示紙張尺寸(labPrintUnit.Text, comPaperUnit.Text, ModpW(選用), ModpH(選用), LabPaperWd, LabPaperHd)
    End Sub

    ''' <summary>按一下列出的排版即採用;沒有排版合乎時列的是說明,不採用。</summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' The notes sit at index 0 or above while 可排數 is 0, so a click on them is ignored; index
        ' -1 maps to the zero entry.
        If ListBox1.SelectedIndex < 可排數 Then Call 採用排版(ListBox1.SelectedIndex + 1)
    End Sub

    Private Sub comPaperUnit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPaperUnit.SelectedIndexChanged
        ' Only the display unit changes, so the stored sizes are shown again without a new
        ' analysis.
        Call 顯示紙張()
    End Sub

    ''' <summary>
    ''' 換了印刷機。繫結的尺寸欄在 Mono 於 SelectedIndexChanged 前、在 .NET 於 CurrentChanged 前更新,
    ''' 兩個都接,最後一次分析用的是新印刷機。
    ''' </summary>
    Private Sub combPrintName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combPrintName.SelectedIndexChanged, 印刷機BindingSource.CurrentChanged
        ' One press change can raise both events and run 分析 twice, and the later run sees the new
        ' press.
        Call 分析()
    End Sub

    Private Sub 尺寸_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_SizeRL.TextChanged, txt_SizeDep.TextChanged, _
    txt_SizeHieght.TextChanged, txt_Size2Side.TextChanged, TextBoxSW.TextChanged, TextBoxSL.TextChanged, TextBoxSR.TextChanged, _
    TxtTonWd.TextChanged, TxtTonHd.TextChanged, TxtUserDefPaperDep.TextChanged, txtGap_W.TextChanged, txtGap_H.TextChanged, _
    txtPaper_Gap.TextChanged, txtAppraiseNumber.TextChanged
        ' 計算A can write to these boxes while 分析 runs, and without this check each write would
        ' start a nested analysis.
        If Not 分析中 Then Call 分析()
    End Sub

    ''' <summary>
    ''' 選項改了就換說明圖再分析。表單在 Load 設好 InitFlage 之前不換圖,因為表單自己的控制項
    ''' (ShowPicture 會讀) 在這時可能還沒建好。
    ''' </summary>
    Private Sub 選項_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PastLeft_Check.CheckedChanged, _
    RadioStyls1.CheckedChanged, chkInsertHook.CheckedChanged, EarRadioButton1.CheckedChanged, TongBuckChkBox.CheckedChanged, _
    ChkMale_Female.CheckedChanged, RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, _
    RadioButton4.CheckedChanged, Chk_AutoWindSize.CheckedChanged, CheckBoxChangeSide.CheckedChanged, ChkTonToGrp.CheckedChanged
        If InitFlage = False Then Exit Sub
        Call ShowPicture()
        Call 分析()
    End Sub

    ''' <summary>前兩頁按「下一步」往下一頁並重新分析,最後一頁按「繪製稿件」畫出稿件。</summary>
    Private Sub ButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNext.Click
        ' The last tab's button draws, and any other tab's button moves on one page.
        If TabControl1.SelectedIndex = TabControl1.TabCount - 1 Then
            Call 開始繪製()
        Else
            TabControl1.SelectedIndex = TabControl1.SelectedIndex + 1
            ' Runs again because the settings on the page just left may have changed the layouts.
            Call 分析()
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Runs on every tab change, whether from the button or a click on a tab, so the button
        ' text always matches the page.
        If TabControl1.SelectedIndex = TabControl1.TabCount - 1 Then
            ButtonNext.Text = My.Resources.繪製稿件
        Else
            ButtonNext.Text = My.Resources.下一步
        End If
    End Sub

End Class
