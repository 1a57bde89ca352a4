' Stand-in for the devDept Eyeshot viewport control: keeps the scene (layers, entities, materials)
' and draws it plainly with GDI+ (no renderer). Unlock accepts no key, so the drawing is marked
' "Unlicensed".
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Namespace Eyeshot

    Public Class Layer
        Public Property Name As String
        Public Property Color As Color
        Public Property Visible As Boolean = True
    End Class

    Public Class LayerCollection
        Inherits List(Of Layer)

        Public Sub TurnOn(name As String)
            ForEach(Sub(l) If String.Equals(l.Name, name, StringComparison.OrdinalIgnoreCase) Then l.Visible = True)
        End Sub

        Public Sub TurnOff(name As String)
            ForEach(Sub(l) If String.Equals(l.Name, name, StringComparison.OrdinalIgnoreCase) Then l.Visible = False)
        End Sub

        Public Sub TurnAllOn()
            ForEach(Sub(l) l.Visible = True)
        End Sub

        Public Sub TurnAllOff()
            ForEach(Sub(l) l.Visible = False)
        End Sub
    End Class

    Public Class EntityList
        Inherits List(Of Entity)
        Public Property Parallel As Boolean

        Public Overloads Sub Add(entity As Entity, layerIndex As Integer)
            entity.LayerIndex = layerIndex
            Add(entity)
        End Sub
    End Class

    ''' <summary>Work that the viewport runs with DoWork.</summary>
    Public MustInherit Class WorkUnit
        Public MustOverride Sub DoWork()
    End Class

    Public Class ViewportLayout
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property Entities As New EntityList
        Public ReadOnly Property Layers As New LayerCollection
        Public ReadOnly Property Materials As New Dictionary(Of String, devDept.Graphics.Material)
        Public ReadOnly Property Viewports As New List(Of Viewport)
        Public Property ProgressBar As ProgressBar
        Public Property DisplayMode As displayType = displayType.Rendered
        Public Property ActionMode As actionType
        Public Property AnimateCamera As Boolean
        Public Property AntiAliasing As Boolean
        Public Property AntiAliasingSamples As devDept.Graphics.antialiasingSamplesNumberType
        Public Property AskForAntiAliasing As Boolean
        Public Property AskForHardwareAcceleration As Boolean
        Public Property ForceHardwareAcceleration As Boolean
        Public Property ButtonStyle As ButtonSettings
        Public Property Flat As DisplayModeSettingsFlat
        Public Property HiddenLines As HiddenLinesSettings
        Public Property Light2 As devDept.Graphics.LightSettings
        Public Property Rendered As DisplayModeSettingsRendered
        Public Property Shaded As DisplayModeSettingsShaded
        Public Property Wireframe As DisplayModeSettings
        Public Property Units As linearUnitsType
        Public Property ViewportBorder As BorderSettings
        Public ReadOnly Property IsBusy As Boolean
        Private view As viewType = viewType.Trimetric
        Private fitBox As RectangleF

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public ReadOnly Property ToolBar As ToolBar
            Get
                Return Viewports(0).ToolBars(0)
            End Get
        End Property

        Public ReadOnly Property ViewCubeIcon As ViewCubeIcon
            Get
                Return Viewports(0).ViewCubeIcon
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>The library's licence check: the stand-in accepts no key and stays unlicensed.</summary>
        Public Sub Unlock(serialNumber As String)
        End Sub

        Public Sub Clear()
            Entities.Clear()
            Layers.Clear()
        End Sub

        ''' <summary>
        ''' The animate argument is ignored; Eyeshot moves the camera to the new view in steps when
        ''' it is true.
        ''' </summary>
        Public Sub SetView(newView As viewType, zoomFit As Boolean, animate As Boolean)
            view = newView
            If zoomFit Then Me.ZoomFit()
        End Sub

        ''' <summary>Fits the projected extents of the entities to the control.</summary>
        Public Sub ZoomFit()
            Dim pts = Entities.SelectMany(Function(ent) ent.Polygons()).SelectMany(Function(p) p).Select(AddressOf Project).ToList()
            If pts.Count = 0 Then
                fitBox = RectangleF.Empty
                Return
            End If
            Dim minX = pts.Min(Function(p) p.X), minY = pts.Min(Function(p) p.Y)
            fitBox = New RectangleF(minX, minY, pts.Max(Function(p) p.X) - minX, pts.Max(Function(p) p.Y) - minY)
        End Sub

        Public Sub CancelWork()
        End Sub

        ''' <summary>
        ''' The work runs at once on the caller's thread, so IsBusy is true only inside this call;
        ''' Eyeshot's DoWork runs it in the background and reports when it completes, and CancelWork
        ''' can stop it.
        ''' </summary>
        Public Sub DoWork(workUnit As WorkUnit)
            _IsBusy = True
            Try
                workUnit.DoWork()
            Finally
                _IsBusy = False
            End Try
        End Sub

        Public Function RenderToBitmap() As Bitmap
            Return Render(1)
        End Function

        Public Sub WriteToFileRaster(scale As Integer, fileName As String, format As ImageFormat, ParamArray options() As Object)
            Using bmp As Bitmap = Render(scale)
                bmp.Save(fileName, format)
            End Using
        End Sub

        ''' <summary>The drawing in a new bitmap of scale times the control's size.</summary>
        Private Function Render(scale As Integer) As Bitmap
            Dim bmp As New Bitmap(Math.Max(1, Width * scale), Math.Max(1, Height * scale))
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                Draw(g, bmp.Width, bmp.Height)
            End Using
            Return bmp
        End Function

        ''' <summary>The index of the last-drawn visible entity whose drawn edge or face lies within
        ''' a few pixels of the point, else -1.</summary>
        Public Function GetEntityUnderMouseCursor(mousePosition As Point, ParamArray options() As Object) As Integer
            For i As Integer = Entities.Count - 1 To 0 Step -1
                If Not IsVisible(Entities(i)) Then Continue For
                For Each poly In ScreenPolygons(Entities(i), Width, Height)
                    If Entities(i).IsFace AndAlso IsFilled() AndAlso poly.Length > 2 Then
                        Using path As New GraphicsPath
                            path.AddPolygon(poly)
                            If path.IsVisible(mousePosition) Then Return i
                        End Using
                    End If
                    Dim last As Integer = If(Entities(i).IsFace, poly.Length, poly.Length - 1)
                    For k As Integer = 0 To last - 1
                        If Distance(mousePosition, poly(k), poly((k + 1) Mod poly.Length)) <= 4 Then Return i
                    Next
                Next
            Next
            Return -1
        End Function

        ''' <summary>A click takes the keyboard focus, so the keys typed in the viewport reach its KeyDown.</summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Draw(e.Graphics, ClientSize.Width, ClientSize.Height)
            MyBase.OnPaint(e)
        End Sub

        Friend Function IsVisible(ent As Entity) As Boolean
            Return ent.LayerIndex < 0 OrElse ent.LayerIndex >= Layers.Count OrElse Layers(ent.LayerIndex).Visible
        End Function

        Friend Function ColorOf(ent As Entity) As Color
            ' The layer's colour wins whenever the index is in range, even for an entity whose
            ' ColorMethod is byEntity, which Eyeshot draws in the entity's own Color.
            If ent.LayerIndex >= 0 AndAlso ent.LayerIndex < Layers.Count Then Return Layers(ent.LayerIndex).Color
            Return ent.Color
        End Function

        Private Function IsFilled() As Boolean
            Return DisplayMode <> displayType.Wireframe AndAlso DisplayMode <> displayType.HiddenLines
        End Function

        ''' <summary>Top view: X and Y; any other view: one fixed axonometric projection.</summary>
        Private Function Project(p As Point3D) As PointF
            ' Dimetric and Trimetric therefore look the same here, while Eyeshot gives each its
            ' own camera angle.
            If view = viewType.Top Then Return New PointF(CSng(p.X), CSng(p.Y))
            Return New PointF(CSng((p.X - p.Y) * 0.866), CSng(p.Z + (p.X + p.Y) * 0.5))
        End Function

        ''' <summary>The entity's polygons in pixels of a w by h drawing, fitted by ZoomFit.</summary>
        Friend Function ScreenPolygons(ent As Entity, w As Integer, h As Integer) As List(Of PointF())
            Dim box As RectangleF = fitBox
            Dim s As Single = 1
            If box.Width > 0 OrElse box.Height > 0 Then
                s = 0.9F * Math.Min(If(box.Width > 0, w / box.Width, Single.MaxValue), If(box.Height > 0, h / box.Height, Single.MaxValue))
            End If
            Dim cx As Single = box.X + box.Width / 2, cy As Single = box.Y + box.Height / 2
            Return ent.Polygons().Select(Function(poly) poly.Select(Function(p)
                                                                        Dim q As PointF = Project(p)
                                                                        Return New PointF(w / 2.0F + (q.X - cx) * s, h / 2.0F - (q.Y - cy) * s)
                                                                    End Function).ToArray()).ToList()
        End Function

        Private Shared Function Distance(p As PointF, a As PointF, b As PointF) As Double
            Dim dx As Double = b.X - a.X, dy As Double = b.Y - a.Y
            Dim t As Double = If(dx = 0 AndAlso dy = 0, 0, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / (dx * dx + dy * dy))
            t = Math.Max(0, Math.Min(1, t))
            Return Math.Sqrt((p.X - a.X - t * dx) ^ 2 + (p.Y - a.Y - t * dy) ^ 2)
        End Function

        ''' <summary>The one drawing routine of Paint, RenderToBitmap and WriteToFileRaster.</summary>
        Private Sub Draw(g As System.Drawing.Graphics, w As Integer, h As Integer)
            g.Clear(Color.White)
            For Each ent As Entity In Entities
                If Not IsVisible(ent) Then Continue For
                Dim col As Color = ColorOf(ent)
                Dim mesh = TryCast(ent, Mesh)
                Dim image As Bitmap = Nothing
                If mesh IsNot Nothing AndAlso mesh.MaterialName IsNot Nothing AndAlso Materials.ContainsKey(mesh.MaterialName) Then image = Materials(mesh.MaterialName).Image
                ' A material's image is tiled in screen pixels, not mapped over the mesh with the
                ' library's texture mapping and scales, and no lighting or shading is applied.
                Using pen As New Pen(col), brush As Brush = If(image IsNot Nothing, New TextureBrush(image), New SolidBrush(col))
                    For Each poly In ScreenPolygons(ent, w, h)
                        If ent.IsFace AndAlso poly.Length > 2 Then
                            ' Flat, Shaded and Rendered all fill with the plain colour here;
                            ' Eyeshot shades them differently.
                            If IsFilled() Then g.FillPolygon(brush, poly)
                            g.DrawPolygon(pen, poly)
                        ElseIf poly.Length > 1 Then
                            g.DrawLines(pen, poly)
                        End If
                    Next
                End Using
            Next
            Using font As New Font(FontFamily.GenericSansSerif, 8)
                ' Only the text is drawn; the circular indicator and its Value, which Eyeshot
                ' shows, are not.
                If ProgressBar IsNot Nothing AndAlso ProgressBar.Visible AndAlso ProgressBar.Text <> "" Then
                    g.DrawString(ProgressBar.Text, font, Brushes.Black, 4, 4)
                End If
                g.DrawString("Unlicensed", font, Brushes.Red, 4, h - 16)
            End Using
        End Sub

    End Class

End Namespace
