''' <summary>
''' 外箱子選單。
''' </summary>
Public Class BA001_外箱
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuPanel As New FlowLayoutPanel

    Public Sub New()
        A000_IconMain.選單版面(Me, MenuPanel, "外箱", New Size(480, 300))
        ' False keeps the current SoftTitle, since returning to the main menu opens no box form.
        A000_IconMain.AddEntry(Me, MenuPanel, "回主選單", Sub() A000_IconMain.Show(), False)
        A000_IconMain.AddEntry(Me, MenuPanel, "外箱A1型斜邊", Sub() BA024_Frm_外箱A1斜邊.Show())
        A000_IconMain.AddEntry(Me, MenuPanel, "外箱A1型斜邊手指孔", Sub() BA024_Frm_外箱A1斜邊.Show())
    End Sub

    ''' <summary>
    ''' Closing this submenu brings the hidden main menu back.
    ''' </summary>
    Private Sub SubMenu_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        A000_IconMain.Show()
    End Sub

End Class
