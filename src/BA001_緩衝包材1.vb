''' <summary>
''' 緩衝包材子選單。
''' </summary>
Public Class BA001_緩衝包材1
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuPanel As New FlowLayoutPanel

    Public Sub New()
        A000_IconMain.選單版面(Me, MenuPanel, "緩衝包材", New Size(480, 300))
        ' This back button hides the submenu and shows the main menu, leaving SoftTitle unchanged.
        A000_IconMain.AddEntry(Me, MenuPanel, "回主選單", Sub() A000_IconMain.Show(), False)
        A000_IconMain.AddEntry(Me, MenuPanel, "左右支架型一", Sub() GA001_Frm_左右支架型一.Show())
    End Sub

    ''' <summary>
    ''' Closing brings the main menu back.
    ''' </summary>
    Private Sub SubMenu_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        A000_IconMain.Show()
    End Sub

End Class
