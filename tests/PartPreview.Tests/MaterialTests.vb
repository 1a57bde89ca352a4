Imports System.Reflection
Imports devDept.Eyeshot.Entities

''' <summary>
''' Builds a material library of a CSV and a password-protected 7z archive of two JPEGs, renders the
''' sample DXF, and points the private mousepos at a pixel of the blue LID face. The Set Material
''' click then shows frmMaterials modally; WhenShown picks the library, the first grade node and the
''' second material. The asserts check that the LID face alone took that material, and Finally
''' removes the library folder even when an assert fails.
''' </summary>
Public Class MaterialTests
    <Fact>
    Public Sub SetMaterialAppliesTheChosenImageToTheClickedLayer()
        Dim library As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "/LanleVel/ProjectRender/Manufacturer_Libraries/PPTestLib")
        Dim images As String = TempFolder("images")
        For Each name In {"Steel", "Dark"}
            Using bmp As New Bitmap(8, 8)
                bmp.Save(Path.Combine(images, name & ".jpg"), Imaging.ImageFormat.Jpeg)
            End Using
        Next
        Directory.CreateDirectory(library)
        Try
            ' Only the first data row fills Rec, Class, Type and Grade, which become the tree path
            ' 1\Metal\Steel\Brushed; the Missing row names an image not in the archive, and the
            ' listed Steel;Dark shows it is left out.
            IO.File.WriteAllText(Path.Combine(library, "PPTestLib.csv"), String.Join(vbCrLf, {"Library", "Test", "Rec,Class,Type,Grade,Name,File Name,H,V,Reflectivity,Transparency",
                "1,Metal,Steel,Brushed,Steel,Steel.jpg,1,1,0,0", ",,,,Missing,Missing.jpg,1,1,0,0", ",,,,Dark,Dark.jpg,1,1,0,0"}) & vbCrLf)
            Make7z(Path.Combine(library, "PPTestLib.prm"), "ARCHIVE_PASSWORD", Path.Combine(images, "Steel.jpg"), Path.Combine(images, "Dark.jpg"))
            Dim form = StartMain(Sub(s) s.displaygreyscale = False)
            form.OpenDXF(SampleDxf(Path.Combine(TempFolder("dxf"), "part.dxf")), True)
            form.RenderedToolStripMenuItem.PerformClick()
            Dim onLid As Point
            Using shot As Bitmap = form.vp.RenderToBitmap()
                ' x is the outer range, so pixels are visited column by column from the left;
                ' skipping 20 moves further down the face's leftmost blue column when that column
                ' has 21 or more pixels.
                onLid = (From x In Enumerable.Range(0, shot.Width), y In Enumerable.Range(0, shot.Height)
                         Where shot.GetPixel(x, y).ToArgb() = Color.Blue.ToArgb() Select New Point(x, y)).Skip(20).First()
            End Using
            ' Set as if the viewport had been clicked there; the material goes to the layer under
            ' that point, LID at index 1.
            GetType(frmMain).GetField("mousepos", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, onLid)

            Dim listed As String = "", combo As String = "", grade As String = ""
            WhenShown(Of frmMaterials)(Sub(dialog)
                                           combo = String.Join(";", dialog.ComboBox1.Items.Cast(Of String))
                                           dialog.ComboBox1.SelectedItem = "PPTestLib"
                                           ' Four levels down from the first root follows Rec,
                                           ' Class, Type and Grade.
                                           Dim node As TreeNode = dialog.TreeView1.Nodes(0).Nodes(0).Nodes(0).Nodes(0)
                                           grade = node.FullPath
                                           Raise(dialog.TreeView1, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0))
                                           listed = String.Join(";", dialog.lvwMat.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                           ' Item 1 is Dark, which the double-click applies.
                                           dialog.lvwMat.Items(1).Selected = True
                                           Raise(dialog.lvwMat, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                                       End Sub)
            form.SetMaterialToolStripMenuItem1.PerformClick()

            Assert.Contains("PPTestLib", combo)
            Assert.Equal("1\Metal\Steel\Brushed", grade)
            Assert.Equal("Steel;Dark", listed)
            Assert.True(form.vp.Materials.ContainsKey("Dark"))
            Dim meshes = form.vp.Entities.OfType(Of Mesh)().ToList()
            ' The LID quad is now one mesh carrying Dark, while the triangle and the line stay as
            ' they were.
            Assert.Single(meshes)
            Assert.Equal("Dark", meshes(0).MaterialName)
            Assert.Equal(1, meshes(0).LayerIndex)
            Assert.Single(form.vp.Entities.OfType(Of Triangle)())
            Assert.Single(form.vp.Entities.OfType(Of Line)())
        Finally
            Directory.Delete(library, True)
        End Try
    End Sub
End Class
