<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBase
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

    'Windows Form 設計工具所需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBase))
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBoxPaperDep = New System.Windows.Forms.GroupBox()
        Me.Lab_Depmm = New System.Windows.Forms.Label()
        Me.Tex_PaperDepthA = New System.Windows.Forms.TextBox()
        Me.RadioButtonA4 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonA3 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonA2 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonA1 = New System.Windows.Forms.RadioButton()
        Me.GroupBoxZ = New System.Windows.Forms.GroupBox()
        Me.Chk_Dimension = New System.Windows.Forms.CheckBox()
        Me.Chk_Buld = New System.Windows.Forms.CheckBox()
        Me.Chk_GuideLine = New System.Windows.Forms.CheckBox()
        Me.Chk_CutLine = New System.Windows.Forms.CheckBox()
        Me.Comb_CorelVer = New System.Windows.Forms.ComboBox()
        Me.Lab_PictureSoftWare = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.picTitlePictue = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxPaperDep.SuspendLayout()
        Me.GroupBoxZ.SuspendLayout()
        Me.Panel22.SuspendLayout()
        CType(Me.picTitlePictue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'GroupBoxPaperDep
        '
        Me.GroupBoxPaperDep.Controls.Add(Me.Lab_Depmm)
        Me.GroupBoxPaperDep.Controls.Add(Me.Tex_PaperDepthA)
        Me.GroupBoxPaperDep.Controls.Add(Me.RadioButtonA4)
        Me.GroupBoxPaperDep.Controls.Add(Me.RadioButtonA3)
        Me.GroupBoxPaperDep.Controls.Add(Me.RadioButtonA2)
        Me.GroupBoxPaperDep.Controls.Add(Me.RadioButtonA1)
        resources.ApplyResources(Me.GroupBoxPaperDep, "GroupBoxPaperDep")
        Me.GroupBoxPaperDep.Name = "GroupBoxPaperDep"
        Me.GroupBoxPaperDep.TabStop = False
        '
        'Lab_Depmm
        '
        resources.ApplyResources(Me.Lab_Depmm, "Lab_Depmm")
        Me.Lab_Depmm.Name = "Lab_Depmm"
        '
        'Tex_PaperDepthA
        '
        Me.Tex_PaperDepthA.AcceptsTab = True
        resources.ApplyResources(Me.Tex_PaperDepthA, "Tex_PaperDepthA")
        Me.Tex_PaperDepthA.Name = "Tex_PaperDepthA"
        '
        'RadioButtonA4
        '
        resources.ApplyResources(Me.RadioButtonA4, "RadioButtonA4")
        Me.RadioButtonA4.Name = "RadioButtonA4"
        Me.RadioButtonA4.UseVisualStyleBackColor = True
        '
        'RadioButtonA3
        '
        resources.ApplyResources(Me.RadioButtonA3, "RadioButtonA3")
        Me.RadioButtonA3.Name = "RadioButtonA3"
        Me.RadioButtonA3.UseVisualStyleBackColor = True
        '
        'RadioButtonA2
        '
        resources.ApplyResources(Me.RadioButtonA2, "RadioButtonA2")
        Me.RadioButtonA2.Name = "RadioButtonA2"
        Me.RadioButtonA2.UseVisualStyleBackColor = True
        '
        'RadioButtonA1
        '
        resources.ApplyResources(Me.RadioButtonA1, "RadioButtonA1")
        Me.RadioButtonA1.Checked = True
        Me.RadioButtonA1.Name = "RadioButtonA1"
        Me.RadioButtonA1.TabStop = True
        Me.RadioButtonA1.UseVisualStyleBackColor = True
        '
        'GroupBoxZ
        '
        Me.GroupBoxZ.Controls.Add(Me.Chk_Dimension)
        Me.GroupBoxZ.Controls.Add(Me.Chk_Buld)
        Me.GroupBoxZ.Controls.Add(Me.Chk_GuideLine)
        Me.GroupBoxZ.Controls.Add(Me.Chk_CutLine)
        resources.ApplyResources(Me.GroupBoxZ, "GroupBoxZ")
        Me.GroupBoxZ.Name = "GroupBoxZ"
        Me.GroupBoxZ.TabStop = False
        '
        'Chk_Dimension
        '
        resources.ApplyResources(Me.Chk_Dimension, "Chk_Dimension")
        Me.Chk_Dimension.Checked = True
        Me.Chk_Dimension.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_Dimension.Name = "Chk_Dimension"
        Me.Chk_Dimension.UseVisualStyleBackColor = True
        '
        'Chk_Buld
        '
        resources.ApplyResources(Me.Chk_Buld, "Chk_Buld")
        Me.Chk_Buld.Checked = True
        Me.Chk_Buld.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_Buld.Name = "Chk_Buld"
        Me.Chk_Buld.UseVisualStyleBackColor = True
        '
        'Chk_GuideLine
        '
        resources.ApplyResources(Me.Chk_GuideLine, "Chk_GuideLine")
        Me.Chk_GuideLine.Checked = True
        Me.Chk_GuideLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_GuideLine.Name = "Chk_GuideLine"
        Me.Chk_GuideLine.UseVisualStyleBackColor = True
        '
        'Chk_CutLine
        '
        resources.ApplyResources(Me.Chk_CutLine, "Chk_CutLine")
        Me.Chk_CutLine.Checked = True
        Me.Chk_CutLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_CutLine.Name = "Chk_CutLine"
        Me.Chk_CutLine.UseVisualStyleBackColor = True
        '
        'Comb_CorelVer
        '
        resources.ApplyResources(Me.Comb_CorelVer, "Comb_CorelVer")
        Me.Comb_CorelVer.FormattingEnabled = True
        Me.Comb_CorelVer.Items.AddRange(New Object() {resources.GetString("Comb_CorelVer.Items"), resources.GetString("Comb_CorelVer.Items1"), resources.GetString("Comb_CorelVer.Items2"), resources.GetString("Comb_CorelVer.Items3"), resources.GetString("Comb_CorelVer.Items4"), resources.GetString("Comb_CorelVer.Items5"), resources.GetString("Comb_CorelVer.Items6"), resources.GetString("Comb_CorelVer.Items7"), resources.GetString("Comb_CorelVer.Items8")})
        Me.Comb_CorelVer.Name = "Comb_CorelVer"
        '
        'Lab_PictureSoftWare
        '
        resources.ApplyResources(Me.Lab_PictureSoftWare, "Lab_PictureSoftWare")
        Me.Lab_PictureSoftWare.ForeColor = System.Drawing.Color.Maroon
        Me.Lab_PictureSoftWare.Name = "Lab_PictureSoftWare"
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Panel22.Controls.Add(Me.MessageLabel)
        Me.Panel22.Controls.Add(Me.picTitlePictue)
        resources.ApplyResources(Me.Panel22, "Panel22")
        Me.Panel22.Name = "Panel22"
        '
        'MessageLabel
        '
        Me.MessageLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(198, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.MessageLabel, "MessageLabel")
        Me.MessageLabel.ForeColor = System.Drawing.Color.Maroon
        Me.MessageLabel.Name = "MessageLabel"
        '
        'picTitlePictue
        '
        resources.ApplyResources(Me.picTitlePictue, "picTitlePictue")
        Me.picTitlePictue.Name = "picTitlePictue"
        Me.picTitlePictue.TabStop = False
        '
        'frmBase
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.Controls.Add(Me.Panel22)
        Me.Controls.Add(Me.Lab_PictureSoftWare)
        Me.Controls.Add(Me.Comb_CorelVer)
        Me.Controls.Add(Me.GroupBoxZ)
        Me.Controls.Add(Me.GroupBoxPaperDep)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MinimizeBox = False
        Me.Name = "frmBase"
        Me.ShowIcon = False
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxPaperDep.ResumeLayout(False)
        Me.GroupBoxPaperDep.PerformLayout()
        Me.GroupBoxZ.ResumeLayout(False)
        Me.GroupBoxZ.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        CType(Me.picTitlePictue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxPaperDep As System.Windows.Forms.GroupBox
    Friend WithEvents Lab_Depmm As System.Windows.Forms.Label
    Friend WithEvents Tex_PaperDepthA As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonA4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonA3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonA2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonA1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxZ As System.Windows.Forms.GroupBox
    Friend WithEvents Chk_Dimension As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_Buld As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_GuideLine As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_CutLine As System.Windows.Forms.CheckBox
    Friend WithEvents Comb_CorelVer As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_PictureSoftWare As System.Windows.Forms.Label
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents picTitlePictue As System.Windows.Forms.PictureBox
End Class
