Imports PartPreview.My
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities

''' <summary>
''' Drives the main form's viewport vp with DXF files written by the helpers: loading and layers, 2D
''' and 3D switching, display modes, reflections, greyscale, layer items, the F1 menu swap,
''' detaching, the stopwatch, hardware acceleration, image export with markers and WebGL export.
''' Each test starts the form through StartMain with its own settings, then checks the viewport, the
''' menu items and the saved MySettings after each click.
''' </summary>
Public Class ViewportTests
    <Fact>
    Public Sub OpenByFileLoadsTheDrawingAndItsLayers()
        Dim form = StartMain(Sub(s) s.display3d = False)
        Dim dxf As String = SampleDxf(Path.Combine(TempFolder("dxf"), "part.dxf"))
        ' OpenDXF returns True on success; with True as its second argument the 3D item ends up
        ' checked though display3d starts False.
        Assert.True(form.OpenDXF(dxf, True))
        Assert.Equal(3, form.vp.Entities.Count)
        ' Entities keep file order: the LINE, the four-corner 3DFACE as a Quad, then the 3DFACE
        ' whose last corner repeats the third as a Triangle.
        Assert.IsType(Of Line)(form.vp.Entities(0))
        Assert.IsType(Of Quad)(form.vp.Entities(1))
        Assert.IsType(Of Triangle)(form.vp.Entities(2))
        Assert.True(form.DToolStripMenuItem.Checked)
        Dim items = form.LayersToolStripMenuItem.DropDownItems.Cast(Of ToolStripMenuItem)().ToList()
        ' The layer menu starts with Turn On All, then one checked item per layer in table order.
        Assert.Equal({"Turn On All", "WALLS", "LID", "FLOOR"}, items.Select(Function(i) i.Text).ToArray())
        Assert.True(items.Skip(1).All(Function(i) i.Checked))
        ' WALLS has colour number 1, which maps to red.
        Assert.Equal(Color.Red.ToArgb(), form.vp.Layers(0).Color.ToArgb())

        ' A missing file returns False and leaves a visible message in the progress bar.
        Assert.False(form.OpenDXF(Path.Combine(TempFolder("dxf"), "gone.dxf"), True))
        Assert.Equal("gone.dxf not found", form.vp.ProgressBar.Text)
        Assert.True(form.vp.ProgressBar.Visible)
    End Sub

    <Fact>
    Public Sub Display2DAnd3DReloadTheirFiles()
        Dim form = StartMain(Sub(s) s.display3d = True)
        Dim folder As String = TempFolder("dxf")
        ' The paths are set directly; each display item reloads its own file.
        clsVars.my3dfile = SampleDxf(Path.Combine(folder, "p3d.dxf"))
        clsVars.my2dfile = WriteDxf(Path.Combine(folder, "p2d.dxf"), {"OUTLINE:5"}, "OUTLINE|0,0,0|9,0,0")
        form.DToolStripMenuItem1.PerformClick()
        Assert.Equal(1, form.vp.Entities.Count)
        ' 2D shows in hidden-lines mode and hides the display mode menu.
        Assert.Equal(displayType.HiddenLines, form.vp.DisplayMode)
        Assert.False(MySettingsProperty.Settings.display3d)
        Assert.False(form.DisplayModeToolStripMenuItem.Available)
        form.DToolStripMenuItem.PerformClick()
        Assert.Equal(3, form.vp.Entities.Count)
        Assert.True(MySettingsProperty.Settings.display3d)
        Assert.True(form.DisplayModeToolStripMenuItem.Available)
    End Sub

    <Fact>
    Public Sub DisplayModesReflectionsAndGreyscale()
        Dim form = StartMain(Sub(s)
                                 s.display3d = True
                                 s.displayreflection = True
                             End Sub)
        form.OpenDXF(SampleDxf(Path.Combine(TempFolder("dxf"), "part.dxf")), True)
        ' Each tuple pairs a menu item with the viewport mode and the number saved as displaymode:
        ' Shaded 3, Wireframe 4, Flat 5, Hidden 1, Rendered 2. Rendered comes last, so the steps
        ' below start in rendered mode.
        Dim modes = {Tuple.Create(form.ShadedToolStripMenuItem, displayType.Shaded, 3), Tuple.Create(form.WireframeToolStripMenuItem, displayType.Wireframe, 4),
                     Tuple.Create(form.FlatToolStripMenuItem, displayType.Flat, 5), Tuple.Create(form.HiddenToolStripMenuItem, displayType.HiddenLines, 1),
                     Tuple.Create(form.RenderedToolStripMenuItem, displayType.Rendered, 2)}
        For Each m In modes
            m.Item1.PerformClick()
            Assert.Equal(m.Item2, form.vp.DisplayMode)
            Assert.Equal(m.Item3, MySettingsProperty.Settings.displaymode)
            Assert.True(m.Item1.Checked)
        Next
        ' Turning reflections off also removes shadows.
        form.ReflectionsToolStripMenuItem.PerformClick()
        Assert.False(form.vp.Rendered.PlanarReflections)
        Assert.Equal(devDept.Graphics.shadowType.None, form.vp.Shaded.ShadowMode)
        Assert.False(MySettingsProperty.Settings.displayreflection)

        ' Greyscale paints every layer grey; the second click restores each layer's own colour,
        ' red for WALLS.
        form.GreyScaleToolStripMenuItem.PerformClick()
        Assert.True(form.vp.Layers.All(Function(l) l.Color.ToArgb() = Color.Gray.ToArgb()))
        Assert.True(MySettingsProperty.Settings.displaygreyscale)
        form.GreyScaleToolStripMenuItem.PerformClick()
        Assert.Equal(Color.Red.ToArgb(), form.vp.Layers(0).Color.ToArgb())
        Assert.False(MySettingsProperty.Settings.displaygreyscale)

        form.HiddenToolStripMenuItem.PerformClick()
        ' In hidden-lines mode the greyscale click leaves the item unchecked and the colours
        ' unchanged.
        form.GreyScaleToolStripMenuItem.PerformClick()
        Assert.False(form.GreyScaleToolStripMenuItem.Checked)
        Assert.Equal(Color.Red.ToArgb(), form.vp.Layers(0).Color.ToArgb())
        ' Greyscale turned on in Rendered can be turned off in hidden-lines mode.
        form.RenderedToolStripMenuItem.PerformClick()
        form.GreyScaleToolStripMenuItem.PerformClick()
        form.HiddenToolStripMenuItem.PerformClick()
        form.GreyScaleToolStripMenuItem.PerformClick()
        Assert.False(form.GreyScaleToolStripMenuItem.Checked)
        Assert.Equal(Color.Red.ToArgb(), form.vp.Layers(0).Color.ToArgb())
        Assert.False(MySettingsProperty.Settings.displaygreyscale)
        ' The new file's layers replace the old: colour numbers 4, 6 and 2 map to cyan, magenta
        ' and yellow, and the menu holds one item per layer plus Turn On All.
        form.OpenDXF(WriteDxf(Path.Combine(TempFolder("dxf2"), "more.dxf"), {"A:4", "B:6", "C:2", "D:4", "E:6"}, "E|0,0,0|9,0,0"), True)
        Assert.Equal({Color.Cyan, Color.Magenta, Color.Yellow, Color.Cyan, Color.Magenta}.Select(Function(c) c.ToArgb()), form.vp.Layers.Select(Function(l) l.Color.ToArgb()))
        Assert.Equal(6, form.LayersToolStripMenuItem.DropDownItems.Count)
    End Sub

    <Fact>
    Public Sub LayerItemsTurnLayersOffAndOn()
        Dim form = StartMain()
        form.OpenDXF(SampleDxf(Path.Combine(TempFolder("dxf"), "part.dxf")), True)
        Dim items = form.LayersToolStripMenuItem.DropDownItems.Cast(Of ToolStripMenuItem)().ToList()
        ' Setting Checked without a click already hides the layer; item indexes run one ahead of
        ' layer indexes, so items(2) is LID, layer 1.
        items(2).Checked = False
        Assert.False(form.vp.Layers(1).Visible)
        Assert.True(form.vp.Layers(0).Visible)
        ' Turn On All shows every layer and checks every item again.
        items(0).PerformClick()
        Assert.True(form.vp.Layers.All(Function(l) l.Visible))
        Assert.True(items.Skip(1).All(Function(i) i.Checked))
    End Sub

    <Fact>
    Public Sub F1SwapsTheViewportMenuAlsoAfterADialog()
        Dim form = StartMain()
        ' A key reaches the viewport's KeyDown only while it has the keyboard focus.
        Dim pressF1 = Sub() If form.vp.Focused Then Raise(form.vp, "OnKeyDown", New KeyEventArgs(Keys.F1))
        Assert.Same(form.ctxMain, form.vp.ContextMenuStrip)
        pressF1()
        Assert.Same(form.ctxHidden, form.vp.ContextMenuStrip)
        pressF1()
        Assert.Same(form.ctxMain, form.vp.ContextMenuStrip)

        ' pressF1 does nothing unless vp has focus, so the asserts after the dialog and the mouse
        ' down show the viewport takes keys again.
        WhenShown(Of frmPartInfo)(Sub(dialog) dialog.Close())
        form.InfoToolStripMenuItem.PerformClick()
        Pump(100)
        Raise(form.vp, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 50, 50, 0))
        pressF1()
        Assert.Same(form.ctxHidden, form.vp.ContextMenuStrip)
        pressF1()
        Assert.Same(form.ctxMain, form.vp.ContextMenuStrip)
    End Sub

    <Fact>
    Public Sub DetachStopwatchAndHardwareAccelerationAreSaved()
        Dim form = StartMain(Sub(s)
                                 s.detached = False
                                 s.hardwareacc = True
                             End Sub)
        ' Detaching saves detached, allows maximizing and stops the follow timer; attaching again
        ' restores the docked size of 330 by 506.
        form.DetachWindowToolStripMenuItem.PerformClick()
        Assert.Equal("Attach Window", form.DetachWindowToolStripMenuItem.Text)
        Assert.True(MySettingsProperty.Settings.detached)
        Assert.True(form.MaximizeBox)
        Assert.False(form.tmrFollow.Enabled)
        form.DetachWindowToolStripMenuItem.PerformClick()
        Assert.Equal("Detach Window", form.DetachWindowToolStripMenuItem.Text)
        Assert.False(MySettingsProperty.Settings.detached)
        Assert.Equal(New Size(330, 506), form.Size)

        form.EnableStopwatchToolStripMenuItem.PerformClick()
        Assert.True(MySettingsProperty.Settings.stopwatch)
        ' StartSW starts timing before the load, and OpenDXF writes the elapsed time to the
        ' stopwatch log in logPath.
        frmMain.StartSW()
        form.OpenDXF(SampleDxf(Path.Combine(TempFolder("dxf"), "part.dxf")), True)
        Dim log As String = IO.File.ReadAllText(Path.Combine(clsVars.logPath, "Part_Preview_Stopwatch_Log.txt"))
        Assert.Contains("milliseconds loading DXF in Eyeshot", log)

        ' hardwareacc starts True, so this click turns it off.
        form.EnableHardwareAccelerationToolStripMenuItem.PerformClick()
        Assert.False(form.vp.ForceHardwareAcceleration)
        Assert.False(MySettingsProperty.Settings.hardwareacc)
    End Sub

    <Fact>
    Public Sub SaveImageWritesImagesAndMarkers()
        Dim form = StartMain(Sub(s) s.displaygreyscale = False)
        form.OpenDXF(SampleDxf(Path.Combine(TempFolder("dxf"), "part.dxf")), True)
        Dim folder As String = TempFolder("img")
        form.SaveIMG(Path.Combine(folder, "a.png"), False)
        Using png As New Bitmap(Path.Combine(folder, "a.png"))
            ' The corner pixel is transparent, so the background is not filled; opaque blue pixels
            ' come from the LID face.
            Assert.Equal(0, png.GetPixel(1, 1).A)
            Dim opaque = Enumerable.Range(0, png.Width).SelectMany(Function(x) Enumerable.Range(0, png.Height).Select(Function(y) png.GetPixel(x, y))).Where(Function(c) c.A = 255).ToList()
            Assert.Contains(opaque, Function(c) c.ToArgb() = Color.Blue.ToArgb())
        End Using
        ' The marker shares the image's base name; its extension is 1 here, and 0 below when the
        ' viewport is empty and no image is written.
        Assert.True(IO.File.Exists(Path.Combine(folder, "a.1")))

        form.SaveIMG(Path.Combine(folder, "b.jpg"), False)
        Using jpg As Image = Image.FromFile(Path.Combine(folder, "b.jpg"))
            ' The .jpg extension gives JPEG, at the viewport's own size.
            Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, jpg.RawFormat.Guid)
            Assert.Equal(form.vp.Size, jpg.Size)
        End Using

        form.vp.Clear()
        form.SaveIMG(Path.Combine(folder, "c.png"), False)
        Assert.False(IO.File.Exists(Path.Combine(folder, "c.png")))
        Assert.True(IO.File.Exists(Path.Combine(folder, "c.0")))
    End Sub

    <Fact>
    Public Sub ExportAsWebGLWritesOneElementPerVisibleEntity()
        Dim form = StartMain()
        form.OpenDXF(SampleDxf(Path.Combine(TempFolder("dxf"), "part.dxf")), True)
        ' Item 3 is FLOOR's, so FLOOR is hidden; only the WALLS line and the LID face remain.
        form.LayersToolStripMenuItem.DropDownItems(3).PerformClick()
        Dim page As String = Path.Combine(TempFolder("web"), "part.html")
        form.vp.DoWork(New Translators.WriteWebGL(form.vp, page))
        Dim html As String = IO.File.ReadAllText(page)
        ' Splitting on "<path " gives one piece more than there are elements, so 2 means two
        ' elements; red from WALLS appears, FLOOR's green does not.
        Assert.Equal(2, html.Split({"<path "}, StringSplitOptions.None).Length - 1)
        Assert.Contains("#ff0000", html)
        Assert.DoesNotContain("#00ff00", html)
    End Sub
End Class
