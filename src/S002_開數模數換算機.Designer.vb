<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class S002_開數模數換算機
#Region "Windows 窗體設計工具產生的程式碼 "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'此呼叫是 Windows 窗體設計工具所需要的。
		InitializeComponent()
	End Sub
	'表單覆寫 Dispose 以清除元件清單。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'為 Windows 窗體設計工具的必要項
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(S002_開數模數換算機))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Picture2 = New System.Windows.Forms.PictureBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.Combo2 = New System.Windows.Forms.ComboBox()
		Me.Combo1 = New System.Windows.Forms.ComboBox()
		Me.Text1_1 = New System.Windows.Forms.TextBox()
		Me.Text1_0 = New System.Windows.Forms.TextBox()
		Me._Label1_4 = New System.Windows.Forms.Label()
		Me._Label1_1 = New System.Windows.Forms.Label()
		Me._Label1_0 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Button2 = New System.Windows.Forms.Button()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Text1_3 = New System.Windows.Forms.TextBox()
		Me.Text1_2 = New System.Windows.Forms.TextBox()
		Me.Label1_5 = New System.Windows.Forms.Label()
		Me.Label1_2 = New System.Windows.Forms.Label()
		Me._Label1_3 = New System.Windows.Forms.Label()
		Me.Panel22 = New System.Windows.Forms.Panel()
		Me.picTitlePictue = New System.Windows.Forms.PictureBox()
		CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.Panel22.SuspendLayout()
		CType(Me.picTitlePictue, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Picture2
		'
		Me.Picture2.BackColor = System.Drawing.Color.White
		Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
		resources.ApplyResources(Me.Picture2, "Picture2")
		Me.Picture2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture2.Name = "Picture2"
		Me.Picture2.TabStop = False
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.Combo2)
		Me.GroupBox1.Controls.Add(Me.Combo1)
		Me.GroupBox1.Controls.Add(Me.Text1_1)
		Me.GroupBox1.Controls.Add(Me.Text1_0)
		Me.GroupBox1.Controls.Add(Me._Label1_4)
		Me.GroupBox1.Controls.Add(Me._Label1_1)
		Me.GroupBox1.Controls.Add(Me._Label1_0)
		resources.ApplyResources(Me.GroupBox1, "GroupBox1")
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.TabStop = False
		'
		'Combo2
		'
		Me.Combo2.BackColor = System.Drawing.SystemColors.Window
		Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo2.Items.AddRange(New Object() {resources.GetString("Combo2.Items"), resources.GetString("Combo2.Items1"), resources.GetString("Combo2.Items2")})
		resources.ApplyResources(Me.Combo2, "Combo2")
		Me.Combo2.Name = "Combo2"
		'
		'Combo1
		'
		Me.Combo1.BackColor = System.Drawing.SystemColors.Window
		Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
		resources.ApplyResources(Me.Combo1, "Combo1")
		Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo1.Items.AddRange(New Object() {resources.GetString("Combo1.Items"), resources.GetString("Combo1.Items1"), resources.GetString("Combo1.Items2"), resources.GetString("Combo1.Items3"), resources.GetString("Combo1.Items4")})
		Me.Combo1.Name = "Combo1"
		'
		'Text1_1
		'
		Me.Text1_1.AcceptsReturn = True
		Me.Text1_1.BackColor = System.Drawing.Color.White
		Me.Text1_1.Cursor = System.Windows.Forms.Cursors.IBeam
		resources.ApplyResources(Me.Text1_1, "Text1_1")
		Me.Text1_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1_1.Name = "Text1_1"
		'
		'Text1_0
		'
		Me.Text1_0.AcceptsReturn = True
		Me.Text1_0.BackColor = System.Drawing.Color.White
		Me.Text1_0.Cursor = System.Windows.Forms.Cursors.IBeam
		resources.ApplyResources(Me.Text1_0, "Text1_0")
		Me.Text1_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1_0.Name = "Text1_0"
		'
		'_Label1_4
		'
		Me._Label1_4.BackColor = System.Drawing.Color.Transparent
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._Label1_4, "_Label1_4")
		Me._Label1_4.Name = "_Label1_4"
		'
		'_Label1_1
		'
		Me._Label1_1.BackColor = System.Drawing.Color.Transparent
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._Label1_1, "_Label1_1")
		Me._Label1_1.Name = "_Label1_1"
		'
		'_Label1_0
		'
		Me._Label1_0.BackColor = System.Drawing.Color.Transparent
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._Label1_0, "_Label1_0")
		Me._Label1_0.Name = "_Label1_0"
		'
		'Label2
		'
		resources.ApplyResources(Me.Label2, "Label2")
		Me.Label2.Name = "Label2"
		'
		'Button2
		'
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
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.Label3)
		Me.GroupBox2.Controls.Add(Me.Label1)
		Me.GroupBox2.Controls.Add(Me.Text1_3)
		Me.GroupBox2.Controls.Add(Me.Text1_2)
		Me.GroupBox2.Controls.Add(Me.Label1_5)
		Me.GroupBox2.Controls.Add(Me.Label1_2)
		Me.GroupBox2.Controls.Add(Me._Label1_3)
		Me.GroupBox2.Controls.Add(Me.Label2)
		resources.ApplyResources(Me.GroupBox2, "GroupBox2")
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.TabStop = False
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.Label3, "Label3")
		Me.Label3.Name = "Label3"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'Text1_3
		'
		Me.Text1_3.AcceptsReturn = True
		Me.Text1_3.BackColor = System.Drawing.SystemColors.Window
		Me.Text1_3.Cursor = System.Windows.Forms.Cursors.IBeam
		resources.ApplyResources(Me.Text1_3, "Text1_3")
		Me.Text1_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1_3.Name = "Text1_3"
		'
		'Text1_2
		'
		Me.Text1_2.AcceptsReturn = True
		Me.Text1_2.BackColor = System.Drawing.SystemColors.Window
		Me.Text1_2.Cursor = System.Windows.Forms.Cursors.IBeam
		resources.ApplyResources(Me.Text1_2, "Text1_2")
		Me.Text1_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1_2.Name = "Text1_2"
		'
		'Label1_5
		'
		Me.Label1_5.BackColor = System.Drawing.Color.Transparent
		Me.Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.Label1_5, "Label1_5")
		Me.Label1_5.Name = "Label1_5"
		'
		'Label1_2
		'
		Me.Label1_2.BackColor = System.Drawing.Color.Transparent
		Me.Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me.Label1_2, "Label1_2")
		Me.Label1_2.Name = "Label1_2"
		'
		'_Label1_3
		'
		Me._Label1_3.BackColor = System.Drawing.Color.Transparent
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		resources.ApplyResources(Me._Label1_3, "_Label1_3")
		Me._Label1_3.Name = "_Label1_3"
		'
		'Panel22
		'
		Me.Panel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(198, Byte), Integer))
		Me.Panel22.Controls.Add(Me.picTitlePictue)
		resources.ApplyResources(Me.Panel22, "Panel22")
		Me.Panel22.Name = "Panel22"
		'
		'picTitlePictue
		'
		resources.ApplyResources(Me.picTitlePictue, "picTitlePictue")
		Me.picTitlePictue.ErrorImage = Nothing
		Me.picTitlePictue.Name = "picTitlePictue"
		Me.picTitlePictue.TabStop = False
		'
		'S002_開數模數換算機
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.Picture2)
		Me.Controls.Add(Me.Panel22)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.MaximizeBox = False
		Me.Name = "S002_開數模數換算機"
		CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.Panel22.ResumeLayout(False)
		CType(Me.picTitlePictue, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

End Sub
	Public WithEvents Picture2 As System.Windows.Forms.PictureBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents Text1_1 As System.Windows.Forms.TextBox
	Public WithEvents Text1_0 As System.Windows.Forms.TextBox
	Public WithEvents _Label1_4 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Text1_3 As System.Windows.Forms.TextBox
	Public WithEvents Text1_2 As System.Windows.Forms.TextBox
	Public WithEvents Label1_5 As System.Windows.Forms.Label
	Public WithEvents Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Friend WithEvents Panel22 As System.Windows.Forms.Panel
	Friend WithEvents picTitlePictue As System.Windows.Forms.PictureBox
#End Region 
End Class
