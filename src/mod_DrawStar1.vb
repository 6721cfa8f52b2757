''' <summary>
''' 系統變數: 選單所選的標題、版本功能、語系、CorelDraw 版本,與各表單共用的盒子尺寸。
''' </summary>
Module mod_DrawStar1

    Public SoftTitle As String = ""          '選單所選的盒型標題
    Public SoftFunction As Integer           '0: 體驗版到期
    Public LanguageID As String = My.Settings.LanguageID
    Public CorelVer As String = "CorelDRAW.Application"

    Public SL, SW, SH As Single              '深度、寬度、高度 (公分)
    Public A_Size, B_Size As Single          '變頭、緄邊
    Public Kline_X(10), Kline_Y(10) As Single '零件留下的折線端點

    ''' <summary>
    ''' 以全螢幕顯示畫好的稿件。
    ''' </summary>
    Public Sub 全螢幕預覽()
        Draw.ActiveWindow.FullScreen = True
    End Sub

End Module
