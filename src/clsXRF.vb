' Looks up a manufacturer and part number through the cross-reference call and, on a hit, extracts
' 2D and 3D DXF drawings from archive files on a BackgroundWorker before opening one in the
' viewport. GetBlock handles a single part, while GetBlock_Multi loops over several and saves each
' rendered drawing as a PNG. StartPSMExtract packs four archive paths into one semicolon-separated
' argument. ExtractPSM_DoWork unpacks it and fills the temp folders, and
' ExtractPSM_RunWorkerCompleted opens the 3D or 2D file according to the display3d setting. The
' ExtractPSM field, the frmMain.ACADReadDone flag and the shared path fields tie these steps
' together.
Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics

Public Class clsXRF

    ''' <summary>
    ''' Replaced by each StartPSMExtract call, and DoWork reports progress through this field, so it
    ''' must refer to the worker that is currently running.
    ''' </summary>
    Public Shared ExtractPSM As BackgroundWorker

    ''' <summary>
    ''' Called with an archive path, a DXF file name, the 7-Zip DLL path and a target folder, in
    ''' that order.
    ''' </summary>
    <DllImport("psClient7z.dll", EntryPoint:="PSClient7zDotNET", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, CallingConvention:=CallingConvention.Cdecl)>
    Private Shared Function PSClient7z( _
            ByVal FullPathArchive As String, _
            ByVal dxf2dFileName As String, _
            ByVal sevenZipDllFullPath As String, _
            ByVal ExportPath As String) As Integer
    End Function

    Public Shared Sub GetBlock(ByVal mfg As String, ByVal mypn As String)
        Try
            ' Pending viewport work is cancelled before a new lookup begins.
            frmMain.vp.CancelWork()

            GetPointers()

            ' Only a return value of 1 counts as a hit; any other value clears the viewport and
            ' shows a not-found message instead.
            Dim xrf_flag As Integer = psCommon.LookupCrossRefNoOptDlg32.CrossRef(mfg, mypn, "")
            If xrf_flag = 1 Then
                GetFilenames(mfg)
                frmMain.StartSW()
                ' Extraction runs asynchronously, so GetBlock returns before the drawing has been
                ' opened.
                StartPSMExtract()
            Else
                With frmMain.vp
                    .Clear()
                    .ProgressBar.Visible = True
                    .ProgressBar.Text = clsVars.mypn & " not found in XRF"
                    .ProgressBar.Value = 0
                    .Invalidate()
                    imgfile = ""
                End With
            End If
        Catch ex As Exception
            WriteErrorLog("Get Block - " & ex.ToString)
        End Try
    End Sub

    Public Shared Sub GetBlock_Multi(ByVal mypns As String)
        Try
            frmMain.vp.CancelWork()

            GetPointers()

            ' Entries are separated by '|' and each has the form 'mfg;partnumber', so
            ' 'M1;ABC123|M2;DEF456' gives two lookups. Empty entries, such as one left by a
            ' trailing '|', are skipped.
            Dim blocks As String() = mypns.Split("|")

            For Each block_data As String In blocks
                If block_data <> "" Then
                    ' An entry without ';' puts index 1 out of range, and the exception lands in
                    ' the outer Catch, which stops the rest of the list.
                    Dim block_details As String() = block_data.Split(";")
                    Dim mfg As String = block_details(0)
                    Dim block_pn As String = block_details(1)

                    Dim xrf_flag As Integer = psCommon.LookupCrossRefNoOptDlg32.CrossRef(mfg, block_pn, "")
                    If xrf_flag = 1 Then
                        GetFilenames(mfg)
                        frmMain.StartSW()
                        StartPSMExtract()

                        ' Pumps the message loop until ACADReadDone turns True. StartPSMExtract
                        ' has just set it to False, so each image is saved only after its own
                        ' drawing is read. DoEvents lets the worker's progress and completion
                        ' events run on this thread while it waits.
                        Do Until frmMain.ACADReadDone
                            Application.DoEvents()
                        Loop

                        Dim programdata As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
                        ' For example, part ABC123 is saved as
                        ' ...\LanleVel\ProjectSpec4\images\ABC123.png under the common application
                        ' data folder.
                        Dim exportfilename As String = Path.Combine(programdata, "LanleVel", "ProjectSpec4", "images", block_pn & ".png")
                        frmMain.SaveIMG(exportfilename, False, False)

                    Else
                        With frmMain.vp
                            .Clear()
                            .ProgressBar.Visible = True
                            .ProgressBar.Text = block_pn & " not found in XRF"
                            .ProgressBar.Value = 0
                            .Invalidate()
                            imgfile = ""
                        End With
                    End If
                End If
            Next

        Catch ex As Exception
            WriteErrorLog("Get Block - " & ex.ToString)
        End Try
    End Sub

    Public Shared Sub StartPSMExtract()
        Try
            ' Reset before the worker starts so the wait loop in GetBlock_Multi does not see the
            ' previous block's True.
            frmMain.ACADReadDone = False

            ExtractPSM = New BackgroundWorker()
            ExtractPSM.WorkerReportsProgress = True

            ' Configure the background worker.
            AddHandler ExtractPSM.DoWork, AddressOf ExtractPSM_DoWork
            AddHandler ExtractPSM.RunWorkerCompleted, AddressOf ExtractPSM_RunWorkerCompleted
            AddHandler ExtractPSM.ProgressChanged, AddressOf ExtractPSM_RunWorkerProgress
            ' Field order matters because DoWork reads index 0 as the 2D archive, 1 as 3D, 2 as
            ' the alternate 2D and 3 as the alternate 3D.
            ExtractPSM.RunWorkerAsync(String.Format("{0};{1};{2};{3}", my2dpsm, my3dpsm, my2dpsm_new, my3dpsm_new))
        Catch ex As Exception
            WriteErrorLog("Start PSM Extract - " & ex.ToString)
        End Try
    End Sub

    Public Shared Sub ExtractPSM_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim itemlist = e.Argument.ToString().Split(";")

            Dim mypsm2dalt As String = itemlist(2)
            Dim mypsm2d As String = itemlist(0)
            Dim mypsm3dalt As String = itemlist(3)
            Dim mypsm3d As String = itemlist(1)

            ' Leaving here extracts nothing, but RunWorkerCompleted still fires and tries to open
            ' the DXF.
            If Not File.Exists(my7zdll) Then
                WriteErrorLog(my7zdll & " missing")
                Exit Sub
            End If

            If Not Directory.Exists(mydirname3d) Then
                WriteErrorLog("Creating temp folder at " & mydirname3d)
                Try
                    Directory.CreateDirectory(mydirname3d)
                Catch ex As Exception
                    WriteErrorLog("Creating temp folder - " & ex.ToString)
                End Try
            End If

            If Not Directory.Exists(mydirname2d) Then
                WriteErrorLog("Creating temp folder at " & mydirname2d)
                Try
                    Directory.CreateDirectory(mydirname2d)
                Catch ex As Exception
                    WriteErrorLog("Creating temp folder - " & ex.ToString)
                End Try
            End If

            ' Extraction is skipped when the DXF already sits in the temp folder, so repeat
            ' lookups reuse it until DelTempFiles removes it. The alternate archive is tried
            ' before the original, and if neither exists only a log entry is written.
            If Not File.Exists(mydirname2d & "\" & my2ddxf) Then
                ' The percentage is fixed at 100; only the message text distinguishes the steps.
                ExtractPSM.ReportProgress(100, "Extracting 2D PSM")
                If File.Exists(mypsm2dalt) Then
                    PSClient7z(mypsm2dalt, my2ddxf, my7zdll, mydirname2d)
                Else
                    If File.Exists(mypsm2d) Then
                        PSClient7z(mypsm2d, my2ddxf, my7zdll, mydirname2d)
                    Else
                        WriteErrorLog(String.Format("{0} or {1} is missing.", mypsm2dalt, mypsm2d))
                    End If
                End If
            End If

            If Not File.Exists(mydirname3d & "\" & my3ddxf) Then
                ExtractPSM.ReportProgress(100, "Extracting 3D PSM")
                If File.Exists(mypsm3dalt) Then
                    PSClient7z(mypsm3dalt, my3ddxf, my7zdll, mydirname3d)
                Else
                    If File.Exists(mypsm3d) Then
                        PSClient7z(mypsm3d, my3ddxf, my7zdll, mydirname3d)
                    Else
                        WriteErrorLog(String.Format("{0} or {1} is missing.", mypsm3dalt, mypsm3d))
                    End If
                End If
            End If

        Catch ex As Exception
            WriteErrorLog("Error retrieving DXF - " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the thread that started the worker. It stops the extraction stopwatch, then restarts
    ''' it to time the opening of the drawing.
    ''' </summary>
    Public Shared Sub ExtractPSM_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        frmMain.StopSW("extracting DXF from PSM")
        frmMain.StartSW()

        If My.Settings.display3d = True Then
            is3d = True
            frmMain.OpenDXF(my3dfile, True)
        Else
            is3d = False
            frmMain.OpenDXF(my2dfile, False)
        End If
    End Sub

    Public Shared Sub ExtractPSM_RunWorkerProgress(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)
        With frmMain.vp
            .ProgressBar.Visible = True
            .ProgressBar.Text = e.UserState.ToString
            .ProgressBar.Value = e.ProgressPercentage
            .Invalidate()
        End With
    End Sub

    Public Shared Sub DelTempFiles()
        Try
            Dim di2d As New DirectoryInfo(mydirname2d)
            Dim di3d As New DirectoryInfo(mydirname3d)

            ' Only files directly inside the folders are deleted. If the 2D folder is missing,
            ' GetFiles throws, the exception is logged and the 3D folder is left untouched.
            For Each file2d In di2d.GetFiles
                file2d.Delete()
            Next

            For Each file3d In di3d.GetFiles
                file3d.Delete()
            Next
        Catch ex As Exception
            WriteErrorLog("Error deleting temp files - " & ex.ToString)
        End Try
    End Sub

End Class
