''' <summary>
''' 主選單: 每個盒型表單一個按鈕,加上開數模數換算機與兩個子選單。
''' </summary>
Public Class A000_IconMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Blank title strip docked along the top of the menu window.
    ''' </summary>
    Friend WithEvents TitlePicture As New PictureBox
    Friend WithEvents MenuPanel As New FlowLayoutPanel

    Public Sub New()
        選單版面(Me, MenuPanel, "DrawMakerEx", New Size(640, 480))
        ' A 1×1 blank bitmap, stretched across the strip, so the strip stays empty.
        TitlePicture.Image = New Bitmap(1, 1) '標題圖 (空白)
        TitlePicture.SizeMode = PictureBoxSizeMode.StretchImage
        TitlePicture.Dock = DockStyle.Top
        TitlePicture.Height = 60
        ' It is added after the fill panel, so docking places it first and the panel fills the
        ' space below it.
        Me.Controls.Add(TitlePicture)

        AddEntry(Me, MenuPanel, "開數模數換算機", Sub() S002_開數模數換算機.Show())
        AddEntry(Me, MenuPanel, "格板襯底", Sub() G013格板襯底frm.Show())
        ' False leaves SoftTitle alone, because each entry on the submenu sets it when picked.
        AddEntry(Me, MenuPanel, "外箱", Sub() BA001_外箱.Show(), False)
        AddEntry(Me, MenuPanel, "緩衝包材", Sub() BA001_緩衝包材1.Show(), False)
        AddEntry(Me, MenuPanel, "袖套", Sub() BA010_Frm_袖套.Show())
        AddEntry(Me, MenuPanel, "三角盒金字塔型", Sub() BA000_金字塔三角盒.Show())
        AddEntry(Me, MenuPanel, "開放盒型1", Sub() BA026_開放盒.Show())
        AddEntry(Me, MenuPanel, "畚箕盒I", Sub() BA027_畚箕盒.Show())
        AddEntry(Me, MenuPanel, "畚箕盒II", Sub() BA028_畚箕盒2.Show())
        AddEntry(Me, MenuPanel, "屋頂盒", Sub() BA031_屋頂盒7.Show())
        AddEntry(Me, MenuPanel, "三角盒開放式", Sub() BA037_三角盒開放式.Show())
        AddEntry(Me, MenuPanel, "多邊酒盒", Sub() BA038_多邊酒盒.Show())
        AddEntry(Me, MenuPanel, "立方盒", Sub() BA039_立方盒.Show())
        AddEntry(Me, MenuPanel, "錐形盒", Sub() BA040_錐形盒.Show())
        AddEntry(Me, MenuPanel, "隔板襯底", Sub() GA003_Frm_隔板襯底.Show())
        ' Both entries open the same form and differ only in the SoftTitle they set.
        AddEntry(Me, MenuPanel, "雙蓋盒1", Sub() BA001_Frm_雙蓋盒.Show())
        AddEntry(Me, MenuPanel, "雙蓋盒2", Sub() BA001_Frm_雙蓋盒.Show())
        ' Each title in a group opens the same form; BA002's Load, for example, picks its style by
        ' matching SoftTitle against resource strings.
        For Each t In {"上蓋插底盒", "上蓋勾插底盒", "上蓋糊底盒"}
            AddEntry(Me, MenuPanel, t, Sub() BA002_Frm_插底糊底盒.Show())
        Next
        For Each t In {"斜蓋盒插底型", "斜蓋盒勾插底型", "斜蓋盒糊底型"}
            AddEntry(Me, MenuPanel, t, Sub() BA009_Frm_斜蓋盒.Show())
        Next
        For Each t In {"展示盒插底型", "展示盒勾插底型", "展示盒糊底型"}
            AddEntry(Me, MenuPanel, t, Sub() BA025_Frm_插底糊底展示盒.Show())
        Next
        AddEntry(Me, MenuPanel, "開窗蓋盒", Sub() BA013_Frm_開窗蓋盒.Show())
        AddEntry(Me, MenuPanel, "上掀式黏貼盒", Sub() BA015_Frm_上掀式黏貼盒1.Show())
        AddEntry(Me, MenuPanel, "方型中折盒", Sub() BA018_Frm_方型中折盒.Show())
        AddEntry(Me, MenuPanel, "三角盒", Sub() BA019_Frm_三角盒.Show())
        AddEntry(Me, MenuPanel, "六面盒", Sub() BA020_Frm_六面盒.Show())
    End Sub

    ''' <summary>選單視窗的版面: 標題、大小,按鈕排在 panel 裡。</summary>
    Friend Shared Sub 選單版面(ByVal menu As Form, ByVal panel As FlowLayoutPanel, ByVal title As String, ByVal size As Size)
        menu.Text = title
        menu.ClientSize = size
        menu.StartPosition = FormStartPosition.CenterScreen
        panel.Dock = DockStyle.Fill
        ' AutoScroll lets the long button list scroll inside the window's client area.
        panel.AutoScroll = True
        panel.Padding = New Padding(8)
        menu.Controls.Add(panel)
    End Sub

    ''' <summary>
    ''' 加一個選單按鈕: 按下時 (盒型表單) 先設 SoftTitle,再開表單並藏起這個選單。
    ''' </summary>
    Friend Shared Sub AddEntry(ByVal menu As Form, ByVal panel As FlowLayoutPanel, ByVal title As String, ByVal showForm As Action, Optional ByVal setTitle As Boolean = True)
        ' AutoSize widens a button for a long title, and 140×40 is the smallest it gets.
        Dim btn As New Button With {.Text = title, .AutoSize = True, .MinimumSize = New Size(140, 40)}
        AddHandler btn.Click, Sub()
                                  ' SoftTitle is set before showForm, so a form that reads it
                                  ' while loading sees this entry's title.
                                  If setTitle Then SoftTitle = title
                                  showForm()
                                  ' The menu is hidden, not closed, so a submenu or form can show
                                  ' it again later.
                                  menu.Hide()
                              End Sub
        panel.Controls.Add(btn)
    End Sub

End Class
