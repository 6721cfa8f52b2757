<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class G013格板襯底frm
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(G013格板襯底frm))
        Dim 咬口尺寸Label As System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txt_SizeHieght = New System.Windows.Forms.TextBox
        Me.txt_SizeDep = New System.Windows.Forms.TextBox
        Me.txt_SizeRL = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.TitlePictureBox = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TextBoxSW = New System.Windows.Forms.TextBox
        Me.TextBoxSL = New System.Windows.Forms.TextBox
        Me.TextBoxSR = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.combPrintName = New System.Windows.Forms.ComboBox
        Me.印刷機BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DrawMakerDataSet = New DrawMakerEx.DrawMakerDataSet
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.TexPrintMinHd = New System.Windows.Forms.TextBox
        Me.TexPrintMinWd = New System.Windows.Forms.TextBox
        Me.labPrintUnit = New System.Windows.Forms.Label
        Me.TexPrintMaxHd = New System.Windows.Forms.TextBox
        Me.TexPrintMaxWd = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtGrip_Size = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.CheckBoxChangeSide = New System.Windows.Forms.CheckBox
        Me.ChkMale_Female = New System.Windows.Forms.CheckBox
        Me.ChkTonToGrp = New System.Windows.Forms.CheckBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.txtGap_W = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.txtPaper_Gap = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txtGap_H = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label18 = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.LabSuggestionMessage = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.txtAppraiseNumber = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.labLin = New System.Windows.Forms.Label
        Me.labPaper = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.comPaperUnit = New System.Windows.Forms.ComboBox
        Me.LabPaperHd = New System.Windows.Forms.Label
        Me.LabPaperWd = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.labModel_H = New System.Windows.Forms.Label
        Me.labModel_W = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.印刷機TableAdapter = New DrawMakerEx.DrawMakerDataSetTableAdapters.印刷機TableAdapter
        Me.印工BindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.印工TableAdapter = New DrawMakerEx.DrawMakerDataSetTableAdapters.印工TableAdapter
        咬口尺寸Label = New System.Windows.Forms.Label
        Me.GroupBox6.SuspendLayout()
        CType(Me.TitlePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.印刷機BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DrawMakerDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        CType(Me.印工BindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '咬口尺寸Label
        '
        resources.ApplyResources(咬口尺寸Label, "咬口尺寸Label")
        咬口尺寸Label.Name = "咬口尺寸Label"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txt_SizeHieght)
        Me.GroupBox6.Controls.Add(Me.txt_SizeDep)
        Me.GroupBox6.Controls.Add(Me.txt_SizeRL)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.Label15)
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Controls.Add(Me.Label17)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'txt_SizeHieght
        '
        resources.ApplyResources(Me.txt_SizeHieght, "txt_SizeHieght")
        Me.txt_SizeHieght.Name = "txt_SizeHieght"
        '
        'txt_SizeDep
        '
        resources.ApplyResources(Me.txt_SizeDep, "txt_SizeDep")
        Me.txt_SizeDep.Name = "txt_SizeDep"
        '
        'txt_SizeRL
        '
        Me.txt_SizeRL.AcceptsTab = True
        resources.ApplyResources(Me.txt_SizeRL, "txt_SizeRL")
        Me.txt_SizeRL.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SizeRL.Name = "txt_SizeRL"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Button2
        '
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button2.FlatAppearance.BorderSize = 2
        Me.Button2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TitlePictureBox
        '
        Me.TitlePictureBox.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.TitlePictureBox, "TitlePictureBox")
        Me.TitlePictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TitlePictureBox.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TitlePictureBox.Name = "TitlePictureBox"
        Me.TitlePictureBox.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBoxSW)
        Me.GroupBox1.Controls.Add(Me.TextBoxSL)
        Me.GroupBox1.Controls.Add(Me.TextBoxSR)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TextBoxSW
        '
        resources.ApplyResources(Me.TextBoxSW, "TextBoxSW")
        Me.TextBoxSW.Name = "TextBoxSW"
        '
        'TextBoxSL
        '
        resources.ApplyResources(Me.TextBoxSL, "TextBoxSL")
        Me.TextBoxSL.Name = "TextBoxSL"
        '
        'TextBoxSR
        '
        resources.ApplyResources(Me.TextBoxSR, "TextBoxSR")
        Me.TextBoxSR.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxSR.Name = "TextBoxSR"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.Label29)
        Me.TabPage1.Controls.Add(Me.Label32)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.ForeColor = System.Drawing.Color.Red
        Me.Label29.Name = "Label29"
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label32.Name = "Label32"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.GroupBox13)
        Me.TabPage2.Controls.Add(Me.GroupBox16)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.combPrintName)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(咬口尺寸Label)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.TexPrintMinHd)
        Me.GroupBox3.Controls.Add(Me.TexPrintMinWd)
        Me.GroupBox3.Controls.Add(Me.labPrintUnit)
        Me.GroupBox3.Controls.Add(Me.TexPrintMaxHd)
        Me.GroupBox3.Controls.Add(Me.TexPrintMaxWd)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.txtGrip_Size)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'combPrintName
        '
        Me.combPrintName.DataSource = Me.印刷機BindingSource
        Me.combPrintName.DisplayMember = "機器名稱"
        Me.combPrintName.FormattingEnabled = True
        resources.ApplyResources(Me.combPrintName, "combPrintName")
        Me.combPrintName.Name = "combPrintName"
        Me.combPrintName.ValueMember = "機器名稱"
        '
        '印刷機BindingSource
        '
        Me.印刷機BindingSource.DataMember = "印刷機"
        Me.印刷機BindingSource.DataSource = Me.DrawMakerDataSet
        '
        'DrawMakerDataSet
        '
        Me.DrawMakerDataSet.DataSetName = "DrawMakerDataSet"
        Me.DrawMakerDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.印刷機BindingSource, "單位", True))
        Me.Label20.Name = "Label20"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'TexPrintMinHd
        '
        Me.TexPrintMinHd.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.印刷機BindingSource, "最小長", True))
        resources.ApplyResources(Me.TexPrintMinHd, "TexPrintMinHd")
        Me.TexPrintMinHd.Name = "TexPrintMinHd"
        Me.TexPrintMinHd.ReadOnly = True
        '
        'TexPrintMinWd
        '
        Me.TexPrintMinWd.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.印刷機BindingSource, "最小寬", True))
        resources.ApplyResources(Me.TexPrintMinWd, "TexPrintMinWd")
        Me.TexPrintMinWd.Name = "TexPrintMinWd"
        Me.TexPrintMinWd.ReadOnly = True
        '
        'labPrintUnit
        '
        resources.ApplyResources(Me.labPrintUnit, "labPrintUnit")
        Me.labPrintUnit.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.印刷機BindingSource, "單位", True))
        Me.labPrintUnit.Name = "labPrintUnit"
        '
        'TexPrintMaxHd
        '
        Me.TexPrintMaxHd.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.印刷機BindingSource, "最大長", True))
        resources.ApplyResources(Me.TexPrintMaxHd, "TexPrintMaxHd")
        Me.TexPrintMaxHd.Name = "TexPrintMaxHd"
        Me.TexPrintMaxHd.ReadOnly = True
        '
        'TexPrintMaxWd
        '
        Me.TexPrintMaxWd.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.印刷機BindingSource, "最大寬", True))
        resources.ApplyResources(Me.TexPrintMaxWd, "TexPrintMaxWd")
        Me.TexPrintMaxWd.Name = "TexPrintMaxWd"
        Me.TexPrintMaxWd.ReadOnly = True
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'txtGrip_Size
        '
        Me.txtGrip_Size.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.印刷機BindingSource, "咬口尺寸", True))
        resources.ApplyResources(Me.txtGrip_Size, "txtGrip_Size")
        Me.txtGrip_Size.Name = "txtGrip_Size"
        Me.txtGrip_Size.ReadOnly = True
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.ForeColor = System.Drawing.Color.Red
        Me.Label27.Name = "Label27"
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label28.Name = "Label28"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.CheckBoxChangeSide)
        Me.GroupBox13.Controls.Add(Me.ChkMale_Female)
        Me.GroupBox13.Controls.Add(Me.ChkTonToGrp)
        resources.ApplyResources(Me.GroupBox13, "GroupBox13")
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.TabStop = False
        '
        'CheckBoxChangeSide
        '
        resources.ApplyResources(Me.CheckBoxChangeSide, "CheckBoxChangeSide")
        Me.CheckBoxChangeSide.Name = "CheckBoxChangeSide"
        Me.CheckBoxChangeSide.UseVisualStyleBackColor = True
        '
        'ChkMale_Female
        '
        resources.ApplyResources(Me.ChkMale_Female, "ChkMale_Female")
        Me.ChkMale_Female.Checked = True
        Me.ChkMale_Female.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkMale_Female.Name = "ChkMale_Female"
        Me.ChkMale_Female.UseVisualStyleBackColor = True
        '
        'ChkTonToGrp
        '
        resources.ApplyResources(Me.ChkTonToGrp, "ChkTonToGrp")
        Me.ChkTonToGrp.Name = "ChkTonToGrp"
        Me.ChkTonToGrp.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.txtGap_W)
        Me.GroupBox16.Controls.Add(Me.Label33)
        Me.GroupBox16.Controls.Add(Me.Label34)
        Me.GroupBox16.Controls.Add(Me.Label30)
        Me.GroupBox16.Controls.Add(Me.Label36)
        Me.GroupBox16.Controls.Add(Me.txtPaper_Gap)
        Me.GroupBox16.Controls.Add(Me.Label31)
        Me.GroupBox16.Controls.Add(Me.txtGap_H)
        Me.GroupBox16.Controls.Add(Me.Label37)
        resources.ApplyResources(Me.GroupBox16, "GroupBox16")
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.TabStop = False
        '
        'txtGap_W
        '
        resources.ApplyResources(Me.txtGap_W, "txtGap_W")
        Me.txtGap_W.Name = "txtGap_W"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.Name = "Label36"
        '
        'txtPaper_Gap
        '
        resources.ApplyResources(Me.txtPaper_Gap, "txtPaper_Gap")
        Me.txtPaper_Gap.Name = "txtPaper_Gap"
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        '
        'txtGap_H
        '
        resources.ApplyResources(Me.txtGap_H, "txtGap_H")
        Me.txtGap_H.Name = "txtGap_H"
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label18)
        Me.TabPage3.Controls.Add(Me.GroupBox9)
        Me.TabPage3.Controls.Add(Me.Label39)
        Me.TabPage3.Controls.Add(Me.ListBox1)
        Me.TabPage3.Controls.Add(Me.Label19)
        Me.TabPage3.Controls.Add(Me.Button3)
        Me.TabPage3.Controls.Add(Me.GroupBox11)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label18.Name = "Label18"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.LabSuggestionMessage)
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = False
        '
        'LabSuggestionMessage
        '
        resources.ApplyResources(Me.LabSuggestionMessage, "LabSuggestionMessage")
        Me.LabSuggestionMessage.ForeColor = System.Drawing.Color.Red
        Me.LabSuggestionMessage.Name = "LabSuggestionMessage"
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.ForeColor = System.Drawing.Color.Red
        Me.Label39.Name = "Label39"
        '
        'ListBox1
        '
        resources.ApplyResources(Me.ListBox1, "ListBox1")
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Name = "ListBox1"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.txtAppraiseNumber)
        Me.GroupBox11.Controls.Add(Me.Label26)
        resources.ApplyResources(Me.GroupBox11, "GroupBox11")
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.TabStop = False
        '
        'txtAppraiseNumber
        '
        Me.txtAppraiseNumber.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        resources.ApplyResources(Me.txtAppraiseNumber, "txtAppraiseNumber")
        Me.txtAppraiseNumber.Name = "txtAppraiseNumber"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.labLin)
        Me.GroupBox2.Controls.Add(Me.labPaper)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'labLin
        '
        resources.ApplyResources(Me.labLin, "labLin")
        Me.labLin.Name = "labLin"
        '
        'labPaper
        '
        resources.ApplyResources(Me.labPaper, "labPaper")
        Me.labPaper.Name = "labPaper"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.comPaperUnit)
        Me.GroupBox4.Controls.Add(Me.LabPaperHd)
        Me.GroupBox4.Controls.Add(Me.LabPaperWd)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label10)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'comPaperUnit
        '
        resources.ApplyResources(Me.comPaperUnit, "comPaperUnit")
        Me.comPaperUnit.FormattingEnabled = True
        Me.comPaperUnit.Items.AddRange(New Object() {resources.GetString("comPaperUnit.Items"), resources.GetString("comPaperUnit.Items1"), resources.GetString("comPaperUnit.Items2")})
        Me.comPaperUnit.Name = "comPaperUnit"
        '
        'LabPaperHd
        '
        resources.ApplyResources(Me.LabPaperHd, "LabPaperHd")
        Me.LabPaperHd.Name = "LabPaperHd"
        '
        'LabPaperWd
        '
        resources.ApplyResources(Me.LabPaperWd, "LabPaperWd")
        Me.LabPaperWd.Name = "LabPaperWd"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.labModel_H)
        Me.GroupBox14.Controls.Add(Me.labModel_W)
        Me.GroupBox14.Controls.Add(Me.Label35)
        Me.GroupBox14.Controls.Add(Me.Label38)
        resources.ApplyResources(Me.GroupBox14, "GroupBox14")
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.TabStop = False
        '
        'labModel_H
        '
        resources.ApplyResources(Me.labModel_H, "labModel_H")
        Me.labModel_H.CausesValidation = False
        Me.labModel_H.Name = "labModel_H"
        '
        'labModel_W
        '
        resources.ApplyResources(Me.labModel_W, "labModel_W")
        Me.labModel_W.Name = "labModel_W"
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.Name = "Label38"
        '
        '印刷機TableAdapter
        '
        Me.印刷機TableAdapter.ClearBeforeFill = True
        '
        '印工BindingSource
        '
        Me.印工BindingSource.DataMember = "印工"
        Me.印工BindingSource.DataSource = Me.DrawMakerDataSet
        '
        '印工TableAdapter
        '
        Me.印工TableAdapter.ClearBeforeFill = True
        '
        'G013格板襯底frm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.Controls.Add(Me.GroupBox14)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TitlePictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "G013格板襯底frm"
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.TitlePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.印刷機BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DrawMakerDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        CType(Me.印工BindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_SizeHieght As System.Windows.Forms.TextBox
    Friend WithEvents txt_SizeDep As System.Windows.Forms.TextBox
    Friend WithEvents txt_SizeRL As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TitlePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxSW As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSL As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSR As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxChangeSide As System.Windows.Forms.CheckBox
    Friend WithEvents ChkMale_Female As System.Windows.Forms.CheckBox
    Friend WithEvents ChkTonToGrp As System.Windows.Forms.CheckBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtPaper_Gap As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGap_W As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtGap_H As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents labLin As System.Windows.Forms.Label
    Friend WithEvents labPaper As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents comPaperUnit As System.Windows.Forms.ComboBox
    Friend WithEvents LabPaperHd As System.Windows.Forms.Label
    Friend WithEvents LabPaperWd As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents LabSuggestionMessage As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents txtAppraiseNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents DrawMakerDataSet As DrawMakerEx.DrawMakerDataSet
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents 印刷機TableAdapter As DrawMakerEx.DrawMakerDataSetTableAdapters.印刷機TableAdapter
    Friend WithEvents 印刷機BindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents combPrintName As System.Windows.Forms.ComboBox
    Private WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TexPrintMinHd As System.Windows.Forms.TextBox
    Friend WithEvents TexPrintMinWd As System.Windows.Forms.TextBox
    Private WithEvents labPrintUnit As System.Windows.Forms.Label
    Friend WithEvents TexPrintMaxHd As System.Windows.Forms.TextBox
    Friend WithEvents TexPrintMaxWd As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtGrip_Size As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents labModel_H As System.Windows.Forms.Label
    Friend WithEvents labModel_W As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents 印工BindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents 印工TableAdapter As DrawMakerEx.DrawMakerDataSetTableAdapters.印工TableAdapter
End Class
