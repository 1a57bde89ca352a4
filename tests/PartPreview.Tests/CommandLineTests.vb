''' <summary>
''' Runs PartPreview.exe under mono with command-line requests and checks the images, marker files
''' and window placement that follow, plus one in-process run of the image generation dialog.
''' TwoParts builds each test's part data, which is disposed at the end so the pointer file is
''' restored. Run starts an instance without waiting; tests then wait on the process, or poll for a
''' window title with Pump and FindWindow. A later instance started with IMG or EXIT is expected to
''' act on the one already running.
''' </summary>
Public Class CommandLineTests
    Private Shared ReadOnly Images As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "LanleVel", "ProjectSpec4", "images")

    ''' <summary>
    ''' P1's symbols go in PACME2 and PACME3, P2's in QACME2 and QACME3. Old P1 and P2 images are
    ''' deleted so an existence check only passes for files this test made; the caller disposes the
    ''' result.
    ''' </summary>
    Private Shared Function TwoParts() As PartData
        Dim data As New PartData
        data.AddPsm("PACME2.PSM", "P1_2D:1")
        data.AddPsm("PACME3.PSM", "P1_3D:3")
        data.AddPsm("QACME2.PSM", "Q2_2D:1")
        data.AddPsm("QACME3.PSM", "Q2_3D:2")
        ' Created first because File.Delete throws when the folder itself is missing, while a
        ' missing file in an existing folder is no error.
        Directory.CreateDirectory(Images)
        For Each pn In {"P1", "P2"}
            IO.File.Delete(Path.Combine(Images, pn & ".png"))
        Next
        Return data
    End Function

    ''' <summary>Starts PartPreview.exe with mono from the program's folder, as a user would.</summary>
    Private Shared Function Run(ParamArray args() As String) As Process
        ' Every argument is quoted, so a path with spaces or a multi-line part list stays one
        ' argument; the caller waits on the process and disposes it.
        Return Process.Start(New ProcessStartInfo("mono", "PartPreview.exe " & String.Join(" ", args.Select(Function(a) """" & a & """"))) With {
            .UseShellExecute = False, .WorkingDirectory = Application.StartupPath})
    End Function

    ''' <summary>The rectangle of the first top-level window whose title holds the text, through
    ''' the program's own window calls; Nothing when there is none.</summary>
    Private Shared Function FindWindow(title As String) As clsFindWinvb.RECT?
        Dim found As clsFindWinvb.RECT? = Nothing
        ' Returning False stops the enumeration at the first title that contains the text, so
        ' found holds that window's rectangle.
        clsFindWinvb.EnumWindows(Function(hwnd, l)
                                     Dim text As New Text.StringBuilder(256)
                                     clsFindWinvb.GetWindowText(New IntPtr(hwnd), text, text.Capacity)
                                     If Not text.ToString().Contains(title) Then Return True
                                     Dim r As New clsFindWinvb.RECT
                                     clsFindWinvb.GetWindowRect(hwnd, r)
                                     found = r
                                     Return False
                                 End Function, 0)
        Return found
    End Function

    <Fact>
    Public Sub HiddenExportWritesTheImageAndMarker()
        Using data = TwoParts()
            Dim folder As String = TempFolder("export")
            ' The second export to the same path finds the marker of the first and ends too.
            For Each attempt In {1, 2}
                Using p = Run("PN", "ACME", "P1", "IMG", Path.Combine(folder, "P1.png"))
                    Assert.True(p.WaitForExit(60000))
                End Using
            Next
            Assert.True(IO.File.Exists(Path.Combine(folder, "P1.png")))
            ' The marker takes the image's base name with extension 1, the same pair SaveIMG
            ' writes in ViewportTests.
            Assert.True(IO.File.Exists(Path.Combine(folder, "P1.1")))
            ' P9 has no row in ACME's cross reference, so no image can be made; the window is
            ' awaited for up to 8 seconds, then a separate EXIT run must end the process.
            Using p = Run("PN", "ACME", "P9", "IMG", Path.Combine(folder, "P9.png"))
                Pump(8000, Function() FindWindow("Part Preview").HasValue)
                Run("EXIT").WaitForExit(30000)
                Assert.True(p.WaitForExit(30000))
            End Using
            Assert.Empty(Directory.GetFiles(folder, "P9.*"))
        End Using
    End Sub

    <Fact>
    Public Sub BatchWritesEachPartsImage()
        Using data = TwoParts()
            ' PNS takes one manufacturer;part pair per line, and the space-only line between them
            ' must not stop the batch.
            Using p = Run("PNS", "ACME;P1" & vbCrLf & " " & vbCrLf & "ACME;P2")
                Assert.True(p.WaitForExit(90000))
            End Using
            Assert.True(IO.File.Exists(Path.Combine(Images, "P1.png")))
            Assert.True(IO.File.Exists(Path.Combine(Images, "P2.png")))
        End Using
    End Sub

    <Fact>
    Public Sub DocksBesideTheCatalogReaderAndTakesLaterRequests()
        Using data = TwoParts(), reader As Process = Process.Start(New ProcessStartInfo("mono", "CatalogReader.exe") With {.UseShellExecute = False, .WorkingDirectory = Application.StartupPath})
            Try
                Pump(15000, Function() FindWindow("Catalog Reader").HasValue)
                Dim r As clsFindWinvb.RECT = FindWindow("Catalog Reader").Value
                Using preview = Run("PN", "ACME", "P1")
                    ' Docked means the left edge sits 5 pixels inside the reader's right edge, at
                    ' the reader's top: a reader ending at x = 400 puts the preview at 395.
                    Pump(30000, Function() FindWindow("Part Preview").HasValue AndAlso FindWindow("Part Preview").Value.Left = r.Right - 5)
                    Dim docked As clsFindWinvb.RECT = FindWindow("Part Preview").Value
                    Assert.Equal(r.Right - 5, docked.Left)
                    Assert.Equal(r.Top, docked.Top)
                    Dim image As String = Path.Combine(TempFolder("img"), "later.png")
                    ' IMG with only a path, sent while the preview is open, must produce that file
                    ' within 15 seconds.
                    Run("IMG", image).WaitForExit(30000)
                    Pump(15000, Function() IO.File.Exists(image))
                    Assert.True(IO.File.Exists(image))
                    Run("EXIT").WaitForExit(30000)
                    Assert.True(preview.WaitForExit(30000))
                End Using
            Finally
                reader.Kill()
            End Try
            ' A part with nothing to extract: under Mono, a load that ends after the exit would run
            ' DoEvents, which takes the quit message from the main loop.
            Using alone = Run("PN", "ACME", "P9")
                ' No EXIT is sent here, so this run has to end by itself within 60 seconds.
                Assert.True(alone.WaitForExit(60000))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub GenerateImagesLoadsASifAndMakesTheImages()
        Using data = TwoParts()
            Dim form = StartMain(Sub(s)
                                     s.lastpn2 = ""
                                     s.display3d = True
                                 End Sub)
            Dim sif As String = Path.Combine(TempFolder("sif"), "list.sif")
            IO.File.WriteAllLines(sif, {"PN=P1", "EC=ACME", "PN=P2", "QTY=1", "EC=ACME"})
            Dim listed As String = ""
            ' The file dialog opened by Button2 is modal, so a second timer is armed before the
            ' click; it ticks inside that dialog's loop, puts the path in the empty combo box and
            ' presses Open, and PerformClick returns with TextBox2 filled.
            WhenShown(Of frmGenImages)(Sub(dialog)
                                           WhenShown(Of Form)(Sub(files)
                                                                  files.Controls.OfType(Of ComboBox)().First(Function(c) c.Text = "").Text = sif
                                                                  files.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                                              End Sub, "Open")
                                           dialog.Button2.PerformClick()
                                           listed = dialog.TextBox2.Text
                                           ' A line holding one space goes between entries; the
                                           ' saved lastpn2 and the two images show such lines are
                                           ' skipped.
                                           dialog.TextBox2.Text = listed.Replace(vbCrLf, vbCrLf & " " & vbCrLf)
                                           dialog.Button1.PerformClick()
                                       End Sub)
            ' The click shows frmGenImages modally, so it returns only after the dialog's actions
            ' have run and it has closed.
            form.GenerateImagesToolStripMenuItem.PerformClick()
            Assert.Equal("ACME;P1" & vbCrLf & "ACME;P2" & vbCrLf, listed)
            Assert.Equal("ACME;P1|ACME;P2|", PartPreview.My.MySettingsProperty.Settings.lastpn2)
            Assert.True(IO.File.Exists(Path.Combine(Images, "P1.png")))
            Assert.True(IO.File.Exists(Path.Combine(Images, "P2.png")))
        End Using
    End Sub
End Class
