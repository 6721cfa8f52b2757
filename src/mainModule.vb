''' <summary>
''' 開啟 CorelDraw、紙張尺寸的單位顯示與紙張費用。
''' </summary>
Module mainModule

    ''' <summary>紙張每平方公尺的價格 (元)。</summary>
    Public Const 紙張每平方公尺單價 As Double = 10

    ''' <summary>
    ''' 依版本選單所選的 ProgID 開啟 CorelDraw;開不起來時說明並傳回 False。
    ''' </summary>
    Public Function OpenCorelDraw() As Boolean
        Try
            Draw = CreateObject(CorelVer)
            Return True
        Catch ex As Exception
            MsgBox("無法開啟 " & CorelVer & ": " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 把印刷機單位的 w × h 換成所選的紙張單位 (公分、吋、寸),寫進兩個標籤。
    ''' </summary>
    Public Sub 顯示紙張尺寸(ByVal pressUnit As String, ByVal paperUnit As String, ByVal w As Single, ByVal h As Single, ByVal labW As Label, ByVal labH As Label)
        labW.Text = 換算單位(w, pressUnit, paperUnit)
        labH.Text = 換算單位(h, pressUnit, paperUnit)
    End Sub

    ''' <summary>
    ''' w × h (unit) 的紙張 sheets 張的費用。
    ''' </summary>
    Public Function 取得紙張費用(ByVal w As Single, ByVal h As Single, ByVal unit As String, ByVal sheets As Double) As Double
        Return 換算單位(w, unit, My.Resources.公分) * 換算單位(h, unit, My.Resources.公分) / 10000 * 紙張每平方公尺單價 * sheets
    End Function

    Private Function 換算單位(ByVal size As Single, ByVal fromUnit As String, ByVal toUnit As String) As Double
        If fromUnit = toUnit Then Return RoundA(size, 2)
        Select Case fromUnit & ">" & toUnit
            Case My.Resources.公分 & ">" & My.Resources.吋 : Return 公分轉英吋(size, 2)
            Case My.Resources.公分 & ">" & My.Resources.寸 : Return 公分轉台寸(size, 2)
            Case My.Resources.吋 & ">" & My.Resources.公分 : Return 英吋轉公分(size, 2)
            Case My.Resources.吋 & ">" & My.Resources.寸 : Return 英吋轉台寸(size, 2)
            Case My.Resources.寸 & ">" & My.Resources.公分 : Return 台寸轉公分(size, 2)
            Case My.Resources.寸 & ">" & My.Resources.吋 : Return 台寸轉英吋(size, 2)
            Case Else : Return RoundA(size, 2)
        End Select
    End Function

End Module
