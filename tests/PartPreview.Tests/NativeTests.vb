Imports PartPreview.My

''' <summary>
''' Calls the program's shared classes directly: opening parts from PSM archives through clsXRF,
''' reading INI files, placing the main form beside a Catalog Reader window, and the error log's
''' size limit. Results are read back from clsVars, the viewport, the progress bar text and the log
''' file.
''' </summary>
Public Class NativeTests
    ''' <summary>
    ''' mypn is set before GetBlock starts the load; the loop pumps messages until the shared
    ''' ACADReadDone flag is set or 20 seconds pass, then counts entities.
    ''' </summary>
    Private Shared Function Open(form As frmMain, mfg As String, pn As String) As Integer
        clsVars.mypn = pn
        clsXRF.GetBlock(mfg, pn)
        Pump(20000, Function() frmMain.ACADReadDone)
        Return form.vp.Entities.Count
    End Function

    <Fact>
    Public Sub OpenAPartExtractsAndShowsItsDrawing()
        Using data As New PartData
            data.AddPsm("PACME2.PSM", "P1_2D:2")
            data.AddPsm("PACME3.PSM", "P1_3D:3")
            ' Holds a 7-line P1_3D; the count of 3 below shows the copy from PACME3 is the one
            ' opened.
            data.AddPsm("PAMSMT3.PSM", "P1_3D:7")
            Dim form = StartMain(Sub(s) s.display3d = True)
            Assert.Equal(3, Open(form, "ACME", "P1"))
            Assert.True(clsVars.is3d)
            Assert.True(IO.File.Exists(clsVars.my3dfile))
            Assert.Equal("CatA", clsVars.mycat)
            form.DToolStripMenuItem1.PerformClick()
            Assert.Equal(2, form.vp.Entities.Count)

            ' P2's symbols belong in QACME archives, none made here, so nothing loads and the log
            ' names both archives tried.
            Assert.Equal(0, Open(form, "ACME", "P2"))
            Assert.Contains("QACME2.PSM or ", ReadLog())
            Assert.Contains("QAMSMT2.PSM is missing.", ReadLog())

            Assert.Equal(0, Open(form, "ACME", "P9"))
            Assert.Equal("P9 not found in XRF", form.vp.ProgressBar.Text)
        End Using
        Using data As New PartData(symbolsPath:=False)
            ' The pointer file now has an empty symbols path, which GetPointers reports in the
            ' log.
            clsVars.GetPointers()
            Assert.Contains("is missing a path for symbols.", ReadLog())
        End Using
    End Sub

    <Fact>
    Public Sub ReadIniFollowsTheWindowsRules()
        Dim ini As String = Path.Combine(TempFolder("ini"), "a.ini")
        ' Section and key names match without regard to case, spaces round key and value are
        ' trimmed, a key in another section is not taken, and the 300-character value comes back
        ' as 255.
        IO.File.WriteAllText(ini, "[Other]" & vbCrLf & "Path=no" & vbCrLf & "[Paths]" & vbCrLf & " path = C:\x " & vbCrLf & "Long=" & New String("v"c, 300) & vbCrLf)
        Dim windowsPath As String = ini.Replace("/", "\")
        Assert.Equal("C:\x", clsCommon.ReadINI(windowsPath, "PATHS", "PATH", "d"))
        Assert.Equal("d", clsCommon.ReadINI(windowsPath, "Paths", "None", "d"))
        Assert.Equal("d", clsCommon.ReadINI(windowsPath, "None", "Path", "d"))
        Assert.Equal("d", clsCommon.ReadINI(windowsPath & "x", "Paths", "Path", "d"))
        Assert.Equal(255, clsCommon.ReadINI(windowsPath, "Paths", "Long", "").Length)
    End Sub

    <Fact>
    Public Sub FollowsTheCatalogReaderOrFallsBackToAFreeWindow()
        Dim form = StartMain()
        ' With no Catalog Reader window the handle is -1, and following it detaches the form.
        clsFindWinvb.FindCatReader()
        Assert.Equal(-1, clsFindWinvb.myWinHandle)
        clsFindWinvb.FollowCatReader()
        Assert.Equal(FormBorderStyle.Sizable, form.FormBorderStyle)
        Assert.Equal("Attach Window", form.DetachWindowToolStripMenuItem.Text)
        Assert.True(frmMain.detachpreview)

        Using reader As New Form With {.Text = "Catalog Reader", .StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(100, 80, 300, 600)}
            reader.Show()
            Pump(500)
            clsFindWinvb.FindCatReader()
            Assert.NotEqual(-1, clsFindWinvb.myWinHandle)
            Dim r As New clsFindWinvb.RECT
            clsFindWinvb.GetWindowRect(clsFindWinvb.myWinHandle, r)
            Assert.True(r.Bottom > r.Top)
            clsFindWinvb.FollowCatReader()
            ' Following puts the form 5 pixels inside the reader's right edge at its top and 7
            ' pixels taller: a reader 600 high gives 607.
            Assert.Equal(New Point(r.Right - 5, r.Top), form.Location)
            Assert.Equal(r.Bottom - r.Top + 7, form.Height)
            Assert.True(clsFindWinvb.foundcatreader)
        End Using
    End Sub

    <Fact>
    Public Sub ErrorLogAppendsAndStartsAgainPastOneMegabyte()
        clsVars.logPath = TempFolder("log")
        clsCommon.WriteErrorLog("first")
        clsCommon.WriteErrorLog("second")
        Assert.Equal(2, ReadLog().Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Length)
        ' 1100 KB pushes the log past 1 MB, so the next write starts a fresh log holding only
        ' third.
        IO.File.AppendAllText(Path.Combine(clsVars.logPath, "Part_Preview_Error_Log.txt"), New String("x"c, 1100 * 1024))
        clsCommon.WriteErrorLog("third")
        Assert.EndsWith(" ---- third" & vbCrLf, ReadLog())
        Assert.DoesNotContain("first", ReadLog())
        ' A log past 1 MB that can't be deleted (made immutable, which holds for root too) is
        ' left as it is.
        Dim log As String = Path.Combine(clsVars.logPath, "Part_Preview_Error_Log.txt")
        IO.File.AppendAllText(log, New String("x"c, 1100 * 1024))
        ' The immutable flag stops the oversized log from being deleted; WriteErrorLog must not
        ' throw and third stays. Finally clears the flag so TempFolder can remove the folder
        ' later.
        Process.Start("chattr", "+i """ & log & """").WaitForExit()
        Try
            clsCommon.WriteErrorLog("fourth")
        Finally
            Process.Start("chattr", "-i """ & log & """").WaitForExit()
        End Try
        Assert.Contains(" ---- third", ReadLog())
    End Sub
End Class
