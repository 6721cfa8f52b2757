<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BA024_Frm_外箱A1斜邊
    Inherits DrawMakerEx.frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BA024_Frm_外箱A1斜邊))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TxtSW = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSH = New System.Windows.Forms.TextBox
        Me.txtSL = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.DimensionChk = New System.Windows.Forms.CheckBox
        Me.BuldChk = New System.Windows.Forms.CheckBox
        Me.GuideLineChk = New System.Windows.Forms.CheckBox
        Me.CutLineChk = New System.Windows.Forms.CheckBox
        Me.RadioA1 = New System.Windows.Forms.RadioButton
        Me.RadioA5 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TxtSW)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txtSH)
        Me.GroupBox3.Controls.Add(Me.txtSL)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label23)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'TxtSW
        '
        Me.TxtSW.AcceptsTab = True
        resources.ApplyResources(Me.TxtSW, "TxtSW")
        Me.TxtSW.Name = "TxtSW"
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
        'txtSH
        '
        resources.ApplyResources(Me.txtSH, "txtSH")
        Me.txtSH.Name = "txtSH"
        '
        'txtSL
        '
        resources.ApplyResources(Me.txtSL, "txtSL")
        Me.txtSL.Name = "txtSL"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'DimensionChk
        '
        resources.ApplyResources(Me.DimensionChk, "DimensionChk")
        Me.DimensionChk.Checked = True
        Me.DimensionChk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DimensionChk.Name = "DimensionChk"
        Me.DimensionChk.UseVisualStyleBackColor = True
        '
        'BuldChk
        '
        resources.ApplyResources(Me.BuldChk, "BuldChk")
        Me.BuldChk.Checked = True
        Me.BuldChk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BuldChk.Name = "BuldChk"
        Me.BuldChk.UseVisualStyleBackColor = True
        '
        'GuideLineChk
        '
        resources.ApplyResources(Me.GuideLineChk, "GuideLineChk")
        Me.GuideLineChk.Checked = True
        Me.GuideLineChk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GuideLineChk.Name = "GuideLineChk"
        Me.GuideLineChk.UseVisualStyleBackColor = True
        '
        'CutLineChk
        '
        resources.ApplyResources(Me.CutLineChk, "CutLineChk")
        Me.CutLineChk.Checked = True
        Me.CutLineChk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CutLineChk.Name = "CutLineChk"
        Me.CutLineChk.UseVisualStyleBackColor = True
        '
        'RadioA1
        '
        resources.ApplyResources(Me.RadioA1, "RadioA1")
        Me.RadioA1.Name = "RadioA1"
        Me.RadioA1.UseVisualStyleBackColor = True
        '
        'RadioA5
        '
        resources.ApplyResources(Me.RadioA5, "RadioA5")
        Me.RadioA5.Checked = True
        Me.RadioA5.Name = "RadioA5"
        Me.RadioA5.TabStop = True
        Me.RadioA5.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.Name = "TextBox2"
        '
        'TextBox3
        '
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.TextBox3.Name = "TextBox3"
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
        'BA024_Frm_外箱A1斜邊
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.RadioA5)
        Me.Controls.Add(Me.RadioA1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Name = "BA024_Frm_外箱A1斜邊"
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.Controls.SetChildIndex(Me.RadioA1, 0)
        Me.Controls.SetChildIndex(Me.RadioA5, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSH As System.Windows.Forms.TextBox
    Friend WithEvents txtSL As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents DimensionChk As System.Windows.Forms.CheckBox
    Friend WithEvents BuldChk As System.Windows.Forms.CheckBox
    Friend WithEvents GuideLineChk As System.Windows.Forms.CheckBox
    Friend WithEvents CutLineChk As System.Windows.Forms.CheckBox
    Friend WithEvents TxtSW As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RadioA1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioA5 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
