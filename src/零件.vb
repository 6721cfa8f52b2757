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

End Module
