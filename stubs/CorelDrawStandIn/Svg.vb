' Stand-in for the CorelDRAW host program, not CorelDRAW: this part writes the in-memory page as
' SVG, in the page's units (cm), with y flipped so that the page's y goes up.
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace CorelDRAW

    Partial Public Class Page
        ''' <summary>
        ''' Every text shape is written at this one fixed size, in page units, whatever its own
        ''' size; in CorelDRAW, by contrast, each text object keeps its own font size.
        ''' </summary>
        Private Const TextSize As Double = 0.4

        Public Sub WriteSvg(path As String)
            Dim dir = IO.Path.GetDirectoryName(IO.Path.GetFullPath(path))
            Directory.CreateDirectory(dir)
            File.WriteAllText(path, ToSvg(), New UTF8Encoding(False))
        End Sub

        ''' <summary>The page frame, then each visible layer's shapes back to front.</summary>
        Public Function ToSvg() As String
            Dim w = Document.Width, h = Document.Height
            Dim sb As New StringBuilder()
            sb.AppendLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
            sb.AppendLine($"<svg xmlns=""http://www.w3.org/2000/svg"" width=""{N(w)}cm"" height=""{N(h)}cm"" viewBox=""0 0 {N(w)} {N(h)}"">")
            sb.AppendLine($"<rect x=""0"" y=""0"" width=""{N(w)}"" height=""{N(h)}"" fill=""white"" stroke=""#999999"" stroke-width=""0.02""/>")
            For Each l In LayerList
                If Not l.Visible Then Continue For
                sb.AppendLine($"<g data-layer=""{Esc(l.Name)}"">")
                For Each s In l.ShapeList : WriteShape(sb, s, h) : Next
                sb.AppendLine("</g>")
            Next
            sb.AppendLine("</svg>")
            Return sb.ToString()
        End Function

        Private Shared Sub WriteShape(sb As StringBuilder, s As Shape, h As Double)
            Dim stroke = s.Outline.Color.ToRgbHex()
            Select Case s.Kind
                Case "group"
                    sb.AppendLine($"<g data-name=""{Esc(s.Name)}"">")
                    For Each m In s.Members : WriteShape(sb, m, h) : Next
                    sb.AppendLine("</g>")
                Case "text"
                    sb.AppendLine($"<text data-name=""{Esc(s.Name)}"" x=""{N(s.X)}"" y=""{N(h - s.Y)}"" font-size=""{N(TextSize)}"" fill=""{stroke}"" transform=""rotate({N(-s.Angle)} {N(s.X)} {N(h - s.Y)})"">{Esc(s.Text)}</text>")
                Case Else
                    Dim d As New StringBuilder()
                    For Each p In s.Curve.SubPaths
                        d.Append($"M{N(p.StartX)} {N(h - p.StartY)}")
                        For Each g In p.Segments
                            If g.IsCurve Then
                                d.Append($" C{N(g.C1X)} {N(h - g.C1Y)} {N(g.C2X)} {N(h - g.C2Y)} {N(g.X)} {N(h - g.Y)}")
                            Else
                                d.Append($" L{N(g.X)} {N(h - g.Y)}")
                            End If
                        Next
                        d.Append(If(p.Closed, " Z ", " "))
                    Next
                    sb.AppendLine($"<path data-name=""{Esc(s.Name)}"" d=""{d.ToString().Trim()}"" fill=""none"" stroke=""{stroke}"" stroke-width=""{N(s.Outline.Width)}""/>")
            End Select
        End Sub

        Private Shared Function N(v As Double) As String
            Return v.ToString("0.#####", CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Esc(t As String) As String
            Return Security.SecurityElement.Escape(If(t, ""))
        End Function
    End Class

End Namespace
