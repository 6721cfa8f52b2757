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
        Call 糊邊梯形(x, y, length, width, side, width / 2)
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
        If kind = 1 Then ry = rx
        Dim dx As Single = If(corner < 2, rx, -rx), dy As Single = If(corner = 0 Or corner = 3, ry, -ry)
        If corner Mod 2 = 0 Then
            crv.CreateSubPath(x, y).AppendCurveSegment2(x + dx, y + dy, x, y + dy * 弧, x + dx * (1 - 弧), y + dy)
        Else
            crv.CreateSubPath(x, y).AppendCurveSegment2(x + dx, y + dy, x + dx * 弧, y, x + dx, y + dy * (1 - 弧))
        End If
    End Sub

    ''' <summary>
    ''' 半個插孔 (手指孔的一半): 從耳朵尖端缺口 (x, y) 起,寬 w 的缺口往耳朵裡挖深 h 再以半圓收口,
    ''' dir 0 往下、1 往上;加進 crv。兩個半個對起來是長 2h + w 的插孔。
    ''' </summary>
    Public Sub 半個插孔(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal dir As Integer)
        Dim r As Single = w / 2, s As Single = dir * 2 - 1
        crv.CreateSubPath(x, y).AppendLineSegment(x, y + s * h)
        crv.CreateSubPath(x + w, y).AppendLineSegment(x + w, y + s * h)
        If dir = 0 Then
            標準圓弧(x + r, y - h - r, r, 3)
            標準圓弧(x + w, y - h, r, 2)
        Else
            標準圓弧(x, y + h, r, 0)
            標準圓弧(x + r, y + h + r, r, 1)
        End If
    End Sub

    ''' <summary>裁切線記號: 從 (x, y) 往 dir (0 下、1 左、2 右、3 上) 畫 0.5 長的線,加進 crv。</summary>
    Public Sub 裁切線記號(ByVal x As Single, ByVal y As Single, ByVal dir As Integer)
        Dim dx As Single = If(dir = 1, -0.5, If(dir = 2, 0.5, 0))
        Dim dy As Single = If(dir = 0, -0.5, If(dir = 3, 0.5, 0))
        crv.CreateSubPath(x, y).AppendLineSegment(x + dx, y + dy)
    End Sub

    ''' <summary>導線: kind 1 為 x 處的直導線,0 為 y = x 處的橫導線。</summary>
    Public Sub GuideLine(ByVal x As Single, ByVal kind As Integer)
        If kind = 1 Then
            Draw.ActivePage.GuidesLayer.CreateGuideAngle(x, 0, 90)
        Else
            Draw.ActivePage.GuidesLayer.CreateGuideAngle(0, x, 0)
        End If
    End Sub

    ''' <summary>橫的尺寸線: x1 到 x2 (在 y 上) 的長度,標在頁面中線往上 offset 處 (負的往下)。</summary>
    Public Sub SizelineW1(ByVal x1 As Single, ByVal y As Single, ByVal x2 As Single, ByVal offset As Single, ByVal kind As Integer)
        尺寸線(x1, y, x2, y, 0, Draw.ActivePage.SizeHeight / 2 + offset - y)
    End Sub

    ''' <summary>直的尺寸線: y1 到 y2 (在 x 上) 的長度,標在頁面中線往右 offset 處 (負的往左)。</summary>
    Public Sub SizelineH1(ByVal y1 As Single, ByVal x As Single, ByVal y2 As Single, ByVal offset As Single, ByVal kind As Integer, ByVal kind2 As Integer)
        尺寸線(x, y1, x, y2, Draw.ActivePage.SizeWidth / 2 + offset - x, 0)
    End Sub

    ''' <summary>
    ''' 在目前圖層畫尺寸線: 兩端的引線移 (dx, dy) 後連起來,中間寫上兩點的距離 (mm)。
    ''' </summary>
    Private Sub 尺寸線(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal dx As Single, ByVal dy As Single)
        Dim c As Object = Draw.ActiveDocument.CreateCurve
        c.CreateSubPath(x1, y1).AppendLineSegment(x1 + dx, y1 + dy).AppendLineSegment(x2 + dx, y2 + dy).AppendLineSegment(x2, y2)
        成形(c)
        Draw.ActiveLayer.CreateArtisticText((x1 + x2) / 2 + dx, (y1 + y2) / 2 + dy, Format(Math.Abs(x2 - x1 + y2 - y1) * 10, "0.#"))
    End Sub

    ''' <summary>X(first)..X(last) 連成一條自己的線,線色 CMYK (c, m, yy, k);crv 不動。</summary>
    Public Function LineGOB(ByVal X() As Single, ByVal Y() As Single, ByVal first As Integer, ByVal last As Integer, ByVal c As Integer, ByVal m As Integer, ByVal yy As Integer, ByVal k As Integer) As Object
        Dim keep As Object = crv
        crv = Draw.ActiveDocument.CreateCurve
        LineGO1(X, Y, first, last, 0)
        LineGOB = 成形(crv)
        LineGOB.Outline.Color.CMYKAssign(c, m, yy, k)
        crv = keep
    End Function

    ''' <summary>曲線 c 在目前圖層成為一個圖形並傳回。</summary>
    Private Function 成形(ByVal c As Object) As Object
        成形 = Draw.ActiveLayer.CreateLineSegment(0, 0, 0, 0)
        成形.Curve.CopyAssign(c)
    End Function

    ''' <summary>
    ''' 插孔: 左下角 (x, y)、寬 w、高 h 的長孔,自成一個名為 name 的刀線圖形 (不加進 crv) 並傳回。
    ''' dir 0 為直孔,上下兩端是直徑 w 的半圓;1 為橫孔,左右兩端是直徑 h 的半圓。
    ''' </summary>
    Public Function 插孔(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal dir As Integer, ByVal name As String) As Object
        Dim c As Object = Draw.ActiveDocument.CreateCurve
        Dim r As Single, k As Single
        If dir = 0 Then
            r = w / 2 : k = r * 4 / 3
            c.CreateSubPath(x, y + r).AppendLineSegment(x, y + h - r) _
                .AppendCurveSegment2(x + w, y + h - r, x, y + h - r + k, x + w, y + h - r + k) _
                .AppendLineSegment(x + w, y + r) _
                .AppendCurveSegment2(x, y + r, x + w, y + r - k, x, y + r - k)
        Else
            r = h / 2 : k = r * 4 / 3
            c.CreateSubPath(x + r, y).AppendLineSegment(x + w - r, y) _
                .AppendCurveSegment2(x + w - r, y + h, x + w - r + k, y, x + w - r + k, y + h) _
                .AppendLineSegment(x + r, y + h) _
                .AppendCurveSegment2(x + r, y, x + r - k, y + h, x + r - k, y)
        End If
        插孔 = 成形(c)
        插孔.Name = name
        SetOutLineColor(0, 插孔)
    End Function

    ''' <summary>
    ''' 耳朵R角斜邊: 從 (X, Y) 沿 X 寬 W、UpDn 0 往上 (其他往下) 深 H 的耳朵,兩邊內縮 PaperDep 後斜上,
    ''' 頂端兩角是 R 角;DownL / DownR 時該端再往折線外落 PaperDep。以一段子路徑加進 crv。
    ''' </summary>
    Public Sub 耳朵R角斜邊(ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single, ByVal PaperDep As Single, ByVal UpDn As Integer, ByVal DownL As Boolean, ByVal DownR As Boolean)
        Dim s As Single = If(UpDn = 0, 1, -1)
        Dim R As Single = H * Math.Cos(30), D3 As Single = H * 0.08
        Dim D4 As Single = Math.Cos(30) * D3
        Dim x2 As Single = X + PaperDep + (R - D4)                           '左斜邊頂
        Dim x6 As Single = x2 + D3 + D4 + (W - PaperDep * 2 - (R + D3 - D4) * 2) '頂邊右端
        Dim yt As Single = Y + s * H, yc As Single = Y + s * (H - D3)
        crv.CreateSubPath(X, Y - s * If(DownL, PaperDep, 0)).AppendLineSegment(X + PaperDep, Y).AppendLineSegment(x2, yc) _
            .AppendCurveSegment2(x2 + D3 + D4, yt, x2, yc, x2 + D4, yt).AppendLineSegment(x6, yt) _
            .AppendCurveSegment2(x6 + D3 + D4, yc, x6, yt, x6 + D3, yt) _
            .AppendLineSegment(X + W - PaperDep, Y).AppendLineSegment(X + W, Y - s * If(DownR, PaperDep, 0))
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

    ''' <summary>圓弧以三次曲線近似時,控制點離端點的比例 (半徑的倍數)。</summary>
    Private Const 弧 As Single = 0.5523

    ''' <summary>
    ''' 耳翼 (耳型一): 沿 (x, y) 起長 length 的面邊伸出高 earSize 的耳朵。靠蓋子的一端直立,另一端約 45 度
    ''' 斜上 (耳朵不夠長時斜到直立邊),兩列相對的耳朵才排得進蓋子的深度。見 耳翼。
    ''' </summary>
    Public Sub BoxEarNew1(ByVal x As Single, ByVal y As Single, ByVal earSize As Single, ByVal length As Single, ByVal A_Size As Single, ByVal B_Size As Single, ByVal dir As Integer, ByVal type As Integer)
        Call 耳翼(x, y, earSize, length, A_Size, B_Size, dir, type, False)
    End Sub

    ''' <summary>
    ''' 耳翼 (耳型二): 同 BoxEarNew1,但從靠蓋子那端的頂角以四分之一橢圓弧圓到另一端。
    ''' </summary>
    Public Sub BoxEarNew2(ByVal x As Single, ByVal y As Single, ByVal earSize As Single, ByVal length As Single, ByVal A_Size As Single, ByVal B_Size As Single, ByVal dir As Integer, ByVal type As Integer)
        Call 耳翼(x, y, earSize, length, A_Size, B_Size, dir, type, True)
    End Sub

    ''' <summary>
    ''' dir 0、1、6 的耳朵向上、由 x 往右長 length;2、3 向下、由 x 往左長 length (刀線的走向)。
    ''' 靠蓋子的一端 (0、6、3 在終點,1、2 在起點) 內縮 A_Size,另一端內縮 B_Size。折線比面邊往面裡
    ''' 低 A_Size / 2,兩端填進 Kline_X/Kline_Y 的 1、2。刀線從面邊接到折線的高度再繞出耳朵;type 1 的
    ''' 左端、type 2 的右端直接從折線的高度起 (接那裡同樣縮短的邊)。
    ''' </summary>
    Private Sub 耳翼(ByVal x As Single, ByVal y As Single, ByVal earSize As Single, ByVal length As Single, ByVal A_Size As Single, ByVal B_Size As Single, ByVal dir As Integer, ByVal type As Integer, ByVal rounded As Boolean)
        Dim s As Integer = If(dir = 2 Or dir = 3, -1, 1)                    '向上 1、向下 -1
        Dim sx As Integer = If(dir = 1 Or dir = 3, 1, -1)                   '由蓋子端往另一端
        Dim xa As Single = If(dir = 1 Or dir = 2, x, x + s * length)        '蓋子端
        Dim yb As Single = A_Size / 2
        ' 點 (u, v): u 由蓋子端沿邊量起,v 由面邊往外量。
        Dim PX = Function(u As Single) xa + sx * u
        Dim PY = Function(v As Single) y + s * v
        Dim a0 As Single = If(type > 0 And sx = 3 - 2 * type, -yb, 0)   '蓋子端是 type 所指的那一端
        Dim b0 As Single = If(type > 0 And sx = 2 * type - 3, -yb, 0)
        Dim ub As Single = length - B_Size
        Dim path As Object = crv.CreateSubPath(PX(0), PY(a0)).AppendLineSegment(PX(A_Size), PY(-yb)).AppendLineSegment(PX(A_Size), PY(earSize))
        If rounded Then
            path.AppendCurveSegment2(PX(ub), PY(-yb), PX(A_Size + (ub - A_Size) * 弧), PY(earSize), PX(ub), PY(-yb + (earSize + yb) * 弧))
        Else
            path.AppendLineSegment(PX(Math.Max(A_Size, ub - earSize)), PY(earSize)).AppendLineSegment(PX(ub), PY(-yb))
        End If
        path.AppendLineSegment(PX(length), PY(b0))
        Kline_X(1) = PX(A_Size) : Kline_Y(1) = PY(-yb)
        Kline_X(2) = PX(ub) : Kline_Y(2) = PY(-yb)
    End Sub

    ''' <summary>
    ''' 舌扣: 沿 (x, y) 到 (x + width, y) 的邊畫刀線,中間凸出寬 tongueWidth 的舌片 ("up" 向上、"down" 向下),
    ''' 舌高 tongueHeight 含折入的半個紙厚 (B_Size / 2),伸出邊外 tongueHeight - B_Size / 2,不伸進排列時
    ''' 對面那一模;舌端兩角是半徑 arc 的圓角 (不大於舌寬的一半與舌高)。舌根的折線填 Kline_X/Kline_Y 1–2,
    ''' 圓角起處的折線 (舌片穿過蓋子的舌孔後,舌端折下扣住) 填 3–4。
    ''' </summary>
    Public Sub TongueLine1(ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal tongueHeight As Single, ByVal tongueWidth As Single, ByVal arc As Single, ByVal side As String)
        Dim s As Integer = If(side = "down", -1, 1)
        tongueHeight = tongueHeight - B_Size / 2
        Dim x1 As Single = x + (width - tongueWidth) / 2, x2 As Single = x1 + tongueWidth
        Dim r As Single = Math.Min(arc, Math.Min(tongueWidth / 2, tongueHeight))
        Dim yr As Single = y + s * (tongueHeight - r), yt As Single = y + s * tongueHeight
        crv.CreateSubPath(x, y).AppendLineSegment(x1, y).AppendLineSegment(x1, yr) _
            .AppendCurveSegment2(x1 + r, yt, x1, yr + s * r * 弧, x1 + r - r * 弧, yt).AppendLineSegment(x2 - r, yt) _
            .AppendCurveSegment2(x2, yr, x2 - r + r * 弧, yt, x2, yr + s * r * 弧).AppendLineSegment(x2, y).AppendLineSegment(x + width, y)
        Kline_X(1) = x1 : Kline_Y(1) = y : Kline_X(2) = x2 : Kline_Y(2) = y
        Kline_X(3) = x1 : Kline_Y(3) = yr : Kline_X(4) = x2 : Kline_Y(4) = yr
    End Sub

    ''' <summary>
    ''' 上蓋: 從 (x, y) 起寬 width、深 depth 的蓋子,外加高 insertSize 的插舌,插舌兩角以四分之一橢圓弧
    ''' 內收 insertSize / 2。dir 0 向上、由左往右;1 轉半圈 (向下、由 x 往左)。蓋子與插舌間的折線填
    ''' Kline_X/Kline_Y 1–2;有舌孔 (tongueWidth > 0) 時,折線中間斷開 tongueWidth 寬的刀口給舌扣穿過,兩段
    ''' 折線填 1–2、3–4。傳回蓋子外框的子路徑。
    ''' </summary>
    Public Function UP_lid1(ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal depth As Single, ByVal insertSize As Single, ByVal tongueWidth As Single, ByVal dir As Integer, ByVal Kline_X() As Single, ByVal Kline_Y() As Single) As Object
        Dim s As Integer = If(dir = 1, -1, 1)
        Dim yd As Single = y + s * depth, yt As Single = yd + s * insertSize, h As Single = insertSize / 2
        Dim x2 As Single = x + s * width
        UP_lid1 = crv.CreateSubPath(x, y).AppendLineSegment(x, yd) _
            .AppendCurveSegment2(x + s * h, yt, x, yd + s * insertSize * 弧, x + s * h * (1 - 弧), yt).AppendLineSegment(x2 - s * h, yt) _
            .AppendCurveSegment2(x2, yd, x2 - s * h * (1 - 弧), yt, x2, yd + s * insertSize * 弧).AppendLineSegment(x2, y)
        Kline_X(1) = x : Kline_Y(1) = yd : Kline_X(2) = x2 : Kline_Y(2) = yd
        If tongueWidth > 0 Then
            Dim m1 As Single = x + s * (width - tongueWidth) / 2, m2 As Single = m1 + s * tongueWidth
            crv.CreateSubPath(m1, yd).AppendLineSegment(m2, yd)
            Kline_X(2) = m1
            Kline_X(3) = m2 : Kline_Y(3) = yd : Kline_X(4) = x2 : Kline_Y(4) = yd
        End If
    End Function

    ''' <summary>
    ''' 雙蓋盒的糊邊: 同 PastSide,但兩端只斜進 0.5。
    ''' </summary>
    Public Sub PastSideNew(ByVal x As Single, ByVal y As Single, ByVal length As Single, ByVal width As Single, ByVal side As String)
        Call 糊邊梯形(x, y, length, width, side, 0.5)
    End Sub

    ''' <summary>
    ''' 從 (x, y) 往下長 length 的邊,"R" 在右、"L" 在左畫出寬 width、兩端各斜進 slant 的梯形,以一段
    ''' 子路徑加進 crv (邊本身是折線,不在這段裡)。
    ''' </summary>
    Private Sub 糊邊梯形(ByVal x As Single, ByVal y As Single, ByVal length As Single, ByVal width As Single, ByVal side As String, ByVal slant As Single)
        Dim w As Single = width
        If side = "L" Then w = -width
        crv.CreateSubPath(x, y).AppendLineSegment(x + w, y - slant).AppendLineSegment(x + w, y - length + slant).AppendLineSegment(x, y - length)
    End Sub

    ''' <summary>
    ''' 插底 (深 SL、寬 SW 的盒子,公分) 最深的底片: 深度的三分之二,截到小數兩位;與各表單排版時留給底部的
    ''' 一樣 (Int(SL / 3 * 100) / 100 * 2)。
    ''' </summary>
    Public Function 插底高度(ByVal SL As Single, ByVal SW As Single) As Single
        Return Int(SL / 3 * 100) / 100 * 2
    End Function

    ''' <summary>
    ''' 插底 (一二三扣底): 從盒身底邊左端 (x, y) 往右四面的底片,面寬依序 width、depth、width、depth (angle 1 時
    ''' 從 depth 起)。第一面 (蓋子那面) 的底片深 depth / 2,中間凸出深到 插底高度 的梯形公扣;第三面同深,
    ''' 中間留母扣的缺口;兩側面深 depth / 2、兩端斜進。hook 為 1 (勾插底) 時兩側面各多一個倒勾。
    ''' </summary>
    Public Sub 插底底片(ByVal x As Single, ByVal y As Single, ByVal angle As Integer, ByVal width As Single, ByVal depth As Single, ByVal height As Single, ByVal B_Size As Single, ByVal hook As Integer)
        Dim hh As Single = depth / 2, c As Single = (插底高度(depth, width) - hh) / 2, g As Single = hh / 4
        Call 四面底片(x, y, angle, width, depth, Function(k As Integer, w1 As Single, x0 As Single) As Single()
                                                 Dim q1 As Single = w1 / 4 + c, q3 As Single = w1 * 3 / 4 - c
                                                 Select Case k
                                                     Case 0 : Return {0, 0, B_Size, -hh, w1 / 4, -hh, q1, -hh - 2 * c, q3, -hh - 2 * c, w1 * 3 / 4, -hh, w1 - B_Size, -hh, w1, 0}
                                                     Case 2 : Return {0, 0, B_Size, -hh, q1, -hh, q1, -hh + 2 * c, q3, -hh + 2 * c, q3, -hh, w1 - B_Size, -hh, w1, 0}
                                                 End Select
                                                 Dim p As New List(Of Single) From {0, 0, hh / 2, -hh}
                                                 If hook = 1 Then p.AddRange({w1 / 2 - g, -hh, w1 / 2 - g, -hh - g, w1 / 2 + g, -hh})
                                                 p.AddRange({w1 - hh / 2, -hh, w1, 0})
                                                 Return p.ToArray()
                                             End Function)
    End Sub

    ''' <summary>
    ''' 糊底 (自動底): 從盒身底邊左端 (x, y) 往右四面的底片,面寬依序 width、depth、width、depth (angle 1 時
    ''' 從 depth 起)。寬 width 的兩面底片深為深度三分之二 (截到小數兩位),從面的左角斜到底邊中點 (中點在斜邊外時
    ''' 到底邊右端) 的折線隔出糊片,兩條折線填 Kline_X/Kline_Y 1–2、3–4;兩側面深 depth / 2。傳回底片的子路徑。
    ''' </summary>
    Public Function 糊底底片(ByVal x As Single, ByVal y As Single, ByVal angle As Integer, ByVal height As Single, ByVal depth As Single, ByVal width As Single, ByVal A_Size As Single, ByVal form As Object) As Object
        Dim hc As Single = 插底高度(depth, width)
        Return 四面底片(x, y, angle, width, depth, Function(k As Integer, w1 As Single, x0 As Single) As Single()
                                                      If k Mod 2 = 1 Then Return {0, 0, depth / 4, -depth / 2, w1 - A_Size, -depth / 2, w1, 0}
                                                      Kline_X(k + 1) = x0 : Kline_Y(k + 1) = y
                                                      Kline_X(k + 2) = x0 + Math.Min(w1 / 2, w1 - hc / 2) : Kline_Y(k + 2) = y - hc
                                                      Return {0, 0, A_Size, -hc, w1 - hc / 2, -hc, w1, 0}
                                                  End Function)
    End Function

    ''' <summary>
    ''' 從 (x, y) 往右把四面的底片接成一條子路徑並傳回。第 i 面是第 (i - angle) Mod 4 種: 0、2 種寬 width,
    ''' 1、3 種寬 depth。flap(種類, 面寬, 面左端 x) 傳回那面底片的點 u, v, u, v…,u 由面左端量、v 向上為正,
    ''' 頭尾是面的兩角 (0, 0)、(面寬, 0)。
    ''' </summary>
    Private Function 四面底片(ByVal x As Single, ByVal y As Single, ByVal angle As Integer, ByVal width As Single, ByVal depth As Single, ByVal flap As Func(Of Integer, Single, Single, Single())) As Object
        Dim path As Object = crv.CreateSubPath(x, y)
        For i As Integer = 0 To 3
            Dim k As Integer = (i + 4 - angle) Mod 4
            Dim w1 As Single = If(k Mod 2 = 0, width, depth)
            Dim p() As Single = flap(k, w1, x)
            For j As Integer = 2 To p.Length - 1 Step 2
                path.AppendLineSegment(x + p(j), y + p(j + 1))
            Next
            x += w1
        Next
        Return path
    End Function

    ''' <summary>
    ''' 圓角方框: 左下角 (x, y)、寬 w、高 h、四角半徑 r 的窗孔刀線,自成一個圖形傳回 (crv 不動)。
    ''' </summary>
    Public Function 圓角方框(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal r As Single) As Object
        Dim keep As Object = crv
        ' 順時針一圈的八點: 左上角的弧 0→1、上邊 1→2、右上角的弧 2→3 …,左邊 7→0。
        Dim px() As Single = {x, x + r, x + w - r, x + w, x + w, x + w - r, x + r, x}
        Dim py() As Single = {y + h - r, y + h, y + h, y + h - r, y + r, y, y, y + r}
        crv = Draw.ActiveDocument.CreateCurve
        For c As Integer = 0 To 3
            標準圓弧(px(c * 2), py(c * 2), r, c)
            crv.CreateSubPath(px(c * 2 + 1), py(c * 2 + 1)).AppendLineSegment(px((c * 2 + 2) Mod 8), py((c * 2 + 2) Mod 8))
        Next
        圓角方框 = 成形(crv)
        SetOutLineColor(0, 圓角方框)
        crv = keep
    End Function

    ''' <summary>
    ''' 單線插孔: 直立的長孔,從 (x, y) 往下長 length、以 x 為中線寬 width,一筆畫成的封閉刀線,加進 crv
    ''' (angle 0 是直立,呼叫端只用 0)。
    ''' </summary>
    Public Sub 單線插孔(ByVal x As Single, ByVal y As Single, ByVal length As Single, ByVal width As Single, ByVal angle As Single)
        零件.舌扣插孔(x + width / 2, y, length, width, 2)
    End Sub

    ''' <summary>
    ''' 左右方形舌扣: 從 (x, y) 沿邊往上長 length 的方形舌扣,伸出 height,type 2 向左、1 向右;三邊一段
    ''' 子路徑加進 crv。
    ''' </summary>
    Public Sub 左右方形舌扣(ByVal x As Single, ByVal y As Single, ByVal length As Single, ByVal height As Single, ByVal type As Integer)
        Dim xo As Single = If(type = 2, x - height, x + height)
        crv.CreateSubPath(x, y).AppendLineSegment(xo, y).AppendLineSegment(xo, y + length).AppendLineSegment(x, y + length)
    End Sub

    ''' <summary>
    ''' 舌孔線: 從 (x, y) 沿邊長 width 的折線,正中斷開 tongueWidth 寬、B_Size 高的孔讓舌片穿過,孔開在
    ''' 蓋片那側。"up" 由 x 往右、蓋片在上;"down" 轉半圈 (由 x 往左、蓋片在下)。兩段折線填
    ''' Kline_X/Kline_Y 1–2、3–4。
    ''' </summary>
    Public Sub TongueLineHole1(ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal tongueWidth As Single, ByVal side As String)
        Dim s As Integer = If(side = "down", -1, 1)
        Dim m1 As Single = x + s * (width - tongueWidth) / 2, m2 As Single = m1 + s * tongueWidth
        零件.舌扣插孔(Math.Min(m1, m2), y, tongueWidth, B_Size, If(s = 1, 1, 0))
        Kline_X(1) = x : Kline_Y(1) = y : Kline_X(2) = m1 : Kline_Y(2) = y
        Kline_X(3) = m2 : Kline_Y(3) = y : Kline_X(4) = x + s * width : Kline_Y(4) = y
    End Sub

End Module
