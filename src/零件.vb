''' <summary>
''' 零件: 各盒型共用的舌扣與插孔,畫進 crv。
''' </summary>
Module 零件

    Const 弧K As Single = 0.5523 '四分之一圓弧的控制點比例

    ''' <summary>
    ''' 舌扣一: 舌根從 (x, y) 起長 w,dir 0 舌根往右、舌往下伸;1 往右、往上伸;2 往下、往右伸。
    ''' 舌長 h 含折入的半個紙厚,伸出邊外 h - ply / 2,舌端兩角圓角。舌根是折線,兩端留在
    ''' Kline_X/Kline_Y 的 1、2 (呼叫端緊接著取走)。
    ''' </summary>
    Public Sub 舌扣一(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal ply As Single, ByVal dir As Integer)
        舌片(x, y, w, h - ply / 2, 0, 0, dir)
    End Sub

    ''' <summary>
    ''' 舌扣三: 帶卡肩的舌,舌頸從 (x, y) 起長 w - 2 ply、高 2 ply,舌身寬 w (兩側各多出 ply 卡住插孔)、
    ''' 伸出 h;dir 同 舌扣一 (三角盒以 1 畫好再轉到斜邊上)。
    ''' </summary>
    Public Sub 舌扣三(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal ply As Single, ByVal dir As Integer)
        舌片(x, y, w - ply * 2, h, ply * 2, ply, dir)
    End Sub

    ''' <summary>
    ''' 舌扣插孔: 舌扣插入的長方孔,開在折線旁的面上,從 (x, y) 起沿線長 w、寬 h,一段封閉子路徑;
    ''' dir 0 橫在線的下方,1 橫在線的上方,2 從 (x, y) 往下、在線的左方。
    ''' </summary>
    Public Sub 舌扣插孔(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal dir As Integer)
        Dim p As Object = crv.CreateSubPath(x, y)
        If dir = 2 Then h = -h '點 的 dir 2 往右伸,孔要在左方
        線(p, x, y, dir, w, 0)
        線(p, x, y, dir, w, h)
        線(p, x, y, dir, 0, h)
        線(p, x, y, dir, 0, 0)
    End Sub

    ''' <summary>
    ''' 舌片 (舌根方向 u、伸出方向 v,dir 同 舌扣一): 舌根 0..w 處的舌頸高 neck,舌身從 u = -wing 到
    ''' w + wing、伸出 d,舌端圓角半徑取 d 與舌身寬較小者的一半。舌根兩端記進 Kline 1、2。
    ''' </summary>
    Private Sub 舌片(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal d As Single, ByVal neck As Single, ByVal wing As Single, ByVal dir As Integer)
        Dim r As Single = Math.Min(d, w + wing * 2) / 2, k As Single = r * 弧K
        Dim p As Object = crv.CreateSubPath(x, y)
        If neck > 0 Then 線(p, x, y, dir, 0, neck) : 線(p, x, y, dir, -wing, neck)
        線(p, x, y, dir, -wing, d - r)
        弧(p, x, y, dir, -wing + r, d, -wing, d - r + k, -wing + r - k, d)
        線(p, x, y, dir, w + wing - r, d)
        弧(p, x, y, dir, w + wing, d - r, w + wing - r + k, d, w + wing, d - r + k)
        If neck > 0 Then 線(p, x, y, dir, w + wing, neck) : 線(p, x, y, dir, w, neck)
        線(p, x, y, dir, w, 0)
        Kline_X(1) = x : Kline_Y(1) = y
        Kline_X(2) = 點(x, y, dir, w, 0).X : Kline_Y(2) = 點(x, y, dir, w, 0).Y
    End Sub

    ''' <summary>舌根方向 u、伸出方向 v 的點,依 dir 轉到頁面座標 (y 往上)。</summary>
    Private Function 點(ByVal x As Single, ByVal y As Single, ByVal dir As Integer, ByVal u As Single, ByVal v As Single) As PointF
        Select Case dir
            Case 0 : Return New PointF(x + u, y - v)
            Case 1 : Return New PointF(x + u, y + v)
            Case Else : Return New PointF(x + v, y - u)
        End Select
    End Function

    Private Sub 線(ByVal p As Object, ByVal x As Single, ByVal y As Single, ByVal dir As Integer, ByVal u As Single, ByVal v As Single)
        Dim e As PointF = 點(x, y, dir, u, v)
        p.AppendLineSegment(e.X, e.Y)
    End Sub

    Private Sub 弧(ByVal p As Object, ByVal x As Single, ByVal y As Single, ByVal dir As Integer, ByVal u As Single, ByVal v As Single, ByVal u1 As Single, ByVal v1 As Single, ByVal u2 As Single, ByVal v2 As Single)
        Dim e As PointF = 點(x, y, dir, u, v), c1 As PointF = 點(x, y, dir, u1, v1), c2 As PointF = 點(x, y, dir, u2, v2)
        p.AppendCurveSegment2(e.X, e.Y, c1.X, c1.Y, c2.X, c2.Y)
    End Sub

    ''' <summary>
    ''' 圓角半方塊: 立在 (x, y) 往下長 w 的線上、side 0 往左 (1 往右) 伸出 h 的凸片,遠端兩角是半徑
    ''' min(w, h) / 2 的圓角,靠線的一邊不畫 (凸片與那邊相連)。以一段子路徑加進 crv。angle 是轉角,表單都傳 0。
    ''' </summary>
    Public Sub 圓角半方塊(ByVal x As Single, ByVal y As Single, ByVal w As Single, ByVal h As Single, ByVal angle As Single, ByVal side As Integer)
        Dim s As Integer = If(side = 0, -1, 1)
        Dim r As Single = Math.Min(w, h) / 2, k As Single = r * 弧K
        Dim xe As Single = x + s * h, xr As Single = xe - s * r
        crv.CreateSubPath(x, y).AppendLineSegment(xr, y) _
            .AppendCurveSegment2(xe, y - r, xr + s * k, y, xe, y - r + k).AppendLineSegment(xe, y - w + r) _
            .AppendCurveSegment2(xr, y - w, xe, y - w + r - k, xr + s * k, y - w).AppendLineSegment(x, y - w)
    End Sub

    ''' <summary>
    ''' BoxEarNew3: 畚箕盒 側片上緣的耳朵,向上伸 earSize;dir 0 由 (x, y) 往右、1 往左長 length。
    ''' 刀線從 (x, y - B_Size / 2) 起 (側片上緣落下半個紙厚),止於 (x ± length, y)。見 畚箕耳。
    ''' </summary>
    Public Sub BoxEarNew3(ByVal x As Single, ByVal y As Single, ByVal earSize As Single, ByVal length As Single, ByVal A_Size As Single, ByVal B_Size As Single, ByVal dir As Integer, ByVal type As Integer)
        畚箕耳(x, y, earSize, length, B_Size, If(dir = 0, 1, -1), 0, 0, 1, -B_Size / 2)
    End Sub

    ''' <summary>
    ''' BoxEarNew4: 畚箕盒II 後片左右邊的耳朵,由 (x, y) 往下長 length,dir 1 向右、3 向左伸 earSize;
    ''' 刀線從 (x, y) 起,止於 (x, y - length)。見 畚箕耳。
    ''' </summary>
    Public Sub BoxEarNew4(ByVal x As Single, ByVal y As Single, ByVal earSize As Single, ByVal length As Single, ByVal A_Size As Single, ByVal B_Size As Single, ByVal dir As Integer, ByVal type As Integer)
        畚箕耳(x, y, earSize, length, B_Size, 0, -1, If(dir = 1, 1, -1), 0, 0)
    End Sub

    ''' <summary>
    ''' 畚箕耳: 沿邊 (ux, uy) 長 L、向外 (vx, vy) 伸 E 的耳朵。耳根 (折線,由呼叫端畫) 在邊內 B / 2,
    ''' 從 u = B 到 L - 1.5B (靠盒底那端多讓半個紙厚);外端直出,盒底那端斜收 E / 4。刀線由 (0, v0) 起,
    ''' 經耳根兩端繞出耳朵,止於 (L, 0)。
    ''' </summary>
    Private Sub 畚箕耳(ByVal x As Single, ByVal y As Single, ByVal E As Single, ByVal L As Single, ByVal B As Single, ByVal ux As Single, ByVal uy As Single, ByVal vx As Single, ByVal vy As Single, ByVal v0 As Single)
        Dim u() As Single = {0, B, B, L - B * 1.5 - E / 4, L - B * 1.5, L}
        Dim v() As Single = {v0, -B / 2, E, E, -B / 2, 0}
        Dim px(5), py(5) As Single
        For i As Integer = 0 To 5
            px(i) = x + u(i) * ux + v(i) * vx : py(i) = y + u(i) * uy + v(i) * vy
        Next
        LineGO1(px, py, 0, 5, 0)
    End Sub

End Module
