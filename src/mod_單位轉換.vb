''' <summary>
''' Converts lengths between 台寸, centimetres and inches by multiplying by a fixed factor, then
''' passes each product to RoundA with the caller's decimal count. RoundA rounds by formatting the
''' number as text with a pattern and reading it back with Val, so results follow Format's rounding.
''' </summary>
Module mod_單位轉換
    '===台寸單位
    Public Function 台寸轉公分(ByVal T As Double, ByVal DecimalLocal As Integer) As Double '台寸轉公分
        ' With two decimals, 10 台寸 gives 30.303, formatted as 30.30, so 30.3 is returned.
        Return RoundA(T * 3.0303, DecimalLocal)
    End Function
    Public Function 公分轉英吋(ByVal T As Double, ByVal DecimalLocal As Integer) As Double '公分轉英吋
        Return RoundA(T * 0.39371, DecimalLocal)
    End Function

    '===公分換算
    Public Function 公分轉台寸(ByVal T As Double, ByVal DecimalLocal As Integer) As Double  '公分轉台寸
        Return RoundA(T * 0.33, DecimalLocal)
    End Function
    Public Function 台寸轉英吋(ByVal T As Double, ByVal DecimalLocal As Integer) As Double '台寸轉英吋
        Return RoundA(T * 1.19305, DecimalLocal)
    End Function

    '===英吋轉換
    Public Function 英吋轉公分(ByVal T As Double, ByVal DecimalLocal As Integer) As Double '英吋轉公分
        Return RoundA(T * 2.54, DecimalLocal)
    End Function
    Public Function 英吋轉台寸(ByVal T As Double, ByVal DecimalLocal As Integer) As Double '英吋轉台寸
        Return RoundA(T * 0.84, DecimalLocal)
    End Function

    '四捨五入 20090225 功能大更新
    Public Function RoundA(ByVal num As Double, ByVal Pos As Integer, Optional ByVal Pos1 As Integer = 0) As Double

        Dim txt As String
        Dim P As Integer
        Dim Len1 As Integer
        Dim Dig1 As Integer
        Dim i As Integer

        If num = 0 Then RoundA = 0 '數值爲0 的時候不用處理

        If Pos <= 0 Then
            '四捨五入至整數位
            If InStr(num, ".") <> 0 Then

                Len1 = Len(Left(Str(num), InStr(Str(num), ".") - 1)) '計算整數位所佔的長度
                num = Val(Format(num, "########.00")) '將小數化成兩位(目的: 移除小數點多出的內容) 造成進度超過 100%的問題
                Dig1 = Len(Right(Trim(num), Len(Trim(num)) - InStr(num, "."))) '計算小數點後所佔的位數
                ' Cuts the text after the integer digits, the point and Pos1 more characters, so
                ' later digits are dropped rather than carried.
                num = Left(num, Len1 + Pos1 + 1) '移除小數點後兩位的內容至 Pos1 為止(目的:不進位計算)

                If Dig1 > Pos1 Then Dig1 = Pos1
                ' Rounds one decimal place per pass, from Dig1 places down to one, so each carry
                ' feeds the next pass; with the default Pos1 of 0 the loop never runs.
                For P = Dig1 To 1 Step -1
                    txt = "#."
                    For i = 1 To P
                        txt = txt & "0"
                    Next

                    num = Format(num, txt)
                Next
            End If
            ' The pattern # keeps no decimals, so this rounds to a whole number.
            RoundA = Val(Format(num, "#"))

        Else
            '四捨五入至小數點位定數
            txt = "#."
            ' Pos zeros after the point: Pos 2 gives #.00, so 3.14159 becomes 3.14.
            For i = 1 To Pos
                txt = txt & "0"
            Next
            RoundA = Val(Format(num, txt))
        End If

    End Function


End Module
