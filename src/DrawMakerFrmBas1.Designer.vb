<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DrawMakerFrmBas1
    Inherits frmBase

    ''' <summary>
    ''' frmBase 的圖片、紙板厚度、標示與按鈕留在左邊與底下;右邊是三個步驟的頁籤 (尺寸、印刷機、
    ''' 排版),再右邊是選用排版的模數、紙張尺寸與令數。外尺寸下方 (y 160 起) 只放平常藏起來的開窗
    ''' 尺寸,表單縮短 GroupBox6 後把要用的群組 (耳朵型式、開窗尺寸、舌扣) 搬到這裡。
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DrawMakerDataSet = New DrawMakerEx.DrawMakerDataSet()
        Me.印刷機BindingSource = New System.Windows.Forms.BindingSource() With {.DataMember = "印刷機", .DataSource = Me.DrawMakerDataSet}
        Me.印刷機TableAdapter = New DrawMakerEx.DrawMakerDataSetTableAdapters.印刷機TableAdapter()
        Me.SuspendLayout()

        '1. 尺寸: 外尺寸 (第四列側高平常藏起來)
        Me.Label17 = New Label With {.Location = New Point(8, 25), .Size = New Size(50, 20), .Text = "左右"}
        Me.txt_SizeRL = New TextBox With {.Location = New Point(62, 22), .Size = New Size(60, 20), .Text = "100"}
        Me.Label4 = New Label With {.Location = New Point(126, 25), .Size = New Size(30, 20), .Text = "mm"}
        Me.Label1 = New Label With {.Location = New Point(158, 25), .Size = New Size(58, 20), .Text = "L"}
        Me.Label16 = New Label With {.Location = New Point(8, 55), .Size = New Size(50, 20), .Text = "深度"}
        Me.txt_SizeDep = New TextBox With {.Location = New Point(62, 52), .Size = New Size(60, 20), .Text = "60"}
        Me.Label5 = New Label With {.Location = New Point(126, 55), .Size = New Size(30, 20), .Text = "mm"}
        Me.Label2 = New Label With {.Location = New Point(158, 55), .Size = New Size(58, 20), .Text = "W"}
        Me.Label15 = New Label With {.Location = New Point(8, 85), .Size = New Size(50, 20), .Text = "高度"}
        Me.txt_SizeHieght = New TextBox With {.Location = New Point(62, 82), .Size = New Size(60, 20), .Text = "50"}
        Me.Label6 = New Label With {.Location = New Point(126, 85), .Size = New Size(30, 20), .Text = "mm"}
        Me.Label3 = New Label With {.Location = New Point(158, 85), .Size = New Size(58, 20), .Text = "H"}
        Me.Label35 = New Label With {.Location = New Point(8, 115), .Size = New Size(50, 20), .Text = "側高", .Visible = False}
        Me.txt_Size2Side = New TextBox With {.Location = New Point(62, 112), .Size = New Size(60, 20), .Text = "30", .Visible = False}
        Me.Label38 = New Label With {.Location = New Point(126, 115), .Size = New Size(30, 20), .Text = "mm", .Visible = False}
        Me.GroupBox6 = New GroupBox With {.Location = New Point(10, 8), .Size = New Size(222, 145), .Text = "外尺寸"}
        Me.GroupBox6.Controls.AddRange(New Control() {Me.Label17, Me.txt_SizeRL, Me.Label4, Me.Label1, Me.Label16, Me.txt_SizeDep, Me.Label5, Me.Label2, Me.Label15, Me.txt_SizeHieght, Me.Label6, Me.Label3, Me.Label35, Me.txt_Size2Side, Me.Label38})

        '開窗尺寸 (用到的表單才顯示)
        Me.Label51 = New Label With {.Location = New Point(8, 23), .Size = New Size(50, 20), .Text = "窗寬"}
        Me.TextBoxSW = New TextBox With {.Location = New Point(62, 20), .Size = New Size(60, 20), .Text = "80"}
        Me.Label48 = New Label With {.Location = New Point(126, 23), .Size = New Size(30, 20), .Text = "mm"}
        Me.Label50 = New Label With {.Location = New Point(8, 48), .Size = New Size(50, 20), .Text = "窗高"}
        Me.TextBoxSL = New TextBox With {.Location = New Point(62, 45), .Size = New Size(60, 20), .Text = "40"}
        Me.Label47 = New Label With {.Location = New Point(126, 48), .Size = New Size(30, 20), .Text = "mm"}
        Me.Label49 = New Label With {.Location = New Point(8, 73), .Size = New Size(50, 20), .Text = "圓角"}
        Me.TextBoxSR = New TextBox With {.Location = New Point(62, 70), .Size = New Size(60, 20), .Text = "10"}
        Me.Label46 = New Label With {.Location = New Point(126, 73), .Size = New Size(30, 20), .Text = "mm"}
        Me.Chk_AutoWindSize = New CheckBox With {.Location = New Point(8, 95), .Size = New Size(200, 20), .Text = "自訂開窗尺寸"}
        Me.GroupWinSize = New GroupBox With {.Location = New Point(10, 163), .Size = New Size(222, 120), .Text = "開窗尺寸", .Visible = False}
        Me.GroupWinSize.Controls.AddRange(New Control() {Me.Label51, Me.TextBoxSW, Me.Label48, Me.Label50, Me.TextBoxSL, Me.Label47, Me.Label49, Me.TextBoxSR, Me.Label46, Me.Chk_AutoWindSize})

        '紙厚 (變頭、緄邊)
        Me.RadioButton1 = New RadioButton With {.Location = New Point(8, 20), .Size = New Size(60, 20), .Text = "薄", .Checked = True}
        Me.RadioButton2 = New RadioButton With {.Location = New Point(75, 20), .Size = New Size(60, 20), .Text = "中"}
        Me.RadioButton3 = New RadioButton With {.Location = New Point(142, 20), .Size = New Size(60, 20), .Text = "厚"}
        Me.RadioButton4 = New RadioButton With {.Location = New Point(8, 46), .Size = New Size(80, 20), .Text = "自訂 mm"}
        Me.TxtUserDefPaperDep = New TextBox With {.Location = New Point(92, 45), .Size = New Size(60, 20), .Text = "2"}
        Me.GroupBox7 = New GroupBox With {.Location = New Point(10, 293), .Size = New Size(222, 75), .Text = "紙厚"}
        Me.GroupBox7.Controls.AddRange(New Control() {Me.RadioButton1, Me.RadioButton2, Me.RadioButton3, Me.RadioButton4, Me.TxtUserDefPaperDep})

        '底部型式、耳朵型式
        Me.RadioStyls1 = New RadioButton With {.Location = New Point(8, 20), .Size = New Size(95, 20), .Text = "插底", .Checked = True}
        Me.RadioStyls2 = New RadioButton With {.Location = New Point(110, 20), .Size = New Size(95, 20), .Text = "糊底"}
        Me.chkInsertHook = New CheckBox With {.Location = New Point(8, 46), .Size = New Size(200, 20), .Text = "勾插底"}
        Me.GroupBoxStyle = New GroupBox With {.Location = New Point(240, 8), .Size = New Size(222, 75), .Text = "底部型式"}
        Me.GroupBoxStyle.Controls.AddRange(New Control() {Me.RadioStyls1, Me.RadioStyls2, Me.chkInsertHook})
        Me.EarRadioButton1 = New RadioButton With {.Location = New Point(8, 20), .Size = New Size(95, 20), .Text = "耳型一", .Checked = True}
        Me.EarRadioButton2 = New RadioButton With {.Location = New Point(110, 20), .Size = New Size(95, 20), .Text = "耳型二"}
        Me.GroupBoxEarStyle = New GroupBox With {.Location = New Point(240, 91), .Size = New Size(222, 50), .Text = "耳朵型式"}
        Me.GroupBoxEarStyle.Controls.AddRange(New Control() {Me.EarRadioButton1, Me.EarRadioButton2})

        '舌扣: TxtTonWd 是舌高、TxtTonHd 是舌寬
        Me.TongBuckChkBox = New CheckBox With {.Location = New Point(8, 20), .Size = New Size(200, 20), .Text = "加舌扣"}
        Me.Label8 = New Label With {.Location = New Point(25, 48), .Size = New Size(48, 20), .Text = "舌高"}
        Me.TxtTonWd = New TextBox With {.Location = New Point(76, 45), .Size = New Size(60, 20), .Text = "15"}
        Me.Label10 = New Label With {.Location = New Point(142, 48), .Size = New Size(30, 20), .Text = "mm"}
        Me.Label9 = New Label With {.Location = New Point(25, 76), .Size = New Size(48, 20), .Text = "舌寬"}
        Me.TxtTonHd = New TextBox With {.Location = New Point(76, 73), .Size = New Size(60, 20), .Text = "20"}
        Me.Label11 = New Label With {.Location = New Point(142, 76), .Size = New Size(30, 20), .Text = "mm"}
        Me.ChkMale_Female = New CheckBox With {.Location = New Point(8, 100), .Size = New Size(200, 20), .Text = "公母扣", .Visible = False}
        Me.GroupBoxTon1 = New GroupBox With {.Location = New Point(240, 149), .Size = New Size(222, 128), .Text = "舌扣"}
        Me.GroupBoxTon1.Controls.AddRange(New Control() {Me.TongBuckChkBox, Me.Label8, Me.TxtTonWd, Me.Label10, Me.Label9, Me.TxtTonHd, Me.Label11, Me.ChkMale_Female})

        '糊邊在哪一邊
        Me.PastLeft_Check = New RadioButton With {.Location = New Point(8, 20), .Size = New Size(95, 20), .Text = "左糊"}
        Me.PastRight_Check = New RadioButton With {.Location = New Point(110, 20), .Size = New Size(95, 20), .Text = "右糊", .Checked = True}
        Me.GroupBoxPast = New GroupBox With {.Location = New Point(240, 285), .Size = New Size(222, 50), .Text = "糊邊"}
        Me.GroupBoxPast.Controls.AddRange(New Control() {Me.PastLeft_Check, Me.PastRight_Check})
        Me.Label40 = New Label With {.Location = New Point(240, 345), .Size = New Size(222, 20), .Text = "尺寸以 mm 計。"}

        Me.TabPage1 = New TabPage With {.Text = "1. 尺寸"}
        Me.TabPage1.Controls.AddRange(New Control() {Me.GroupBox6, Me.GroupWinSize, Me.GroupBox7, Me.GroupBoxStyle, Me.GroupBoxEarStyle, Me.GroupBoxTon1, Me.GroupBoxPast, Me.Label40})

        '2. 印刷機: 名稱、單位、最小與最大尺寸、咬口都取自印刷機資料表
        Me.Label21 = New Label With {.Location = New Point(10, 25), .Size = New Size(100, 20), .Text = "機器名稱"}
        Me.combPrintName = New ComboBox With {.Location = New Point(115, 22), .Size = New Size(130, 20), .DataSource = Me.印刷機BindingSource, .DisplayMember = "機器名稱"}
        Me.labPrintUnit = New Label With {.Location = New Point(255, 25), .Size = New Size(60, 20)}
        Me.labPrintUnit.DataBindings.Add(New Binding("Text", Me.印刷機BindingSource, "單位", True))
        Me.Label22 = New Label With {.Location = New Point(10, 55), .Size = New Size(100, 20), .Text = "最小 寬 × 長"}
        Me.TexPrintMinWd = New TextBox With {.Location = New Point(115, 52), .Size = New Size(60, 20)}
        Me.TexPrintMinWd.DataBindings.Add(New Binding("Text", Me.印刷機BindingSource, "最小寬", True))
        Me.TexPrintMinHd = New TextBox With {.Location = New Point(185, 52), .Size = New Size(60, 20)}
        Me.TexPrintMinHd.DataBindings.Add(New Binding("Text", Me.印刷機BindingSource, "最小長", True))
        Me.Label23 = New Label With {.Location = New Point(10, 85), .Size = New Size(100, 20), .Text = "最大 寬 × 長"}
        Me.TexPrintMaxWd = New TextBox With {.Location = New Point(115, 82), .Size = New Size(60, 20)}
        Me.TexPrintMaxWd.DataBindings.Add(New Binding("Text", Me.印刷機BindingSource, "最大寬", True))
        Me.TexPrintMaxHd = New TextBox With {.Location = New Point(185, 82), .Size = New Size(60, 20)}
        Me.TexPrintMaxHd.DataBindings.Add(New Binding("Text", Me.印刷機BindingSource, "最大長", True))
        Me.咬口尺寸Label = New Label With {.Location = New Point(10, 115), .Size = New Size(100, 20), .Text = "咬口尺寸"}
        Me.txtGrip_Size = New TextBox With {.Location = New Point(115, 112), .Size = New Size(60, 20)}
        Me.txtGrip_Size.DataBindings.Add(New Binding("Text", Me.印刷機BindingSource, "咬口尺寸", True))
        Me.Label24 = New Label With {.Location = New Point(255, 55), .Size = New Size(185, 50), .Text = "尺寸以印刷機的單位計。"}
        Me.GroupBox3 = New GroupBox With {.Location = New Point(10, 8), .Size = New Size(452, 145), .Text = "印刷機"}
        Me.GroupBox3.Controls.AddRange(New Control() {Me.Label21, Me.combPrintName, Me.labPrintUnit, Me.Label22, Me.TexPrintMinWd, Me.TexPrintMinHd, Me.Label23, Me.TexPrintMaxWd, Me.TexPrintMaxHd, Me.咬口尺寸Label, Me.txtGrip_Size, Me.Label24})

        Me.Label30 = New Label With {.Location = New Point(8, 25), .Size = New Size(80, 20), .Text = "模間左右"}
        Me.txtGap_W = New TextBox With {.Location = New Point(95, 22), .Size = New Size(60, 20), .Text = "0"}
        Me.Label33 = New Label With {.Location = New Point(160, 25), .Size = New Size(40, 20), .Text = "mm"}
        Me.Label31 = New Label With {.Location = New Point(8, 55), .Size = New Size(80, 20), .Text = "模間上下"}
        Me.txtGap_H = New TextBox With {.Location = New Point(95, 52), .Size = New Size(60, 20), .Text = "0"}
        Me.Label34 = New Label With {.Location = New Point(160, 55), .Size = New Size(40, 20), .Text = "mm"}
        Me.Label36 = New Label With {.Location = New Point(8, 85), .Size = New Size(80, 20), .Text = "紙邊留白"}
        Me.txtPaper_Gap = New TextBox With {.Location = New Point(95, 82), .Size = New Size(60, 20), .Text = "10"}
        Me.Label37 = New Label With {.Location = New Point(160, 85), .Size = New Size(40, 20), .Text = "mm"}
        Me.GroupBox16 = New GroupBox With {.Location = New Point(10, 163), .Size = New Size(222, 115), .Text = "間距"}
        Me.GroupBox16.Controls.AddRange(New Control() {Me.Label30, Me.txtGap_W, Me.Label33, Me.Label31, Me.txtGap_H, Me.Label34, Me.Label36, Me.txtPaper_Gap, Me.Label37})
        Me.CheckBoxChangeSide = New CheckBox With {.Location = New Point(8, 22), .Size = New Size(200, 20), .Text = "換邊"}
        Me.ChkTonToGrp = New CheckBox With {.Location = New Point(8, 50), .Size = New Size(200, 20), .Text = "舌扣接咬口"}
        Me.GroupBox13 = New GroupBox With {.Location = New Point(240, 163), .Size = New Size(222, 115), .Text = "選項"}
        Me.GroupBox13.Controls.AddRange(New Control() {Me.CheckBoxChangeSide, Me.ChkTonToGrp})
        Me.Label28 = New Label With {.Location = New Point(10, 288), .Size = New Size(452, 20), .Text = "間距與留白以 mm 計。"}
        Me.TabPage2 = New TabPage With {.Text = "2. 印刷機"}
        Me.TabPage2.Controls.AddRange(New Control() {Me.GroupBox3, Me.GroupBox16, Me.GroupBox13, Me.Label28})

        '3. 排版
        Me.Label26 = New Label With {.Location = New Point(8, 25), .Size = New Size(50, 20), .Text = "數量"}
        Me.txtAppraiseNumber = New TextBox With {.Location = New Point(62, 22), .Size = New Size(100, 20), .Text = "1000"}
        Me.GroupBox11 = New GroupBox With {.Location = New Point(10, 8), .Size = New Size(222, 55), .Text = "印刷數量"}
        Me.GroupBox11.Controls.AddRange(New Control() {Me.Label26, Me.txtAppraiseNumber})
        Me.Label19 = New Label With {.Location = New Point(10, 73), .Size = New Size(452, 20), .Text = "合乎印刷機的排版"}
        Me.ListBox1 = New ListBox With {.Location = New Point(10, 96), .Size = New Size(452, 200)}
        Me.Label39 = New Label With {.Location = New Point(10, 304), .Size = New Size(452, 20), .Text = "按一下排版即採用。"}
        Me.Label18 = New Label With {.Location = New Point(10, 328), .Size = New Size(452, 20), .Text = "按「繪製稿件」畫出稿件。"}
        Me.TabPage3 = New TabPage With {.Text = "3. 排版"}
        Me.TabPage3.Controls.AddRange(New Control() {Me.GroupBox11, Me.Label19, Me.ListBox1, Me.Label39, Me.Label18})

        Me.TabControl1 = New TabControl With {.Location = New Point(400, 60), .Size = New Size(480, 410)}
        Me.TabControl1.Controls.AddRange(New Control() {Me.TabPage1, Me.TabPage2, Me.TabPage3})

        '選用的排版: 模數、紙張尺寸 (單位可選)、令數
        Me.Label42 = New Label With {.Location = New Point(10, 25), .Size = New Size(40, 20), .Text = "橫"}
        Me.labModel_W = New Label With {.Location = New Point(55, 25), .Size = New Size(60, 20)}
        Me.Label43 = New Label With {.Location = New Point(10, 50), .Size = New Size(40, 20), .Text = "直"}
        Me.labModel_H = New Label With {.Location = New Point(55, 50), .Size = New Size(60, 20)}
        Me.GroupBox14 = New GroupBox With {.Location = New Point(890, 60), .Size = New Size(160, 80), .Text = "模數"}
        Me.GroupBox14.Controls.AddRange(New Control() {Me.Label42, Me.labModel_W, Me.Label43, Me.labModel_H})
        Me.Label12 = New Label With {.Location = New Point(10, 25), .Size = New Size(40, 20), .Text = "寬"}
        Me.LabPaperWd = New Label With {.Location = New Point(55, 25), .Size = New Size(80, 20)}
        Me.Label13 = New Label With {.Location = New Point(10, 50), .Size = New Size(40, 20), .Text = "長"}
        Me.LabPaperHd = New Label With {.Location = New Point(55, 50), .Size = New Size(80, 20)}
        Me.comPaperUnit = New ComboBox With {.Location = New Point(55, 78), .Size = New Size(100, 20), .DropDownStyle = ComboBoxStyle.DropDownList}
        Me.comPaperUnit.Items.AddRange(New Object() {My.Resources.公分, My.Resources.吋, My.Resources.寸})
        Me.GroupBox4 = New GroupBox With {.Location = New Point(890, 150), .Size = New Size(160, 110), .Text = "紙張尺寸"}
        Me.GroupBox4.Controls.AddRange(New Control() {Me.Label12, Me.LabPaperWd, Me.Label13, Me.LabPaperHd, Me.comPaperUnit})
        Me.Label7 = New Label With {.Location = New Point(10, 25), .Size = New Size(55, 20), .Text = "整令"}
        Me.labLin = New Label With {.Location = New Point(70, 25), .Size = New Size(50, 20)}
        Me.Label44 = New Label With {.Location = New Point(125, 25), .Size = New Size(30, 20), .Text = "令"}
        Me.Label45 = New Label With {.Location = New Point(10, 55), .Size = New Size(55, 20), .Text = "零張"}
        Me.LabPaper = New Label With {.Location = New Point(70, 55), .Size = New Size(60, 20)}
        Me.GroupBox2 = New GroupBox With {.Location = New Point(890, 270), .Size = New Size(160, 85), .Text = "令數"}
        Me.GroupBox2.Controls.AddRange(New Control() {Me.Label7, Me.labLin, Me.Label44, Me.Label45, Me.LabPaper})
        Me.ButtonNext = New Button With {.Location = New Point(890, 430), .Size = New Size(160, 40), .Text = "下一步"}

        '
        'DrawMakerFrmBas1
        '
        Me.ClientSize = New System.Drawing.Size(1060, 560)
        ' 繼承的表單在設計工具裡把 ClientSize 設成 821 × 502,視窗不縮到比這裡小。
        Me.MinimumSize = Me.Size
        Me.Panel22.Size = New System.Drawing.Size(1060, 50)
        Me.Controls.AddRange(New Control() {Me.TabControl1, Me.GroupBox14, Me.GroupBox4, Me.GroupBox2, Me.ButtonNext})
        Me.Name = "DrawMakerFrmBas1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DrawMakerDataSet As DrawMakerEx.DrawMakerDataSet
    Friend WithEvents 印刷機BindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents 印刷機TableAdapter As DrawMakerEx.DrawMakerDataSetTableAdapters.印刷機TableAdapter
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_SizeRL As System.Windows.Forms.TextBox
    Friend WithEvents txt_SizeDep As System.Windows.Forms.TextBox
    Friend WithEvents txt_SizeHieght As System.Windows.Forms.TextBox
    Friend WithEvents txt_Size2Side As System.Windows.Forms.TextBox
    Friend WithEvents Label1, Label2, Label3, Label4, Label5, Label6, Label15, Label16, Label17, Label35, Label38 As System.Windows.Forms.Label
    Friend WithEvents GroupWinSize As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxSW As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSL As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSR As System.Windows.Forms.TextBox
    Friend WithEvents Label46, Label47, Label48, Label49, Label50, Label51 As System.Windows.Forms.Label
    Friend WithEvents Chk_AutoWindSize As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1, RadioButton2, RadioButton3, RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents TxtUserDefPaperDep As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxStyle As System.Windows.Forms.GroupBox
    Friend WithEvents RadioStyls1, RadioStyls2 As System.Windows.Forms.RadioButton
    Friend WithEvents chkInsertHook As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxEarStyle As System.Windows.Forms.GroupBox
    Friend WithEvents EarRadioButton1, EarRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxTon1 As System.Windows.Forms.GroupBox
    Friend WithEvents TongBuckChkBox, ChkMale_Female As System.Windows.Forms.CheckBox
    Friend WithEvents TxtTonWd, TxtTonHd As System.Windows.Forms.TextBox
    Friend WithEvents Label8, Label9, Label10, Label11, Label40 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxPast As System.Windows.Forms.GroupBox
    Friend WithEvents PastLeft_Check, PastRight_Check As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents combPrintName As System.Windows.Forms.ComboBox
    Friend WithEvents labPrintUnit, Label21, Label22, Label23, Label24, 咬口尺寸Label As System.Windows.Forms.Label
    Friend WithEvents TexPrintMinWd, TexPrintMinHd, TexPrintMaxWd, TexPrintMaxHd, txtGrip_Size As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGap_W, txtGap_H, txtPaper_Gap As System.Windows.Forms.TextBox
    Friend WithEvents Label28, Label30, Label31, Label33, Label34, Label36, Label37 As System.Windows.Forms.Label
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxChangeSide, ChkTonToGrp As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents txtAppraiseNumber As System.Windows.Forms.TextBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label18, Label19, Label26, Label39 As System.Windows.Forms.Label
    Friend WithEvents GroupBox14, GroupBox4, GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents labModel_W, labModel_H, LabPaperWd, LabPaperHd, labLin, LabPaper As System.Windows.Forms.Label
    Friend WithEvents Label7, Label12, Label13, Label42, Label43, Label44, Label45 As System.Windows.Forms.Label
    Friend WithEvents comPaperUnit As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonNext As System.Windows.Forms.Button
End Class
