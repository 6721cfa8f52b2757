''' <summary>
''' 開啟 CorelDraw、紙張尺寸的單位顯示、紙張與印工費用、糊邊。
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

    ''' <summary>
    ''' 印 sheets 張的印工: 每千張的價格 (查印工價格表) × 張數 / 1000 × 4,不到 1000 張以 1000 張計。
    ''' </summary>
    Public Function 取得印工價格(ByVal sheets As Double) As Double
        If sheets < 1000 Then sheets = 1000
        Dim price As Nullable(Of Decimal) = New DrawMakerDataSetTableAdapters.印工TableAdapter().GetPrintNumberDoll(sheets, sheets)
        Return Val(price.ToString) * (sheets / 1000) * 4
    End Function

    ''' <summary>
    ''' 盒子尺寸 size (公分) 的糊邊寬: 15 以上 3,超過 5 為 2,3 到 5 為 1.5,2 到不滿 3 為 1,不到 2 為一半。
    ''' </summary>
    Public Function 取得糊邊尺寸(ByVal size As Single) As Single
        Select Case size
            Case Is >= 15 : Return 3
            Case Is > 5 : Return 2
            Case Is >= 3 : Return 1.5
            Case Is >= 2 : Return 1
            Case Else : Return size / 2
        End Select
    End Function

    ''' <summary>
    ''' 糊邊: 從 (x, y) 往下長 length 的邊,"R" 在右、"L" 在左畫出寬 width 的梯形,兩端各斜進
    ''' width / 2;以一段子路徑加進 crv (邊本身是折線,不在這段裡)。
    ''' </summary>
    Public Sub PastSide(ByVal x As Single, ByVal y As Single, ByVal length As Single, ByVal width As Single, ByVal side As String)
        Dim w As Single = width
        If side = "L" Then w = -width
        Dim path As Object = crv.CreateSubPath(x, y)
        path.AppendLineSegment(x + w, y - width / 2)
        path.AppendLineSegment(x + w, y - length + width / 2)
        path.AppendLineSegment(x, y - length)
    End Sub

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

    ''' <summary>
    ''' 圓角: 從 (x, y) 起的四分之一橢圓弧,加進 crv。corner 0 左上 (先往上、轉往右,到 (x + rx, y + ry))、
    ''' 1 右上 (先往右、轉往下)、2 右下 (先往下、轉往左)、3 左下 (先往左、轉往上),即順時針繞一圈的
    ''' 四個角。kind 1 為正圓,只用 rx;0 用 rx、ry。
    ''' </summary>
    Public Sub LeftRadianNew(ByVal x As Single, ByVal y As Single, ByVal rx As Single, ByVal ry As Single, ByVal corner As Integer, ByVal kind As Integer)
        Const k As Single = 0.5523
        If kind = 1 Then ry = rx
        Dim dx As Single = If(corner < 2, rx, -rx), dy As Single = If(corner = 0 Or corner = 3, ry, -ry)
        If corner Mod 2 = 0 Then
            crv.CreateSubPath(x, y).AppendCurveSegment2(x + dx, y + dy, x, y + dy * k, x + dx * (1 - k), y + dy)
        Else
            crv.CreateSubPath(x, y).AppendCurveSegment2(x + dx, y + dy, x + dx * k, y, x + dx, y + dy * (1 - k))
        End If
    End Sub

    ''' <summary>
    ''' 三角形: 底從 (x, y) 往右長 size,尖角在底的正中、離底 size / 2 (dir 0 朝上、1 朝下);只有兩斜邊,
    ''' 以一段子路徑加進 crv (底在面裡,不畫)。
    ''' </summary>
    Public Sub 三角形(ByVal x As Single, ByVal y As Single, ByVal size As Single, ByVal dir As Integer)
        Dim h As Single = If(dir = 0, size / 2, -size / 2)
        crv.CreateSubPath(x, y).AppendLineSegment(x + size / 2, y + h).AppendLineSegment(x + size, y)
    End Sub

    ''' <summary>標準圓弧: 半徑 r 的正圓角,quadrant 如 LeftRadianNew 的 corner。</summary>
    Public Sub 標準圓弧(ByVal x As Single, ByVal y As Single, ByVal r As Single, ByVal quadrant As Integer)
        LeftRadianNew(x, y, r, r, quadrant, 1)
    End Sub

End Module
