' Stand-in for the devDept Eyeshot library (devDept.Eyeshot.Translators): reads the LAYER table,
' LINE and 3DFACE of an ASCII DXF file (no DWG), and writes the scene as one HTML page.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Namespace Eyeshot.Translators

    Public Class ReadAutodesk
        Inherits WorkUnit
        Private ReadOnly fileName As String
        Private ReadOnly layers As New List(Of Layer)
        Private ReadOnly entities As New List(Of KeyValuePair(Of String, Entity))

        Public Sub New(fileName As String)
            Me.fileName = fileName
        End Sub

        ''' <summary>Reads the file as group code and value pairs; a missing file throws.</summary>
        Public Overrides Sub DoWork()
            Dim lines() As String = File.ReadAllLines(fileName)
            Dim kind As String = ""
            Dim fields As New Dictionary(Of Integer, String)
            For i As Integer = 0 To lines.Length - 2 Step 2
                Dim code As Integer = Integer.Parse(lines(i).Trim())
                If code = 0 Then
                    AddRecord(kind, fields)
                    kind = lines(i + 1).Trim()
                    fields.Clear()
                Else
                    fields(code) = lines(i + 1).Trim()
                End If
            Next
            AddRecord(kind, fields)
        End Sub

        Private Sub AddRecord(kind As String, f As Dictionary(Of Integer, String))
            ' Every other entity kind (circles, arcs, polylines, text, inserts and the rest) is
            ' dropped, where Eyeshot's reader imports them.
            Select Case kind
                Case "LAYER"
                    If f.ContainsKey(2) Then layers.Add(New Layer With {.Name = f(2), .Color = AciColor(Math.Abs(CInt(Value(f, 62))))})
                Case "LINE"
                    entities.Add(New KeyValuePair(Of String, Entity)(Value(f, 8, "0"), New Line(Corner(f, 0), Corner(f, 1))))
                Case "3DFACE"
                    Dim c() As Point3D = {Corner(f, 0), Corner(f, 1), Corner(f, 2), Corner(f, 3)}
                    Dim face As Entity
                    If c(3).X = c(2).X AndAlso c(3).Y = c(2).Y AndAlso c(3).Z = c(2).Z Then
                        face = New Triangle(c(0), c(1), c(2))
                    Else
                        face = New Quad(c(0), c(1), c(2), c(3))
                    End If
                    entities.Add(New KeyValuePair(Of String, Entity)(Value(f, 8, "0"), face))
            End Select
        End Sub

        Private Shared Function Value(f As Dictionary(Of Integer, String), code As Integer, Optional missing As String = "7") As String
            Return If(f.ContainsKey(code), f(code), missing)
        End Function

        ''' <summary>Corner n of an entity: group codes 10+n, 20+n and 30+n.</summary>
        Private Shared Function Corner(f As Dictionary(Of Integer, String), n As Integer) As Point3D
            Dim inv = Globalization.CultureInfo.InvariantCulture
            Return New Point3D(Double.Parse(Value(f, 10 + n, "0"), inv), Double.Parse(Value(f, 20 + n, "0"), inv), Double.Parse(Value(f, 30 + n, "0"), inv))
        End Function

        ''' <summary>The AutoCAD colour index as a Color: 1-9 the standard colours, 10-249 24 hues
        ''' in five shades, full and pale, 250-255 greys.</summary>
        Private Shared Function AciColor(n As Integer) As Color
            Dim standard() As Color = {Color.Black, Color.Red, Color.Yellow, Color.Lime, Color.Cyan, Color.Blue, Color.Magenta, Color.White, Color.FromArgb(128, 128, 128), Color.FromArgb(192, 192, 192)}
            If n < 10 Then Return standard(n)
            If n >= 250 Then Return Color.FromArgb(51 + (n - 250) * 40, 51 + (n - 250) * 40, 51 + (n - 250) * 40)
            ' Hues 10-249 are computed here rather than taken from the standard colour-index
            ' table, so some shades can differ from what Eyeshot's reader gives.
            Dim hue As Double = ((n \ 10) - 1) * 15 / 60.0
            Dim bright As Double = {1.0, 0.8, 0.6, 0.5, 0.3}((n Mod 10) \ 2)
            Dim pale As Double = If(n Mod 2 = 1, 0.5, 0)
            Dim channel = Function(k As Double) CInt(255 * bright * (1 - (1 - pale) * Math.Max(0, Math.Min(1, Math.Min(k, 4 - k)))))
            Return Color.FromArgb(channel((5 + hue) Mod 6), channel((3 + hue) Mod 6), channel((1 + hue) Mod 6))
        End Function

        ''' <summary>Adds the layers read, then each entity on the layer that its code 8 names.</summary>
        Public Sub AddToScene(viewport As ViewportLayout)
            viewport.Layers.AddRange(layers)
            For Each pair In entities
                Dim index As Integer = viewport.Layers.FindIndex(Function(l) String.Equals(l.Name, pair.Key, StringComparison.OrdinalIgnoreCase))
                If index = -1 Then
                    viewport.Layers.Add(New Layer With {.Name = pair.Key, .Color = Color.Black})
                    index = viewport.Layers.Count - 1
                End If
                viewport.Entities.Add(pair.Value, index)
            Next
        End Sub
    End Class

    ''' <summary>Writes the scene as one HTML page: an inline SVG of the viewport's projection, one
    ''' path for each visible entity in its layer's colour.</summary>
    Public Class WriteWebGL
        Inherits WorkUnit
        Private ReadOnly viewport As ViewportLayout
        Private ReadOnly fileName As String

        Public Sub New(viewport As ViewportLayout, fileName As String)
            Me.viewport = viewport
            Me.fileName = fileName
        End Sub

        ''' <summary>
        ''' Unlike Eyeshot's WriteWebGL, which writes a WebGL scene that can be turned in the
        ''' browser, this page is a flat picture of the current projection.
        ''' </summary>
        Public Overrides Sub DoWork()
            Dim w As Integer = Math.Max(1, viewport.Width), h As Integer = Math.Max(1, viewport.Height)
            Dim html As New Text.StringBuilder
            html.AppendLine("<!DOCTYPE html><html><head><meta charset=""utf-8""><title>" & Path.GetFileNameWithoutExtension(fileName) & "</title></head><body>")
            html.AppendLine(String.Format("<svg xmlns=""http://www.w3.org/2000/svg"" width=""{0}"" height=""{1}"" style=""background:white"">", w, h))
            For Each ent As Entity In viewport.Entities
                If Not viewport.IsVisible(ent) Then Continue For
                Dim col As Color = viewport.ColorOf(ent)
                Dim rgb As String = String.Format("#{0:x2}{1:x2}{2:x2}", col.R, col.G, col.B)
                Dim d = String.Join(" ", viewport.ScreenPolygons(ent, w, h).Select(Function(poly) "M" & String.Join(" L", poly.Select(Function(p) String.Format(Globalization.CultureInfo.InvariantCulture, "{0:0.##},{1:0.##}", p.X, p.Y))) & If(ent.IsFace, " Z", "")))
                html.AppendLine(String.Format("<path d=""{0}"" stroke=""{1}"" fill=""{2}""/>", d, rgb, If(ent.IsFace, rgb, "none")))
            Next
            html.AppendLine("</svg></body></html>")
            File.WriteAllText(fileName, html.ToString())
        End Sub
    End Class

End Namespace
