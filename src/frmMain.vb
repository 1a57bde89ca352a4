' Loads DXF or DWG drawings into vp through the ReadAutodesk translator, lists their layers as
' toggle items in a menu, and writes rendered images, marker files and WebGL exports. Startup runs
' from the Shown event. Saved settings restore hardware acceleration, window geometry, the 2D or
' 3D controls, reflections and the display mode, and ProgramStartup then passes part numbers from
' clsVars to clsXRF. OpenDXF is the main load path: after the scene is filled it rebuilds the
' layer menu and fits the view, and when clsVars.imgfile is set it saves an image and may exit.
' Display, reflection, greyscale, stopwatch and detach choices are saved to My.Settings as soon as
' they change, and greyscale_lyrs holds the original layer colors while greyscale is on.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports SevenZip
Imports System.IO

Public Class frmMain
    ''' <summary>
    ''' Read by WndProc: while False, moving the window from the system menu or by dragging the
    ''' title bar is blocked. DetachWindowToolStripMenuItem_Click toggles it.
    ''' </summary>
    Public Shared detachpreview As Boolean
    ''' <summary>
    ''' Cursor position in form client coordinates, captured when either context menu opens and
    ''' later used by SetMaterial to pick the entity the menu was opened over.
    ''' </summary>
    Private mousepos As Point
    ''' <summary>
    ''' Original layer colors as ARGB integers, indexed like vp.Layers, kept while greyscale
    ''' replaces every layer color with gray. Nothing means no colors are saved, so there is nothing
    ''' to restore.
    ''' </summary>
    Private greyscale_lyrs() As Integer = Nothing
    ''' <summary>
    ''' Shared timer for StartSW and StopSW. Until StartSW replaces it, it is a stopwatch that was
    ''' never started, so StopSW would log 0 milliseconds.
    ''' </summary>
    Public Shared mysw As New Stopwatch
    ''' <summary>
    ''' Set to True by OpenDXF once a load finishes or the file is found missing. The exception path
    ''' returns without setting it.
    ''' </summary>
    Public Shared ACADReadDone As Boolean = False
    Sub New()
        ' This call is required by the Windows Form Designer.
        UpgradeSettings()
        InitializeComponent()
        vp.Unlock("YOUR-EYESHOT-LICENSE-KEY")
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub UpgradeSettings()
        ' UpdateRequired stays True only until the first run after an upgrade. Upgrade copies the
        ' previous version's settings, and clearing the flag and saving keeps this from happening
        ' again on the next start.
        If My.Settings.UpdateRequired = True Then
            My.Settings.Upgrade()
            My.Settings.UpdateRequired = False
            My.Settings.Save()
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the Layers menu from vp.Layers. The first item is "Turn On All", followed by one
    ''' checked item per layer, and every layer is made visible. Any exception is swallowed, so the
    ''' result is always True and the menu may be left partly built.
    ''' </summary>
    Private Function UpdateLayerListView() As Boolean
        Dim i As Integer
        Dim menuItem As ToolStripMenuItem
        Try
            ' Every layer is switched off first, and the loop below then sets each one visible
            ' again.
            vp.Layers.TurnAllOff()
            GreyScaleToolStripMenuItem.Checked = My.Settings.displaygreyscale
            ' The array is resized to hold the current layer count before the loop saves each
            ' color into it.
            If GreyScaleToolStripMenuItem.Checked = True Then ReDim greyscale_lyrs(vp.Layers.Count)
            LayersToolStripMenuItem.DropDownItems.Clear()
            Dim menuitem2 As New ToolStripMenuItem
            menuitem2.Text = "Turn On All"
            menuitem2.Name = "Turn On All"
            ' Clicking this item runs turnonlyrs. Layers() skips it by its text, so it never
            ' toggles a layer.
            AddHandler menuitem2.Click, Sub()
                                            turnonlyrs()
                                        End Sub
            LayersToolStripMenuItem.DropDownItems.Add(menuitem2)

            For i = 0 To vp.Layers.Count - 1
                Dim lyr As Layer = vp.Layers.Item(i)
                lyr.Visible = True

                menuItem = New ToolStripMenuItem
                menuItem.Checked = True
                menuItem.CheckOnClick = True
                menuItem.Text = lyr.Name
                menuItem.Name = lyr.Name
                ' Each item shows its layer's color. A pure white layer (255, 255, 255) is shown
                ' in black so the name stays readable. A near-white color such as (254, 255, 255)
                ' is kept as it is.
                menuItem.ForeColor = lyr.Color
                If lyr.Color.R = 255 And lyr.Color.G = 255 And lyr.Color.B = 255 Then
                    menuItem.ForeColor = Color.Black
                End If
                ' With greyscale on, the real color is saved and the layer is painted gray. With
                ' it off, colors saved earlier are put back by index, so the layer order must be
                ' the same as when they were saved.
                If GreyScaleToolStripMenuItem.Checked = True Then
                    greyscale_lyrs(i) = lyr.Color.ToArgb
                    lyr.Color = Color.Gray
                Else
                    If greyscale_lyrs IsNot Nothing Then lyr.Color = Color.FromArgb(greyscale_lyrs(i))
                End If

                ' Any change to a check, whether from a click or set in code, re-applies the
                ' visibility of every layer through Layers().
                AddHandler menuItem.CheckedChanged, Sub()
                                                        Layers()
                                                    End Sub

                LayersToolStripMenuItem.DropDownItems.Add(menuItem)

            Next

        Catch exception As Exception
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Walks vp.Entities from the last index to the first. Any exception is shown in a message box.
    ''' </summary>
    Public Sub ConvertEntities()
        Try
            For i As Integer = vp.Entities.Count - 1 To 0 Step -1
                Dim ent As Entities.Entity = vp.Entities(i)
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Syncs layer visibility with the menu checks, matching layers by the menu item text, and then
    ''' redraws. A layer whose name is exactly "Turn On All" is skipped along with the command item.
    ''' </summary>
    Private Sub Layers()
        Try
            Dim menuItem As ToolStripMenuItem = LayersToolStripMenuItem
            Dim newState As CheckState
            For i As Integer = 0 To menuItem.DropDownItems.Count - 1
                ' CInt(True) is -1 in Visual Basic, so negating it gives 1 (CheckState.Checked)
                ' and False gives 0 (CheckState.Unchecked).
                newState = CType(-CInt(CType(menuItem.DropDownItems(i), ToolStripMenuItem).Checked), CheckState)
                If menuItem.DropDownItems(i).Text <> "Turn On All" Then
                    If newState = CheckState.Checked Then
                        vp.Layers.TurnOn(menuItem.DropDownItems(i).Text)
                    Else
                        vp.Layers.TurnOff(menuItem.DropDownItems(i).Text)
                    End If
                End If

            Next

            vp.Invalidate()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ViewportLayout1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles vp.KeyDown
        ' F1 swaps vp between the two context menus, so each press alternates which menu a
        ' right-click opens.
        If e.KeyCode = Keys.F1 Then
            If vp.ContextMenuStrip Is ctxHidden Then
                vp.ContextMenuStrip = ctxMain
            Else
                vp.ContextMenuStrip = ctxHidden
            End If
        End If
    End Sub


    Private Sub ViewportLayout1_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles vp.MouseDoubleClick
        ' Passing True asks for the entity under the cursor. The result -1 means nothing was hit,
        ' and the double-click is then ignored.
        Dim my_index As Integer = vp.GetEntityUnderMouseCursor(e.Location, True)
        If my_index = -1 Then Exit Sub
        Dim my_ent As Entities.Entity = vp.Entities(my_index)
        Dim t1 As New System.Windows.Forms.ToolTip
        t1.ShowAlways = True
        ' The type name loses its namespace prefix. For example, devDept.Eyeshot.Entities.Mesh on
        ' layer "Body" gives the tooltip "Body (Mesh)". A new ToolTip is created on each
        ' double-click.
        Dim my_ent_type As String = " (" & my_ent.GetType().ToString().Replace("devDept.Eyeshot.Entities.", "") & ")"
        t1.SetToolTip(vp, vp.Layers(my_ent.LayerIndex).Name & my_ent_type)
    End Sub

    ''' <summary>
    ''' Makes every layer visible in vp, then checks each layer item so the menu matches. Each check
    ''' that changes raises CheckedChanged, which runs Layers() again.
    ''' </summary>
    Public Sub turnonlyrs()
        vp.Layers.TurnAllOn()
        Dim myitem As ToolStripMenuItem = LayersToolStripMenuItem
        For i As Integer = 0 To myitem.DropDownItems.Count - 1
            If myitem.DropDownItems(i).Text <> "Turn On All" Then
                CType(myitem.DropDownItems(i), ToolStripMenuItem).Checked = True
            End If
        Next
        vp.Invalidate()
    End Sub


    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Hardware acceleration is applied before the hidden-UI check so it holds in both
            ' paths. With clsVars.hideui set, window size, position and display settings are not
            ' restored.
            EnableHardwareAccelerationToolStripMenuItem.Checked = My.Settings.hardwareacc
            HardwareACC()

            If clsVars.hideui = True Then
                ProgramStartup()
                Exit Sub
            End If
            ' The saved size and location are applied with StartPosition set to Manual, so the
            ' saved location is used rather than a computed start position.
            Me.Size = My.Settings.winsize
            Me.StartPosition = FormStartPosition.Manual
            Me.Location = My.Settings.loc
            Me.Cursor = Cursors.WaitCursor

            If My.Settings.display3d Then
                Display3DButtons()
            Else
                Display2DButtons()
            End If
            ' ReflectionMode and DisplayMode re-apply saved settings. DisplayMode does this by
            ' clicking menu items, which saves displaymode again.
            ReflectionMode()
            DisplayMode()
            If My.Settings.stopwatch = True Then
                EnableStopwatchToolStripMenuItem.Checked = True
            Else
                EnableStopwatchToolStripMenuItem.Checked = False
            End If
            ProgramStartup()

        Catch ex As Exception
            clsCommon.WriteErrorLog("Form Load - " & ex.ToString)
        End Try
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The location is saved only when both coordinates are zero or more. For example, (-5,
        ' 100) keeps the previously saved value. The size is always saved.
        If Me.Location.X > -1 And Me.Location.Y > -1 Then My.Settings.loc = Me.Location
        My.Settings.winsize = Me.Size
        My.Settings.Save()
        ' Runs clsXRF.DelTempFiles before the closing line is written to the error log.
        clsXRF.DelTempFiles()
        clsCommon.WriteErrorLog("Part Preview Closing")
    End Sub

    Private Sub frmMain_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' After a resize ends the drawing is fitted to the new size.
        vp.ZoomFit()
        vp.Invalidate()

    End Sub


    Private Sub frmMain_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

    End Sub

    Private Sub frmMain_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
    End Sub

    ''' <summary>
    ''' Acts on clsVars.myopt. "PN" passes one manufacturer and part number to clsXRF.GetBlock.
    ''' "PNS" passes a list to GetBlock_Multi and then closes the form. Any other value does
    ''' nothing.
    ''' </summary>
    Public Sub ProgramStartup()
        If clsVars.myopt = "PN" Then
            clsXRF.GetBlock(clsVars.mymfg, clsVars.mypn)
        End If
        If clsVars.myopt = "PNS" Then
            Dim mypns As String = ""
            ' The list is split only on CR+LF, and only entries exactly "" or " " are dropped. For
            ' example, "A", "B", "", "C" joins to "A|B|C|", and the trailing bar is trimmed before
            ' CleanText, giving "A|B|C".
            Dim mylist() As String = clsVars.mypns.Trim().Split({vbCrLf}, StringSplitOptions.None)
            For Each mypn As String In mylist
                If mypn <> "" And mypn <> " " Then
                    mypns &= mypn & "|"
                End If
            Next
            Me.Cursor = Cursors.WaitCursor
            vp.ProgressBar.Text = "Searching XRF"
            vp.Invalidate()
            clsXRF.GetBlock_Multi(clsCommon.CleanText(mypns.TrimEnd("|")))
            ' The form closes right after GetBlock_Multi returns, so this batch mode ends the
            ' session.
            Me.Close()

        End If

    End Sub

    Sub HiddenMode()
    End Sub

    ''' <summary>
    ''' Maps the saved code to a display mode by clicking its menu item: 1 hidden lines, 2 rendered,
    ''' 3 shaded, 4 wireframe, 5 flat. Any other value clicks nothing and leaves vp in its current
    ''' mode. The codes must match the ones the click handlers save.
    ''' </summary>
    Sub DisplayMode()
        Select Case My.Settings.displaymode
            Case 1
                HiddenToolStripMenuItem.PerformClick()
            Case 2
                RenderedToolStripMenuItem.PerformClick()
            Case 3
                ShadedToolStripMenuItem.PerformClick()
            Case 4
                WireframeToolStripMenuItem.PerformClick()
            Case 5
                FlatToolStripMenuItem.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Sets up 3D viewing: the 3D item is checked, the display-mode menu, toolbar and view cube are
    ''' shown, and dragging rotates. The choice is saved right away.
    ''' </summary>
    Sub Display3DButtons()
        Me.DToolStripMenuItem1.Checked = False
        Me.DToolStripMenuItem.Checked = True
        Me.DisplayModeToolStripMenuItem.Visible = True
        vp.ToolBar.Visible = True
        vp.ViewCubeIcon.Visible = True
        vp.ActionMode = actionType.Rotate
        My.Settings.display3d = True
        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' Sets up 2D viewing: the 2D item is checked, the display-mode menu, toolbar and view cube are
    ''' hidden, and mouse actions are turned off. The choice is saved right away.
    ''' </summary>
    Sub Display2DButtons()
        Me.DToolStripMenuItem1.Checked = True
        Me.DToolStripMenuItem.Checked = False
        Me.DisplayModeToolStripMenuItem.Visible = False
        vp.ToolBar.Visible = False
        vp.ViewCubeIcon.Visible = False
        vp.ActionMode = actionType.None
        My.Settings.display3d = False
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Copies the menu item's state into vp's hardware-acceleration and anti-aliasing flags.
    ''' Parallel entity processing is turned on whatever the state is.
    ''' </summary>
    Sub HardwareACC()
        vp.Entities.Parallel = True
        If EnableHardwareAccelerationToolStripMenuItem.CheckState = CheckState.Checked Then
            EnableHardwareAccelerationToolStripMenuItem.Checked = True
            With vp
                .ForceHardwareAcceleration = True
                .AskForHardwareAcceleration = True
                .AskForAntiAliasing = True
            End With
        Else
            EnableHardwareAccelerationToolStripMenuItem.Checked = False
            With vp
                .ForceHardwareAcceleration = False
                .AskForHardwareAcceleration = False
                .AskForAntiAliasing = False
            End With
        End If
    End Sub
    ''' <summary>
    ''' Applies the saved reflection setting at startup. Planar reflections in rendered mode and
    ''' planar shadows in shaded mode are turned on or off together.
    ''' </summary>
    Sub ReflectionMode()
        If My.Settings.displayreflection = True Then
            ReflectionsToolStripMenuItem.Checked = True
            With vp
                .Rendered.PlanarReflections = True
                .Shaded.ShadowMode = devDept.Graphics.shadowType.Planar
            End With
        Else
            ReflectionsToolStripMenuItem.Checked = False
            With vp
                .Rendered.PlanarReflections = False
                .Shaded.ShadowMode = devDept.Graphics.shadowType.None
            End With
        End If
    End Sub

    ''' <summary>
    ''' Loads one drawing into vp and returns True on success. It returns False when the file is
    ''' missing or an exception is logged. The is3d flag picks the controls and the starting view:
    ''' dimetric for 3D, top for 2D.
    ''' </summary>
    Function OpenDXF(ByVal dxffile As String, ByVal is3d As Boolean) As Boolean
        Try

            ' -1 means no window handle is known, so the foreground call is made only when
            ' clsFindWinvb holds a handle.
            If clsFindWinvb.myWinHandle <> -1 Then
                SetForegroundWindow(clsFindWinvb.myWinHandle)
            End If


            ' A missing file clears the scene and shows the file name with "not found" in vp's
            ' progress bar, instead of showing an error dialog.
            If File.Exists(dxffile) = False Then
                clsCommon.WriteErrorLog(dxffile & " not found")
                With vp
                    .Clear()
                    .ProgressBar.Visible = True
                    .ProgressBar.Text = Path.GetFileName(dxffile) & " not found"
                    .ProgressBar.Value = 0
                    .Invalidate()
                End With
                ACADReadDone = True
                Return False
            End If

            ' Always False here, so the view changes without camera animation in both branches.
            Dim dospin As Boolean = False
            If is3d = True Then
                Display3DButtons()
                With vp
                    .Clear()
                    .AnimateCamera = dospin
                    .SetView(viewType.Dimetric, True, dospin)

                    ' Using the ReadAutodesk translator, reads the DXF file and adds the entities to the document (assigning the work to the ViewportLayout created earlier).
                    Dim reader As Translators.ReadAutodesk
                    reader = New Translators.ReadAutodesk(dxffile)
                    reader.DoWork()
                    reader.AddToScene(vp)
                End With
            Else
                Display2DButtons()
                ' Loading as 2D also switches to hidden-lines display, and the click saves
                ' displaymode as 1.
                HiddenToolStripMenuItem.PerformClick()
                With vp
                    .Clear()
                    .AnimateCamera = dospin
                    .SetView(viewType.Top, True, dospin)
                    ' Using the ReadAutodesk translator, reads the DXF file and adds the entities to the document (assigning the work to the ViewportLayout created earlier).
                    Dim reader As Translators.ReadAutodesk
                    reader = New Translators.ReadAutodesk(dxffile)
                    reader.DoWork()
                    reader.AddToScene(vp)

                End With
            End If
            ' Waits until vp is no longer busy, so layers are read only after the scene has been
            ' filled.
            Do While vp.IsBusy
            Loop
            ' UpdateLayerListView always returns True, so the steps below run after every load
            ' that reaches this point.
            If UpdateLayerListView() = True Then
                ' Button1 on PN is enabled and PN's cursor is reset to default once the drawing is
                ' ready.
                PN.Button1.Enabled = True
                PN.Cursor = Cursors.Default
                Application.DoEvents()
                vp.ProgressBar.Visible = False
                vp.ZoomFit()
                vp.Invalidate()
                Application.DoEvents()
                StopSW("loading DXF in Eyeshot")
                ' In image mode SaveIMG is called with exitafter True, so the application exits
                ' after the image is written.
                If clsVars.imgfile <> "" Then
                    SaveIMG(clsVars.imgfile, True)
                End If

            End If
            ACADReadDone = True
        Catch ex As Exception
            clsCommon.WriteErrorLog("Open DXF - " & ex.ToString)
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Shows the entity count in a message box, then one "Mesh" message box for each Mesh entity,
    ''' walking from the last index to the first.
    ''' </summary>
    Public Sub LoopEntities()
        MsgBox("Number of Entities: " & vp.Entities.Count)
        For i = vp.Entities.Count - 1 To 0 Step -1
            If TypeOf vp.Entities(i) Is Mesh Then
                MsgBox("Mesh")

            End If
        Next
    End Sub
    ''' <summary>
    ''' Asks for a file and saves the current view. JPG is preselected and keeps the Jpeg default.
    ''' BMP and GIF change the format. PNG is handed to SaveIMG, so its white background becomes
    ''' transparent.
    ''' </summary>
    Private Sub SaveAsIMG()
        Dim myImageFormat As Imaging.ImageFormat
        Dim dlg As New SaveFileDialog()
        myImageFormat = Imaging.ImageFormat.Jpeg
        With dlg
            .InitialDirectory = "."
            .Filter = "BMP (*.bmp)|*.bmp|PNG (*.png)|*.png|JPG (*.jpg)|*.jpg|GIF (*.gif)|*.gif"
            .FilterIndex = 3
            .RestoreDirectory = True
            'Get the output file name and directory information.
            If .ShowDialog() = DialogResult.OK Then
                Select Case .FilterIndex
                    Case 1
                        myImageFormat = Imaging.ImageFormat.Bmp
                    Case 2
                        ' SaveIMG is called with its default create10files, so a ".1" marker file
                        ' is also written next to the PNG.
                        SaveIMG(.FileName, False)
                        Exit Sub
                    Case 4
                        myImageFormat = Imaging.ImageFormat.Gif
                End Select
                'Create the bitmap from the current rendering.
                vp.WriteToFileRaster(1, .FileName, myImageFormat)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes the current scene to mypath as PNG or JPG, chosen by the extension, then may end the
    ''' application. The match is case-sensitive, so ".PNG" or ".bmp" produce no image. Errors are
    ''' logged and do not stop the program.
    ''' </summary>
    Sub SaveIMG(ByVal mypath As String, ByVal exitafter As Boolean, Optional ByVal create10files As Boolean = True)
        Try
            If vp.Entities.Count > 0 Then
                clsCommon.WriteErrorLog("Creating image file " & mypath)
                Dim ext As String = Path.GetExtension(mypath)
                Select Case ext
                    Case ".png"
                        Dim myImageFormat As Imaging.ImageFormat
                        myImageFormat = Imaging.ImageFormat.Png
                        Dim mybMap As Bitmap
                        ' The PNG path renders to a bitmap and replaces pure white with
                        ' transparency. Both bitmaps are disposed after the save.
                        mybMap = vp.RenderToBitmap()
                        Dim myNewImage As Bitmap
                        myNewImage = MakeTransparent(mybMap, System.Drawing.Color.White)
                        myNewImage.Save(mypath, myImageFormat)
                        myNewImage.Dispose()
                        mybMap.Dispose()

                    Case ".jpg"
                        Dim myImageFormat As Imaging.ImageFormat
                        myImageFormat = Imaging.ImageFormat.Jpeg
                        vp.WriteToFileRaster(1, mypath, myImageFormat, False, True)
                End Select
                clsCommon.WriteErrorLog("Finished image file " & mypath)
                ' Marker files next to the image: ".1" after an image is written, ".0" when there
                ' was nothing to draw. For example, "out\A.png" gives "out\A.1". A marker left by an
                ' earlier run is overwritten.
                If create10files Then
                    Dim fpath As String = Path.ChangeExtension(mypath, ".1")
                    Using mystream As New IO.FileStream(fpath, IO.FileMode.Create, IO.FileAccess.Write)
                    End Using
                    If File.Exists(fpath) = True Then
                        clsCommon.WriteErrorLog("Finished writing " & fpath)
                    End If

                End If

            Else
                If create10files Then
                    Using mystream As New IO.FileStream(Path.ChangeExtension(mypath, ".0"), IO.FileMode.Create, IO.FileAccess.Write)
                    End Using
                End If
            End If

            ' Exit happens after any marker file has been written, including the empty-scene case,
            ' so a caller waiting for the marker sees it before the process ends.
            If (clsVars.hideui Or exitafter) Then
                If Application.MessageLoop Then
                    ' WinForms app
                    Application.Exit()
                Else
                    ' Console app
                    Environment.Exit(1)
                End If
            End If
        Catch ex As Exception
            clsCommon.WriteErrorLog(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns a new 32-bit ARGB copy of myimage in which every pixel exactly equal to mycolor
    ''' becomes fully transparent. The input is not changed, and the caller must dispose both
    ''' bitmaps.
    ''' </summary>
    Public Function MakeTransparent(ByVal myimage As Bitmap, ByVal mycolor As Color) As Bitmap
        Dim myx As Integer
        Dim myy As Integer
        Dim myWidth As Integer = myimage.Width
        Dim myHeight As Integer = myimage.Height
        Dim useFormat As Imaging.PixelFormat = Imaging.PixelFormat.Format32bppArgb
        Dim myNewImage As New Bitmap(myWidth, myHeight, useFormat)

        ' The source is drawn onto a new ARGB bitmap so the result has an alpha channel even when
        ' the source has none.
        Dim myGr As Graphics = Graphics.FromImage(myNewImage)
        myGr.DrawImage(myimage, 0, 0, myWidth, myHeight)
        myGr.Dispose()
        ' Checks each pixel with GetPixel and SetPixel, so the time grows with width times height.
        ' For example, a 1000 by 800 image needs 800,000 comparisons.
        For myx = 0 To myWidth - 1
            For myy = 0 To myHeight - 1
                If (myNewImage.GetPixel(myx, myy).ToArgb = mycolor.ToArgb) Then
                    myNewImage.SetPixel(myx, myy, Color.Transparent)
                End If
            Next
        Next
        Return myNewImage

    End Function

    ''' <summary>
    ''' Builds a RichSmooth Mesh from m's vertices and index triangles, and copies the color, color
    ''' method and layer. It reads m's members late-bound. On an exception it shows the error and
    ''' returns the mesh built so far.
    ''' </summary>
    Private Function ConverttoMesh(ByVal m As Object) As Mesh
        ' Starting with an empty Mesh means a Mesh is returned even if reading m fails right away.
        Dim mymesh As New Mesh

        Try
            Dim myNumvert As Integer = m.Vertices.Length
            Dim mynumfaces As Integer = m.Triangles.Length
            mymesh = New Mesh(myNumvert, mynumfaces, Mesh.natureType.RichSmooth)
            mymesh.Vertices = m.Vertices

            ' Each IndexTriangle becomes a SmoothTriangle with the same three vertex indices, so
            ' the vertex array can be used as it is.
            For tri As Integer = 0 To m.Triangles.Length - 1
                Dim tri2 As devDept.Geometry.IndexTriangle = m.Triangles(tri)
                mymesh.Triangles(tri) = New devDept.Geometry.SmoothTriangle(
                    tri2.V1, tri2.V2, tri2.V3
                    )
            Next
            mymesh.Color = m.Color
            mymesh.ColorMethod = m.ColorMethod
            mymesh.LayerIndex = m.LayerIndex


        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Return mymesh
    End Function

    ''' <summary>
    ''' Loads texture "&lt;name&gt;.jpg" from the archive at frmMaterials.myprm, registers it as a
    ''' material, then replaces every Mesh, Quad or Triangle entity on the clicked entity's layer
    ''' with a textured mesh.
    ''' </summary>
    Private Sub SetMaterial(ByVal mympos As System.Drawing.Point, ByVal mymatname As String)
        SevenZip.SevenZipBase.SetLibraryPath(my7zdll)
        Dim myextract As SevenZipExtractor
        Dim image1 As System.Drawing.Bitmap
        myextract = New SevenZipExtractor(frmMaterials.myprm, "ARCHIVE_PASSWORD")
        Dim memstream As New MemoryStream
        ' The archive is read into memory and no file is written. The image is built from the
        ' stream's buffer.
        myextract.ExtractFile(mymatname & ".jpg", memstream)
        myextract.Dispose()
        Dim imgstream As New MemoryStream(memstream.GetBuffer)
        image1 = New Bitmap(imgstream)
        Dim mat As New devDept.Graphics.Material(image1)
        mat.Environment = 0

        ' Removing before adding replaces any existing material of the same name instead of adding
        ' a duplicate.
        vp.Materials.Remove(mymatname)
        vp.Materials.Add(mymatname, mat)
        Dim objectindex As Integer = vp.GetEntityUnderMouseCursor(mympos, True)
        ' If no entity is under mympos the method stops here, after the material has been
        ' registered.
        If objectindex = -1 Then Exit Sub
        Dim myent As Entities.Entity = vp.Entities(objectindex)

        ' Walks backward because each replacement is appended at the end. Appended meshes sit
        ' above the current index and are never visited again, and RemoveAt does not shift entries
        ' not yet visited.
        For index As Integer = vp.Entities.Count - 1 To 0 Step -1
            Dim ent As Entities.Entity = vp.Entities(index)
            If ent.LayerIndex = myent.LayerIndex Then
                If TypeOf ent Is Mesh Then
                    Dim mm As Mesh = ent
                    Dim mymesh As Mesh = ConverttoMesh(mm)
                    mymesh.ApplyMaterial(mymatname, textureMappingType.Parametric, 0.5, 0.5)
                    vp.Entities.RemoveAt(index)
                    vp.Entities.Add(mymesh, ent.LayerIndex)
                End If
                If TypeOf ent Is Quad Then
                    Dim mm As Quad = ent
                    ' Quads and triangles are turned into meshes through their first polygon mesh
                    ' before the texture is applied. Entities of other types on the layer are left
                    ' unchanged.
                    Dim mymesh As Mesh = ConverttoMesh(mm.GetPolygonMeshes()(0))
                    mymesh.ApplyMaterial(mymatname, textureMappingType.Parametric, 0.5, 0.5)
                    vp.Entities.RemoveAt(index)
                    vp.Entities.Add(mymesh, ent.LayerIndex)
                End If
                If TypeOf ent Is Triangle Then
                    Dim mm As Triangle = ent
                    Dim mymesh As Mesh = ConverttoMesh(mm.GetPolygonMeshes()(0))
                    mymesh.ApplyMaterial(mymatname, textureMappingType.Parametric, 0.5, 0.5)
                    vp.Entities.RemoveAt(index)
                    vp.Entities.Add(mymesh, ent.LayerIndex)
                End If
            End If
        Next
        vp.Refresh()
    End Sub

    ''' <summary>
    ''' Asks for a list of part numbers, one per line, joins them with "|" the same way
    ''' ProgramStartup does, and passes them to clsXRF.GetBlock_Multi. Unlike ProgramStartup, the
    ''' form stays open.
    ''' </summary>
    Private Sub GenerateImagesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenerateImagesToolStripMenuItem.Click
        Dim frmGen As New frmGenImages

        If frmGen.ShowDialog() = DialogResult.OK Then
            Dim mypns As String = ""
            Dim mylist() As String = frmGen.TextBox2.Text.Trim().Split({vbCrLf}, StringSplitOptions.None)
            For Each mypn As String In mylist
                If mypn <> "" And mypn <> " " Then
                    mypns &= mypn & "|"
                End If
            Next
            Me.Cursor = Cursors.WaitCursor
            vp.ProgressBar.Text = "Searching XRF"
            vp.Invalidate()
            clsXRF.GetBlock_Multi(clsCommon.CleanText(mypns.TrimEnd("|")))
        End If
    End Sub

    Private Sub SaveImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveImageToolStripMenuItem.Click
        SaveAsIMG()
    End Sub


    ''' <summary>
    ''' Switches to rendered display, then applies the first selected material to the layer under
    ''' the position saved when the menu opened. It relies on the dialog having a selected item when
    ''' it returns OK.
    ''' </summary>
    Private Sub SetMaterialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetMaterialToolStripMenuItem1.Click
        Dim frmMat As New frmMaterials
        If frmMat.ShowDialog() = DialogResult.OK Then
            RenderedToolStripMenuItem.PerformClick()
            Dim mymat As String = frmMat.lvwMat.SelectedItems(0).Text
            SetMaterial(mousepos, mymat)
        End If
    End Sub
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctxMain.Opening
        ' Saves where the menu was opened so a later menu command can act on that spot.
        mousepos = Me.PointToClient(MousePosition)
    End Sub

    Private Sub ctxHidden_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctxHidden.Opening
        mousepos = Me.PointToClient(MousePosition)
        ' Set Material and Layers are disabled while the scene has no entities.
        SetMaterialToolStripMenuItem1.Enabled = True
        If vp.Entities.Count = 0 Then SetMaterialToolStripMenuItem1.Enabled = False
        If vp.Entities.Count = 0 Then
            LayersToolStripMenuItem.Enabled = False
        Else
            LayersToolStripMenuItem.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Each display-mode handler checks only its own item, sets vp.DisplayMode, saves the code that
    ''' DisplayMode() reads back, and redraws. Reflections can be changed only in rendered and
    ''' shaded modes.
    ''' </summary>
    Private Sub RenderedToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles RenderedToolStripMenuItem.Click
        ShadedToolStripMenuItem.Checked = False
        RenderedToolStripMenuItem.Checked = True
        HiddenToolStripMenuItem.Checked = False
        WireframeToolStripMenuItem.Checked = False
        ReflectionsToolStripMenuItem.Enabled = True
        FlatToolStripMenuItem.Checked = False
        vp.DisplayMode = displayType.Rendered
        My.Settings.displaymode = 2
        My.Settings.Save()


        vp.Invalidate()
    End Sub

    ''' <summary>
    ''' Shaded display saves code 3.
    ''' </summary>
    Private Sub ShadedToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles ShadedToolStripMenuItem.Click
        ShadedToolStripMenuItem.Checked = True
        RenderedToolStripMenuItem.Checked = False
        HiddenToolStripMenuItem.Checked = False
        WireframeToolStripMenuItem.Checked = False
        ReflectionsToolStripMenuItem.Enabled = True
        FlatToolStripMenuItem.Checked = False
        vp.DisplayMode = displayType.Shaded
        My.Settings.displaymode = 3
        My.Settings.Save()
        vp.Invalidate()
    End Sub

    ''' <summary>
    ''' Wireframe display saves code 4.
    ''' </summary>
    Private Sub WireframeToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles WireframeToolStripMenuItem.Click
        ShadedToolStripMenuItem.Checked = False
        RenderedToolStripMenuItem.Checked = False
        HiddenToolStripMenuItem.Checked = False
        WireframeToolStripMenuItem.Checked = True
        ReflectionsToolStripMenuItem.Enabled = False
        FlatToolStripMenuItem.Checked = False
        vp.DisplayMode = displayType.Wireframe
        My.Settings.displaymode = 4
        My.Settings.Save()
        vp.Invalidate()
    End Sub

    ''' <summary>
    ''' Hidden-lines display saves code 1. OpenDXF also clicks this for 2D drawings.
    ''' </summary>
    Private Sub HiddenToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles HiddenToolStripMenuItem.Click
        ShadedToolStripMenuItem.Checked = False
        RenderedToolStripMenuItem.Checked = False
        HiddenToolStripMenuItem.Checked = True
        WireframeToolStripMenuItem.Checked = False
        ReflectionsToolStripMenuItem.Enabled = False
        FlatToolStripMenuItem.Checked = False
        vp.DisplayMode = displayType.HiddenLines
        My.Settings.displaymode = 1
        My.Settings.Save()
        vp.Invalidate()
    End Sub

    ''' <summary>
    ''' Flat display saves code 5.
    ''' </summary>
    Private Sub FlatToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FlatToolStripMenuItem.Click
        ShadedToolStripMenuItem.Checked = False
        RenderedToolStripMenuItem.Checked = False
        HiddenToolStripMenuItem.Checked = False
        WireframeToolStripMenuItem.Checked = False
        ReflectionsToolStripMenuItem.Enabled = False
        FlatToolStripMenuItem.Checked = True
        vp.DisplayMode = displayType.Flat
        My.Settings.displaymode = 5
        My.Settings.Save()
        vp.Invalidate()
    End Sub

    ''' <summary>
    ''' Passes the two text fields from a new PN dialog to clsXRF.GetBlock when the dialog returns
    ''' OK.
    ''' </summary>
    Private Sub OpenPartNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenByPartNumberToolStripMenuItem.Click
        Dim frmPN As New PN
        If frmPN.ShowDialog() = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            vp.ProgressBar.Text = "Searching XRF"
            vp.Invalidate()
            clsXRF.GetBlock(frmPN.txtEnt.Text, frmPN.txtPN.Text)
        End If

    End Sub

    ''' <summary>
    ''' Same switching as ReflectionMode, driven by the menu item's state, and the result is saved
    ''' so ReflectionMode restores it at the next start.
    ''' </summary>
    Private Sub ReflectionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReflectionsToolStripMenuItem.Click
        If ReflectionsToolStripMenuItem.CheckState = CheckState.Checked Then
            ReflectionsToolStripMenuItem.Checked = True
            With vp
                .Rendered.PlanarReflections = True
                .Shaded.ShadowMode = devDept.Graphics.shadowType.Planar
            End With
        Else
            ReflectionsToolStripMenuItem.Checked = False
            With vp
                .Rendered.PlanarReflections = False
                .Shaded.ShadowMode = devDept.Graphics.shadowType.None
            End With
        End If
        My.Settings.displayreflection = ReflectionsToolStripMenuItem.Checked
        My.Settings.Save()
        vp.Invalidate()

    End Sub

    Private Sub GreyScaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GreyScaleToolStripMenuItem.Click
        ' Turning greyscale on is refused in hidden-lines mode; the check is cleared and the
        ' setting is not saved. Turning it off works in every mode.
        If vp.DisplayMode = displayType.HiddenLines AndAlso GreyScaleToolStripMenuItem.Checked Then
            GreyScaleToolStripMenuItem.CheckState = CheckState.Unchecked
            Exit Sub
        End If
        ' Saves every layer color before painting it gray. Turning greyscale off reads those saved
        ' colors back by index, so the layers must not change in between.
        If GreyScaleToolStripMenuItem.CheckState = CheckState.Checked Then
            GreyScaleToolStripMenuItem.Checked = True

            ReDim greyscale_lyrs(vp.Layers.Count)
            Dim i As Integer
            For i = 0 To vp.Layers.Count - 1
                Dim lyr As Layer = vp.Layers.Item(i)
                greyscale_lyrs(i) = lyr.Color.ToArgb()
                lyr.Color = Color.Gray
            Next

        Else
            GreyScaleToolStripMenuItem.Checked = False

            Dim i As Integer
            For i = 0 To vp.Layers.Count - 1
                Dim lyr As Layer = vp.Layers.Item(i)
                lyr.Color = Color.FromArgb(greyscale_lyrs(i))
            Next
            ' Clearing the array tells UpdateLayerListView that there are no saved colors to
            ' restore.
            greyscale_lyrs = Nothing

        End If
        My.Settings.displaygreyscale = GreyScaleToolStripMenuItem.Checked
        My.Settings.Save()
        vp.Invalidate()
    End Sub


    ''' <summary>
    ''' Reloads the known 3D file as 3D and records the choice in clsVars.is3d. Nothing happens when
    ''' no 3D file name is set.
    ''' </summary>
    Private Sub DToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DToolStripMenuItem.Click
        If clsVars.my3dfile <> "" Then
            clsVars.is3d = True
            OpenDXF(clsVars.my3dfile, True)
        End If
    End Sub

    ''' <summary>
    ''' Reloads the known 2D file as 2D, the same way as the 3D handler.
    ''' </summary>
    Private Sub DToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DToolStripMenuItem1.Click
        If clsVars.my2dfile <> "" Then
            clsVars.is3d = False
            OpenDXF(clsVars.my2dfile, False)
        End If
    End Sub

    Private Sub EnableHardwareAccelerationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnableHardwareAccelerationToolStripMenuItem.Click
        ' HardwareACC reads the item's state, and that state is then saved.
        HardwareACC()
        My.Settings.hardwareacc = EnableHardwareAccelerationToolStripMenuItem.Checked
        My.Settings.Save()
        vp.Invalidate()
    End Sub

    Private Sub OpenLogFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenLogFileToolStripMenuItem.Click
        ' Opens a log file in a fixed subfolder of the roaming application-data folder with its
        ' default program.
        System.Diagnostics.Process.Start(String.Format("{0}\LanleVel\CatalogReader\Part_Preview_Error_Log.txt", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)))
    End Sub

    Private Sub InfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InfoToolStripMenuItem.Click
        Dim frmI As New frmPartInfo
        frmI.ShowDialog()
    End Sub

    Private Sub OpenCatalogReadLogFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenCatalogReadLogFileToolStripMenuItem.Click
        System.Diagnostics.Process.Start(String.Format("{0}\LanleVel\CatalogReader\CatalogReader_Log.txt", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)))
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem1.Click
        Me.Close()
    End Sub

    Private Sub OpenByFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenByFileToolStripMenuItem.Click
        Dim myOpenFile As New OpenFileDialog
        myOpenFile.Filter = "DXF File (*.dxf)|*.dxf|DWG File (*.dwg)|*.dwg|All files (*.*)|*.*"
        If myOpenFile.ShowDialog() = DialogResult.OK Then
            ' A chosen file, DWG included, is always loaded as 3D.
            OpenDXF(myOpenFile.FileName, True)

        End If

    End Sub

    ''' <summary>
    ''' When the window is not detached, move commands from the system menu and title-bar drags are
    ''' dropped without reaching the base handler, so the window stays where it is. All other
    ''' messages pass through.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_MOVE As Integer = &HF010
        Const HTCAPTION As Integer = 2

        ' Hook into move window context menu and see if detached.
        If (m.Msg = WM_SYSCOMMAND) AndAlso (m.WParam.ToInt32 = SC_MOVE) Then
            If detachpreview = False Then
                Exit Sub
            End If
        End If
        ' Hook into title bar and see if detached.
        If (m.Msg = &HA1) AndAlso (m.WParam.ToInt32 = HTCAPTION) Then
            If detachpreview = False Then
                Exit Sub
            End If
        End If

        MyBase.WndProc(m)
    End Sub


    Private Declare Function SetForegroundWindow Lib "user32" _
       (ByVal hWnd As IntPtr) As Integer


    ''' <summary>
    ''' Toggles on the menu text. Detaching stops both timers and allows maximize and minimize.
    ''' Attaching restores the fixed height and width, restarts the timers and refits the view. Both
    ''' states are saved.
    ''' </summary>
    Private Sub DetachWindowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetachWindowToolStripMenuItem.Click
        If DetachWindowToolStripMenuItem.Text = "Detach Window" Then
            DetachWindowToolStripMenuItem.Text = "Attach Window"
            detachpreview = True
            My.Settings.detached = True
            My.Settings.Save()
            tmrFollow.Stop()
            tmrFind.Stop()
            Me.MaximizeBox = True
            Me.MinimizeBox = True
            Me.FormBorderStyle = FormBorderStyle.Sizable
        Else
            DetachWindowToolStripMenuItem.Text = "Detach Window"
            Me.Height = 506
            Me.Width = 330
            detachpreview = False
            My.Settings.detached = False
            My.Settings.Save()
            tmrFollow.Start()
            tmrFind.Start()
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.FormBorderStyle = FormBorderStyle.Sizable
            vp.ZoomFit()
            Application.DoEvents()

        End If

        ' In both states the window can grow at most to the primary screen's bounds.
        Dim w As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim h As Integer = Screen.PrimaryScreen.Bounds.Height
        Me.MaximumSize = New Size(w, h)

    End Sub

    Private Sub tmrFollow_Tick(sender As Object, e As EventArgs) Handles tmrFollow.Tick
        ' Calls clsFindWinvb.FollowCatReader on every tick while the window is attached.
        clsFindWinvb.FollowCatReader()
    End Sub

    Private Sub tmrFind_Tick(sender As Object, e As EventArgs) Handles tmrFind.Tick
        ' Calls clsFindWinvb.FindCatReader on every tick while the window is attached.
        clsFindWinvb.FindCatReader()
    End Sub

    ''' <summary>
    ''' Starts a fresh timing only when stopwatch logging is on and the UI is shown. StopSW checks
    ''' the same condition, so they run as a pair.
    ''' </summary>
    Public Shared Sub StartSW()
        If My.Settings.stopwatch = True And clsVars.hideui = False Then
            mysw = New Stopwatch
            mysw.Start()
        End If
    End Sub

    ''' <summary>
    ''' Appends one line to the stopwatch log in clsVars.logPath. For example, part "X1" after 152.3
    ''' ms gives "X1 ---- 152.3 milliseconds loading DXF in Eyeshot". Write errors are shown in a
    ''' message box.
    ''' </summary>
    Public Shared Sub StopSW(myevent As String)
        If My.Settings.stopwatch = True And clsVars.hideui = False Then
            mysw.Stop()
            Try
                Dim sPath As String = clsVars.logPath & "\Part_Preview_Stopwatch_Log.txt"
                Dim oStreamWriter As New StreamWriter(sPath, True)
                Using (oStreamWriter)
                    oStreamWriter.Write(clsVars.mypn & " ---- " & mysw.Elapsed.TotalMilliseconds & " milliseconds " & myevent & vbCrLf)
                End Using
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Copies the item's state into its Checked value and saves it as the stopwatch setting.
    ''' </summary>
    Private Sub EnableStopwatchToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnableStopwatchToolStripMenuItem.Click
        Dim myvalue As Boolean = False
        If EnableStopwatchToolStripMenuItem.CheckState = CheckState.Checked Then
            myvalue = True
        End If
        EnableStopwatchToolStripMenuItem.Checked = myvalue
        My.Settings.stopwatch = EnableStopwatchToolStripMenuItem.Checked
        My.Settings.Save()

    End Sub

    ''' <summary>
    ''' Starts an external request program. Empty manufacturer, catalog or part values become "???".
    ''' When all three are unknown no arguments are passed. Otherwise only the part number is
    ''' quoted, so manufacturer "ABC", catalog "???" and part "12 34" give: /partpreview ABC ??? "12
    ''' 34".
    ''' </summary>
    Private Sub SymbolChangeRequestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SymbolChangeRequestToolStripMenuItem.Click
        Try
            Dim mymfg As String = clsVars.mymfg
            Dim mypn As String = clsVars.mypn
            Dim mycat As String = clsVars.mycat
            If mymfg = "" Then mymfg = "???"
            If mycat = "" Then mycat = "???"
            If mypn = "" Then mypn = "???"
            If mymfg = "???" And mycat = "???" And mypn = "???" Then
                System.Diagnostics.Process.Start("PMSymReq.exe")
                Exit Sub
            End If
            System.Diagnostics.Process.Start("PMSymReq.exe", "/partpreview " & mymfg & " " & mycat & " """ & mypn & """")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Exports the scene through the WriteWebGL translator, run by vp.DoWork, and then opens the
    ''' saved HTML file with its default program.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Dim myExportToWebGl As New SaveFileDialog
        myExportToWebGl.Filter = "HTML File (*.html)|*.html|All files (*.*)|*.*"
        If myExportToWebGl.ShowDialog() = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Dim customWriteWebGL As New Translators.WriteWebGL(vp, myExportToWebGl.FileName)
            vp.DoWork(customWriteWebGL)
            System.Diagnostics.Process.Start(myExportToWebGl.FileName)
            Me.Cursor = Cursors.Default
        End If

    End Sub
End Class
