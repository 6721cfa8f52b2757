' 表單測試: 一次只開一個視窗,訊息框由 Messages 關掉。
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' 像使用者一樣從選單開表單,並關掉測試途中跳出的訊息框。
''' </summary>
Friend Module Ui

    ''' <summary>在選單上按標題為 title 的按鈕,傳回它開出的視窗。</summary>
    Function OpenEntry(ByVal menu As Form, ByVal title As String) As Form
        ' The menu is shown and pending messages are pumped so its buttons exist and respond
        ' before the click.
        menu.Show()
        Application.DoEvents()
        ' This snapshot of open forms lets the click's result be told apart from forms that were
        ' already open.
        Dim before = Application.OpenForms.Cast(Of Form)().ToList()
        FindButton(menu, title).PerformClick()
        Application.DoEvents()
        ' The result is a form absent from the snapshot. Failing that, it is an already-loaded
        ' form, other than the menu, that is now visible with this title. First throws if there is
        ' neither.
        Return Application.OpenForms.Cast(Of Form)().First(Function(f) Not before.Contains(f) OrElse (f IsNot menu AndAlso f.Visible AndAlso f.Text = title))
    End Function

    ''' <summary>
    ''' The search is depth first through nested containers. It returns Nothing when no button
    ''' matches, and the caller's PerformClick then fails.
    ''' </summary>
    Function FindButton(ByVal parent As Control, ByVal title As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text = title Then Return c
            Dim inner = FindButton(c, title)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>跑 action,期間出現的訊息框記下文字後關掉。</summary>
    Function Messages(ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        ' Tick is a WinForms timer event, so it runs on the UI thread. It still fires while a
        ' modal message box runs its own message loop inside action.
        Dim watch As New Timer With {.Interval = 20}
        AddHandler watch.Tick, Sub()
                                   ' The open forms are copied first because closing one changes
                                   ' Application.OpenForms during the loop.
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If f.GetType().Name = "MessageBoxForm" Then
                                           ' The dialog's text is read by reflection from a
                                           ' non-public instance field named msgbox_text.
                                           Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           seen.Add(CStr(field.GetValue(f)))
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        watch.Start()
        Try
            action()
        Finally
            ' The timer is stopped and disposed in Finally, so a failing action does not leave it
            ' closing dialogs in later tests.
            watch.Stop()
            watch.Dispose()
        End Try
        ' The texts come back in the order the dialogs were seen, and the list is empty when none
        ' appeared.
        Return seen
    End Function

End Module

''' <summary>從 CorelDraw 替身讀出最後畫好的頁面。</summary>
Friend Module Drawing

    Function LastPage() As CorelDRAW.Page
        Return CorelDRAW.Application.Last.ActiveDocument.ActivePage
    End Function

    ''' <summary>圖層上名字以 name 開頭的最上層圖形。</summary>
    Function Named(ByVal layer As CorelDRAW.Layer, ByVal name As String) As List(Of CorelDRAW.Shape)
        ' Only top-level shapes are searched. Matching is by prefix, so longer names that begin
        ' with name also count.
        Return layer.ShapeList.Where(Function(s) s.Name.StartsWith(name)).ToList()
    End Function

    ''' <summary>子路徑端點 (取到千分位) 裡沒成對的;刀線外形封閉時沒有。</summary>
    Function OddEnds(ByVal paths As IEnumerable(Of CorelDRAW.SubPath)) As IEnumerable(Of String)
        ' Rounding to three decimals merges points that differ only by floating noise, e.g. 1.0004
        ' and 0.9996 both become "1.000".
        Dim key = Function(x As Double, y As Double) Math.Round(x, 3).ToString("0.000") & "," & Math.Round(y, 3).ToString("0.000")
        ' Each subpath adds its start and its end. A point shared by two ends is counted twice and
        ' drops out. A closed subpath starts and ends at the same key, so only loose ends have an
        ' odd count.
        Return paths.SelectMany(Function(p) {key(p.StartX, p.StartY), key(p.Segments.Last.X, p.Segments.Last.Y)}).GroupBy(Function(e) e).Where(Function(e) e.Count() Mod 2 = 1).Select(Function(e) e.Key)
    End Function

    ''' <summary>兩模的刀線有沒有互相穿過 (段都當直線;端點相接、疊在一起的邊不算)。</summary>
    Function CutLinesCross(ByVal a As CorelDRAW.Shape, ByVal b As CorelDRAW.Shape) As Boolean
        ' Each segment becomes {x0, y0, x1, y1}, with the previous segment's end, or the path
        ' start, as its first point. Curve segments are reduced to their chords. Single throws
        ' unless exactly one member name ends with "TM_Line".
        Dim lines = Function(g As CorelDRAW.Shape) g.Members.Single(Function(m) m.Name.EndsWith("TM_Line")).Curve.SubPaths.SelectMany(Function(p) p.Segments.Select(Function(q, i) {If(i = 0, p.StartX, p.Segments(i - 1).X), If(i = 0, p.StartY, p.Segments(i - 1).Y), q.X, q.Y})).ToList()
        Dim lb = lines(b)
        Return lines(a).Any(Function(s) lb.Any(Function(u)
                                                   ' d is the cross product of the two direction
                                                   ' vectors. Near zero means parallel or collinear,
                                                   ' which is reported as no crossing, so overlapping
                                                   ' edges do not count.
                                                   Dim d = (s(2) - s(0)) * (u(3) - u(1)) - (s(3) - s(1)) * (u(2) - u(0))
                                                   If Math.Abs(d) < 0.000001 Then Return False
                                                   ' t and v are the positions of the intersection
                                                   ' along s and u, where 0 is the start and 1 the end.
                                                   Dim t = ((u(0) - s(0)) * (u(3) - u(1)) - (u(1) - s(1)) * (u(2) - u(0))) / d
                                                   Dim v = ((u(0) - s(0)) * (s(3) - s(1)) - (u(1) - s(1)) * (s(2) - s(0))) / d
                                                   ' Both positions must be strictly inside
                                                   ' 0.001..0.999, so segments that merely touch at
                                                   ' their end points do not count as crossing.
                                                   Return t > 0.001 And t < 0.999 And v > 0.001 And v < 0.999
                                               End Function))
    End Function

End Module
