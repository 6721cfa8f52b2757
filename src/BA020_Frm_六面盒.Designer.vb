<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BA020_Frm_六面盒
    Inherits DrawMakerEx.DrawMakerFrmBas1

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
        Me.SuspendLayout()
        '
        'BA020_Frm_六面盒
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.ClientSize = New System.Drawing.Size(821, 502)
        Me.Name = "BA020_Frm_六面盒"
        Me.Text = "六面盒"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
