Imports PartPreview.My

''' <summary>
''' Saved settings for 2D, display mode 4 and reflections off must show at start in the checked 2D
''' and Wireframe items, the hidden display mode menu and the viewport.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartAppliesSavedDisplaySettings()
        Dim form = StartMain(Sub(s)
                                 s.display3d = False
                                 s.displaymode = 4
                                 s.displayreflection = False
                             End Sub)
        Assert.True(form.DToolStripMenuItem1.Checked)
        Assert.False(form.DToolStripMenuItem.Checked)
        Assert.False(form.DisplayModeToolStripMenuItem.Available)
        Assert.True(form.WireframeToolStripMenuItem.Checked)
        Assert.False(form.vp.Rendered.PlanarReflections)
    End Sub
End Class
