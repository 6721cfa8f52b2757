''' <summary>
''' 繪圖核心: CorelDraw 物件、目前的文件與曲線,以及各表單畫線、設線色、寫說明文字、開新頁的共用程序。
''' </summary>
Module mod_Module1

    Public Draw As Object   'CorelDraw Application
    Public DOC1 As Object   'SetNewPage 開的文件
    Public LR1 As Object    '尺寸台紙圖層
    Public crv As Object    '正在組的曲線
    Public sX As Object     '承接曲線的圖形
    Public S1 As Object     '群組或複製出的圖形

    ''' <summary>
    ''' 把 X(first)..X(last) 各點連成一段路徑,加進 crv。kind 0 為刀線、1 為折線,由呼叫端設線色。
    ''' </summary>
    Public Sub LineGO1(ByVal X() As Single, ByVal Y() As Single, ByVal first As Integer, ByVal last As Integer, ByVal kind As Integer)
        Dim path As Object = crv.CreateSubPath(X(first), Y(first))
        For i As Integer = first + 1 To last
            path.AppendLineSegment(X(i), Y(i))
        Next
    End Sub

    ''' <summary>
    ''' 刀線 (0) 或折線 (1) 的線色 (CMYK) 與線寬 (mm),取自 My.Settings。
    ''' </summary>
    Public Sub SetOutLineColor(ByVal kind As Integer, ByVal shape As Object)
        With My.Settings
            If kind = 0 Then
                shape.Outline.Color.CMYKAssign(.Knife_C, .Knife_M, .Knife_Y, .Knife_K)
                shape.Outline.Width = .Knife_LineWidth / 10
            Else
                shape.Outline.Color.CMYKAssign(.KLine_C, .KLine_M, .KLine_Y, .KLine_K)
                shape.Outline.Width = .Kline_LineWidth / 10
            End If
        End With
    End Sub

    ''' <summary>
    ''' 在頁面 (x, y) 寫上尺寸與紙大的說明文字。
    ''' </summary>
    Public Sub 寫說明文字(ByVal x As Single, ByVal y As Single, ByVal text As String)
        Draw.ActiveLayer.CreateArtisticText(x, y, text)
    End Sub

    ''' <summary>
    ''' 開一份公分為單位的新文件到 DOC1,建好各表單會啟用的圖層,最後啟用尺寸台紙。
    ''' </summary>
    Public Sub SetNewPage()
        Draw.Unit = cdrCentimeter
        DOC1 = Draw.CreateDocument()
        DOC1.Unit = cdrCentimeter
        With DOC1.Pages(1)
            .CreateLayer(My.Resources.製稿圖層)
            .CreateLayer(My.Resources.尺寸標示)
            .CreateLayer(My.Resources.裁切線)
            LR1 = .CreateLayer(My.Resources.尺寸台紙)
        End With
    End Sub

End Module
