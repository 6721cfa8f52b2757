' Stand-in for the CorelDRAW host program, not CorelDRAW. It keeps documents, pages, layers and
' shapes in memory with their real geometry (doubles, in the document's units) and writes the
' active page as SVG (see Svg.vb). It answers only what DrawMakerEx calls, late bound.
Imports System.Runtime.InteropServices

Namespace CorelDRAW

    Public Enum cdrUnit
        cdrCentimeter = 4
    End Enum

    ''' <summary>The host application. Tests read the drawing through <see cref="Last"/>.</summary>
    <ProgId("CorelDRAW.Application"), ComVisible(True)>
    Public Class Application
        Private Shared _last As Application
        Private _doc As Document

        ''' <summary>The most recently created Application (for tests to inspect).</summary>
        Public Shared ReadOnly Property Last As Application
            Get
                Return _last
            End Get
        End Property

        Public ReadOnly Property Documents As New List(Of Document)
        Public ReadOnly Property ActiveWindow As Window
        Public Property Unit As Integer = cdrUnit.cdrCentimeter

        Public Sub New()
            ActiveWindow = New Window(Me)
            _last = Me
        End Sub

        ''' <summary>Makes a new document with one page and makes it the active document.</summary>
        Public Function CreateDocument() As Document
            _doc = New Document(Me)
            Documents.Add(_doc)
            Return _doc
        End Function

        Public ReadOnly Property ActiveDocument As Document
            Get
                Return _doc
            End Get
        End Property

        Private Function Doc() As Document
            If _doc Is Nothing Then Throw New InvalidOperationException("No active document: call CreateDocument first.")
            Return _doc
        End Function

        Public ReadOnly Property ActivePage As Page
            Get
                Return Doc().ActivePage
            End Get
        End Property

        Public ReadOnly Property ActiveLayer As Layer
            Get
                Return Doc().ActiveLayer
            End Get
        End Property

        ''' <summary>The selected shapes; its Group() groups them.</summary>
        Public ReadOnly Property ActiveSelection As ShapeRange
            Get
                Return New ShapeRange(Doc().Selection)
            End Get
        End Property

        Public ReadOnly Property ActiveSelectionRange As ShapeRange
            Get
                Return New ShapeRange(Doc().Selection)
            End Get
        End Property
    End Class

    <ProgId("CorelDRAW.Application.12"), ComVisible(True)>
    Public Class Application12 : Inherits Application
    End Class
    <ProgId("CorelDRAW.Application.13"), ComVisible(True)>
    Public Class Application13 : Inherits Application
    End Class
    <ProgId("CorelDRAW.Application.14"), ComVisible(True)>
    Public Class Application14 : Inherits Application
    End Class
    <ProgId("CorelDRAW.Application.15"), ComVisible(True)>
    Public Class Application15 : Inherits Application
    End Class
    <ProgId("CorelDRAW.Application.18"), ComVisible(True)>
    Public Class Application18 : Inherits Application
    End Class

    Public Class Window
        Private ReadOnly _app As Application
        Private _full As Boolean
        Friend Sub New(app As Application)
            _app = app
        End Sub

        ''' <summary>Setting True writes the active page as SVG to %COREL_STANDIN_SVG% when that is set.</summary>
        Public Property FullScreen As Boolean
            Get
                Return _full
            End Get
            Set(value As Boolean)
                _full = value
                Dim path = Environment.GetEnvironmentVariable("COREL_STANDIN_SVG")
                If value AndAlso Not String.IsNullOrEmpty(path) AndAlso _app.ActiveDocument IsNot Nothing Then
                    _app.ActivePage.WriteSvg(path)
                End If
            End Set
        End Property
    End Class

    Public Class Document
        Friend ReadOnly Selection As New List(Of Shape)
        Friend Serial As Integer
        Public ReadOnly Property Application As Application
        Public ReadOnly Property MasterPage As MasterPage
        Public ReadOnly Property PageList As New List(Of Page)
        Public Property Unit As Integer
        ''' <summary>Page size set by MasterPage.SetSize (A4 in cm until then).</summary>
        Public Property Width As Double = 21.0
        Public Property Height As Double = 29.7

        Friend Sub New(app As Application)
            Application = app
            Unit = app.Unit
            MasterPage = New MasterPage(Me)
            PageList.Add(New Page(Me))
        End Sub

        ''' <summary>1-based.</summary>
        Public ReadOnly Property Pages(index As Integer) As Page
            Get
                Return PageList(index - 1)
            End Get
        End Property

        Public ReadOnly Property ActivePage As Page
            Get
                Return PageList(0)
            End Get
        End Property

        Public ReadOnly Property ActiveLayer As Layer
            Get
                Return ActivePage.ActiveLayer
            End Get
        End Property

        Public Function CreateCurve() As Curve
            Return New Curve()
        End Function

        ''' <summary>Deselects everything, then selects the given Shapes and ShapeRanges.</summary>
        Public Sub CreateSelection(ParamArray shapes As Object())
            Selection.Clear()
            For Each o In shapes
                If TypeOf o Is Shape Then
                    DirectCast(o, Shape).Selected = True
                ElseIf TypeOf o Is ShapeRange Then
                    For Each s In DirectCast(o, ShapeRange) : s.Selected = True : Next
                End If
            Next
        End Sub
    End Class

    Public Class MasterPage
        Private ReadOnly _doc As Document
        Friend Sub New(doc As Document)
            _doc = doc
        End Sub
        Public Sub SetSize(width As Double, height As Double)
            _doc.Width = width : _doc.Height = height
        End Sub
    End Class

    Partial Public Class Page
        Public ReadOnly Property Document As Document
        Public ReadOnly Property LayerList As New List(Of Layer)
        Public Property ActiveLayer As Layer

        Friend Sub New(doc As Document)
            Document = doc
            CreateLayer("Layer 1")
        End Sub

        ''' <summary>Adds a layer and makes it the active one.</summary>
        Public Function CreateLayer(name As String) As Layer
            Dim l As New Layer(Me, name)
            LayerList.Add(l)
            ActiveLayer = l
            Return l
        End Function

        ''' <summary>The page size is the document's.</summary>
        Public ReadOnly Property SizeWidth As Double
            Get
                Return Document.Width
            End Get
        End Property

        Public ReadOnly Property SizeHeight As Double
            Get
                Return Document.Height
            End Get
        End Property

        ''' <summary>By name, or by 1-based number.</summary>
        Public ReadOnly Property Layers(key As Object) As Layer
            Get
                If TypeOf key Is String Then
                    Dim l = LayerList.FindLast(Function(x) x.Name = CStr(key))
                    If l Is Nothing Then Throw New ArgumentException("No layer named '" & CStr(key) & "' on this page.")
                    Return l
                End If
                Return LayerList(CInt(key) - 1)
            End Get
        End Property

        ''' <summary>The page's guides layer, made (not activated) on first use.</summary>
        Public ReadOnly Property GuidesLayer As Layer
            Get
                Dim l = LayerList.Find(Function(x) x.Name = "Guides")
                If l Is Nothing Then l = New Layer(Me, "Guides") : LayerList.Add(l)
                Return l
            End Get
        End Property

        ''' <summary>The newest top-level shape of that name on any layer, or Nothing.</summary>
        Public ReadOnly Property Shapes(name As String) As Shape
            Get
                Dim best As Shape = Nothing
                For Each l In LayerList
                    Dim s = l.Shapes(name)
                    If s IsNot Nothing AndAlso (best Is Nothing OrElse s.Serial > best.Serial) Then best = s
                Next
                Return best
            End Get
        End Property
    End Class

    Public Class Layer
        Public ReadOnly Property Page As Page
        Public ReadOnly Property Name As String
        ''' <summary>Top-level shapes, back to front.</summary>
        Public ReadOnly Property ShapeList As New List(Of Shape)
        Public Property Editable As Boolean = True
        Public Property Printable As Boolean = True
        ''' <summary>A hidden layer is left out of the SVG.</summary>
        Public Property Visible As Boolean = True

        Friend Sub New(pg As Page, name As String)
            Page = pg : Me.Name = name
        End Sub

        Public Sub Activate()
            Page.ActiveLayer = Me
        End Sub

        ''' <summary>The newest top-level shape of that name, or Nothing.</summary>
        Public ReadOnly Property Shapes(name As String) As Shape
            Get
                Dim best As Shape = Nothing
                For Each s In ShapeList
                    If s.Name = name AndAlso (best Is Nothing OrElse s.Serial > best.Serial) Then best = s
                Next
                Return best
            End Get
        End Property

        Public Function SelectableShapes(name As String) As ShapeRange
            Return New ShapeRange(ShapeList.FindAll(Function(s) s.Name = name))
        End Function

        ''' <summary>Puts a new top-level shape in front; a created (not duplicated) one becomes the selection.</summary>
        Friend Function Add(s As Shape, selectIt As Boolean) As Shape
            Page.Document.Serial += 1
            s.Serial = Page.Document.Serial
            s.SetLayer(Me)
            ShapeList.Add(s)
            If selectIt Then Page.Document.Selection.Clear() : s.Selected = True
            Return s
        End Function

        Public Function CreateLineSegment(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Shape
            Dim s As New Shape("curve")
            s.Curve.CreateSubPath(x1, y1).AppendLineSegment(x2, y2)
            Return Add(s, True)
        End Function

        ''' <summary>Ellipse centred at (cx, cy) with radii r1 (x) and r2 (y); angles in degrees,
        ''' counter-clockwise. Equal angles give the whole ellipse, otherwise an arc (closed through
        ''' the centre when pie is True). Drawn with Bezier quarter arcs at most.</summary>
        Public Function CreateEllipse2(cx As Double, cy As Double, r1 As Double, r2 As Double,
                                       Optional startAngle As Double = 90, Optional endAngle As Double = 90,
                                       Optional pie As Boolean = False) As Shape
            Dim s As New Shape("curve")
            Dim a0 = startAngle * Math.PI / 180, sweep = (endAngle - startAngle) Mod 360.0
            If sweep <= 0 Then sweep += 360
            Dim whole = (sweep >= 360)
            sweep = sweep * Math.PI / 180
            Dim n = CInt(Math.Ceiling(sweep / (Math.PI / 2) - 0.000000001)), d = sweep / n
            Dim k = 4.0 / 3.0 * Math.Tan(d / 4)
            Dim sp As SubPath
            If pie AndAlso Not whole Then
                sp = s.Curve.CreateSubPath(cx, cy).AppendLineSegment(cx + r1 * Math.Cos(a0), cy + r2 * Math.Sin(a0))
            Else
                sp = s.Curve.CreateSubPath(cx + r1 * Math.Cos(a0), cy + r2 * Math.Sin(a0))
            End If
            For i = 0 To n - 1
                Dim t0 = a0 + i * d, t1 = t0 + d
                sp.AppendCurveSegment2(cx + r1 * Math.Cos(t1), cy + r2 * Math.Sin(t1),
                    cx + r1 * (Math.Cos(t0) - k * Math.Sin(t0)), cy + r2 * (Math.Sin(t0) + k * Math.Cos(t0)),
                    cx + r1 * (Math.Cos(t1) + k * Math.Sin(t1)), cy + r2 * (Math.Sin(t1) - k * Math.Cos(t1)))
            Next
            If pie AndAlso Not whole Then sp.AppendLineSegment(cx, cy)
            sp.Closed = whole OrElse pie
            Return Add(s, True)
        End Function

        ''' <summary>A guideline through (x, y) at angle degrees, kept as a line reaching across the page.</summary>
        Public Function CreateGuideAngle(x As Double, y As Double, angle As Double) As Shape
            Dim d = Page.Document.Width + Page.Document.Height, r = angle * Math.PI / 180
            Dim s As New Shape("curve")
            s.Curve.CreateSubPath(x - d * Math.Cos(r), y - d * Math.Sin(r)).AppendLineSegment(x + d * Math.Cos(r), y + d * Math.Sin(r))
            s.Outline.Color.CMYKAssign(100, 100, 0, 0) 'blue, as guidelines show
            Return Add(s, False)
        End Function

        ''' <summary>Text with its baseline starting at (x, y).</summary>
        Public Function CreateArtisticText(x As Double, y As Double, text As String) As Shape
            Dim s As New Shape("text")
            s.X = x : s.Y = y : s.Text = text
            Return Add(s, True)
        End Function
    End Class

    ''' <summary>An x' = A x + C y + E, y' = B x + D y + F map; Angle is its turn in degrees.</summary>
    Friend Structure Affine
        Public A, B, C, D, E, F, Angle As Double
        Public Shared Function Translate(dx As Double, dy As Double) As Affine
            Return New Affine With {.A = 1, .D = 1, .E = dx, .F = dy}
        End Function
        Public Shared Function Rotation(angle As Double, cx As Double, cy As Double) As Affine
            Dim r = angle * Math.PI / 180, co = Math.Cos(r), si = Math.Sin(r)
            Return New Affine With {.A = co, .B = si, .C = -si, .D = co,
                .E = cx - co * cx + si * cy, .F = cy - si * cx - co * cy, .Angle = angle}
        End Function
        Public Sub Apply(ByRef x As Double, ByRef y As Double)
            Dim nx = A * x + C * y + E
            y = B * x + D * y + F : x = nx
        End Sub
    End Structure

    Public Class Shape
        Private _selected As Boolean
        ''' <summary>"curve", "group" or "text".</summary>
        Public ReadOnly Property Kind As String
        Public Property Name As String = ""
        Public ReadOnly Property Layer As Layer
        ''' <summary>The group holding this shape, or Nothing at the top level.</summary>
        Public ReadOnly Property Parent As Shape
        ''' <summary>Creation order within the document (duplicates get a new one).</summary>
        Public Property Serial As Integer
        ''' <summary>The shape's own path (curve shapes only).</summary>
        Public ReadOnly Property Curve As Curve
        ''' <summary>Group members, back to front (groups only).</summary>
        Public ReadOnly Property Members As New List(Of Shape)
        Public Property Text As String
        Public Property X As Double
        Public Property Y As Double
        ''' <summary>Text turn in degrees, counter-clockwise.</summary>
        Public Property Angle As Double
        Public ReadOnly Property Outline As New Outline
        Public ReadOnly Property Fill As New Fill

        Friend Sub New(kind As String)
            Me.Kind = kind
            If kind = "curve" Then Curve = New Curve()
        End Sub

        Friend Sub SetLayer(l As Layer)
            _Layer = l
            For Each m In Members : m.SetLayer(l) : Next
        End Sub

        Private ReadOnly Property Selection As List(Of Shape)
            Get
                Return Layer.Page.Document.Selection
            End Get
        End Property

        ''' <summary>Setting True adds the shape to the document's selection, False takes it out.</summary>
        Public Property Selected As Boolean
            Get
                Return Selection.Contains(Me)
            End Get
            Set(value As Boolean)
                Selection.Remove(Me)
                If value Then Selection.Add(Me)
            End Set
        End Property

        Friend Sub Transform(m As Affine)
            If Curve IsNot Nothing Then Curve.Transform(m)
            If Kind = "text" Then m.Apply(_X, _Y) : Angle += m.Angle
            For Each s In Members : s.Transform(m) : Next
        End Sub

        Public Sub Move(dx As Double, dy As Double)
            Transform(Affine.Translate(dx, dy))
        End Sub

        ''' <summary>Turns counter-clockwise about the centre of the shape's bounding box.</summary>
        Public Sub Rotate(angle As Double)
            Dim x0, y0, x1, y1 As Double
            If Not GetBounds(x0, y0, x1, y1) Then Return
            Transform(Affine.Rotation(angle, (x0 + x1) / 2, (y0 + y1) / 2))
        End Sub

        ''' <summary>Bounding box of the drawn geometry (text counts as its anchor point).</summary>
        Public Function GetBounds(ByRef x0 As Double, ByRef y0 As Double, ByRef x1 As Double, ByRef y1 As Double) As Boolean
            x0 = Double.MaxValue : y0 = Double.MaxValue : x1 = Double.MinValue : y1 = Double.MinValue
            AddBounds(x0, y0, x1, y1)
            Return x0 <= x1
        End Function

        Friend Sub AddBounds(ByRef x0 As Double, ByRef y0 As Double, ByRef x1 As Double, ByRef y1 As Double)
            If Curve IsNot Nothing Then Curve.AddBounds(x0, y0, x1, y1)
            If Kind = "text" Then Global.CorelDRAW.Curve.Grow(x0, y0, x1, y1, X, Y)
            For Each s In Members : s.AddBounds(x0, y0, x1, y1) : Next
        End Sub

        Private Function Clone() As Shape
            Dim c As New Shape(Kind) With {.Name = Name, .Text = Text, .X = X, .Y = Y, .Angle = Angle}
            If Curve IsNot Nothing Then c.Curve.CopyAssign(Curve)
            c.Outline.Width = Outline.Width
            c.Outline.Color.CMYKAssign(Outline.Color.C, Outline.Color.M, Outline.Color.Y, Outline.Color.K)
            If Fill.NoFill Then c.Fill.ApplyNoFill()
            For Each m In Members
                Dim mc = m.Clone()
                mc._Parent = c
                c.Members.Add(mc)
            Next
            Return c
        End Function

        ''' <summary>A deep copy in front on the same layer, same name; the selection is unchanged.</summary>
        Public Function Duplicate() As Shape
            Return Layer.Add(Clone(), False)
        End Function

        Public Sub Delete()
            If Parent IsNot Nothing Then Parent.Members.Remove(Me) Else Layer.ShapeList.Remove(Me)
            Selection.Remove(Me)
        End Sub

        Public Sub OrderToFront()
            Dim list = If(Parent IsNot Nothing, Parent.Members, Layer.ShapeList)
            list.Remove(Me) : list.Add(Me)
        End Sub

        Friend Shared Function MakeGroup(shapes As List(Of Shape)) As Shape
            Dim top = shapes.FindAll(Function(s) s.Parent Is Nothing)
            If top.Count = 0 Then Throw New InvalidOperationException("Nothing is selected to group.")
            Dim g As New Shape("group")
            Dim l = top(0).Layer
            For Each s In top
                s.Layer.ShapeList.Remove(s)
                s._Parent = g
                g.Members.Add(s)
            Next
            l.Page.Document.Selection.Clear()
            l.Add(g, False)
            g.Selected = True
            Return g
        End Function
    End Class

    Public Class ShapeRange
        Implements IEnumerable(Of Shape)
        Private ReadOnly _items As List(Of Shape)
        Friend Sub New(items As IEnumerable(Of Shape))
            _items = New List(Of Shape)(items)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        ''' <summary>1-based.</summary>
        Default Public ReadOnly Property Item(index As Integer) As Shape
            Get
                Return _items(index - 1)
            End Get
        End Property

        ''' <summary>Turns every shape counter-clockwise about (cx, cy).</summary>
        Public Sub RotateEx(angle As Double, cx As Double, cy As Double)
            Dim m = Affine.Rotation(angle, cx, cy)
            For Each s In _items : s.Transform(m) : Next
        End Sub

        ''' <summary>Groups the shapes (top-level ones) into a new group shape, which becomes the selection.</summary>
        Public Function Group() As Shape
            Return Shape.MakeGroup(_items)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Shape) Implements IEnumerable(Of Shape).GetEnumerator
            Return _items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class Outline
        ''' <summary>In document units (cm).</summary>
        Public Property Width As Double = 0.02
        Public ReadOnly Property Color As New CmykColor
    End Class

    Public Class Fill
        Public ReadOnly Property NoFill As Boolean
        Public Sub ApplyNoFill()
            _NoFill = True
        End Sub
    End Class

    ''' <summary>CMYK, each 0-100; black until assigned.</summary>
    Public Class CmykColor
        Public ReadOnly Property C As Integer
        Public ReadOnly Property M As Integer
        Public ReadOnly Property Y As Integer
        Public ReadOnly Property K As Integer = 100
        Public Sub CMYKAssign(c As Integer, m As Integer, y As Integer, k As Integer)
            _C = c : _M = m : _Y = y : _K = k
        End Sub
        ''' <summary>"#rrggbb", each channel 255 * (1 - ink/100) * (1 - K/100).</summary>
        Public Function ToRgbHex() As String
            Dim f = Function(ink As Integer) CInt(Math.Round(255 * (1 - ink / 100.0) * (1 - K / 100.0))).ToString("x2")
            Return "#" & f(C) & f(M) & f(Y)
        End Function
    End Class

    Public Class Curve
        Public ReadOnly Property SubPaths As New List(Of SubPath)

        Public Function CreateSubPath(x As Double, y As Double) As SubPath
            Dim sp As New SubPath(x, y)
            SubPaths.Add(sp)
            Return sp
        End Function

        ''' <summary>This curve's paths become a copy of those of src.</summary>
        Public Sub CopyAssign(src As Curve)
            Dim copy = src.SubPaths.ConvertAll(Function(p) p.Clone())
            SubPaths.Clear() : SubPaths.AddRange(copy)
        End Sub

        Friend Sub Transform(m As Affine)
            For Each p In SubPaths : p.Transform(m) : Next
        End Sub

        Friend Shared Sub Grow(ByRef x0 As Double, ByRef y0 As Double, ByRef x1 As Double, ByRef y1 As Double, x As Double, y As Double)
            x0 = Math.Min(x0, x) : y0 = Math.Min(y0, y) : x1 = Math.Max(x1, x) : y1 = Math.Max(y1, y)
        End Sub

        ''' <summary>Tight box: Bezier extremes come from the roots of the derivative.</summary>
        Friend Sub AddBounds(ByRef x0 As Double, ByRef y0 As Double, ByRef x1 As Double, ByRef y1 As Double)
            For Each p In SubPaths
                Dim px = p.StartX, py = p.StartY
                Grow(x0, y0, x1, y1, px, py)
                For Each s In p.Segments
                    Grow(x0, y0, x1, y1, s.X, s.Y)
                    If s.IsCurve Then
                        For Each t In Extremes(px, s.C1X, s.C2X, s.X).Concat(Extremes(py, s.C1Y, s.C2Y, s.Y))
                            Dim u = 1 - t
                            Grow(x0, y0, x1, y1,
                                 u * u * u * px + 3 * u * u * t * s.C1X + 3 * u * t * t * s.C2X + t * t * t * s.X,
                                 u * u * u * py + 3 * u * u * t * s.C1Y + 3 * u * t * t * s.C2Y + t * t * t * s.Y)
                        Next
                    End If
                    px = s.X : py = s.Y
                Next
            Next
        End Sub

        Private Shared Function Extremes(p0 As Double, p1 As Double, p2 As Double, p3 As Double) As List(Of Double)
            Dim a = -p0 + 3 * p1 - 3 * p2 + p3, b = 2 * (p0 - 2 * p1 + p2), c = p1 - p0
            Dim r As New List(Of Double)
            If Math.Abs(a) < 0.000000000001 Then
                If Math.Abs(b) > 0.000000000001 Then r.Add(-c / b)
            Else
                Dim disc = b * b - 4 * a * c
                If disc >= 0 Then
                    r.Add((-b + Math.Sqrt(disc)) / (2 * a)) : r.Add((-b - Math.Sqrt(disc)) / (2 * a))
                End If
            End If
            Return r.FindAll(Function(t) t > 0 AndAlso t < 1)
        End Function
    End Class

    Public Class SubPath
        Public ReadOnly Property StartX As Double
        Public ReadOnly Property StartY As Double
        Public ReadOnly Property Segments As New List(Of Segment)
        Public Property Closed As Boolean

        Friend Sub New(x As Double, y As Double)
            _StartX = x : _StartY = y
        End Sub

        ''' <summary>A straight line from the current end to (x, y); returns this SubPath.</summary>
        Public Function AppendLineSegment(x As Double, y As Double) As SubPath
            Segments.Add(New Segment(False, x, y, 0, 0, 0, 0))
            Return Me
        End Function

        ''' <summary>A cubic Bezier from the current end to (x, y) with the two control points; returns this SubPath.</summary>
        Public Function AppendCurveSegment2(x As Double, y As Double, startCtrlX As Double, startCtrlY As Double,
                                            endCtrlX As Double, endCtrlY As Double) As SubPath
            Segments.Add(New Segment(True, x, y, startCtrlX, startCtrlY, endCtrlX, endCtrlY))
            Return Me
        End Function

        Friend Function Clone() As SubPath
            Dim c As New SubPath(StartX, StartY) With {.Closed = Closed}
            c.Segments.AddRange(Segments.ConvertAll(Function(s) New Segment(s.IsCurve, s.X, s.Y, s.C1X, s.C1Y, s.C2X, s.C2Y)))
            Return c
        End Function

        Friend Sub Transform(m As Affine)
            m.Apply(_StartX, _StartY)
            For Each s In Segments : s.Transform(m) : Next
        End Sub
    End Class

    ''' <summary>Ends at (X, Y); a curve segment also has control points C1 (start side) and C2.</summary>
    Public Class Segment
        Public ReadOnly Property IsCurve As Boolean
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property C1X As Double
        Public ReadOnly Property C1Y As Double
        Public ReadOnly Property C2X As Double
        Public ReadOnly Property C2Y As Double
        Friend Sub New(isCurve As Boolean, x As Double, y As Double, c1x As Double, c1y As Double, c2x As Double, c2y As Double)
            _IsCurve = isCurve : _X = x : _Y = y : _C1X = c1x : _C1Y = c1y : _C2X = c2x : _C2Y = c2y
        End Sub
        Friend Sub Transform(m As Affine)
            m.Apply(_X, _Y) : m.Apply(_C1X, _C1Y) : m.Apply(_C2X, _C2Y)
        End Sub
    End Class

End Namespace

''' <summary>The unit constant as the program names it bare, without the enum's name.</summary>
Public Module CorelDrawConstants
    Public Const cdrCentimeter As CorelDRAW.cdrUnit = CorelDRAW.cdrUnit.cdrCentimeter
End Module
