' Test helpers: the program's default form instance, a message pump and data made by the tests.
Imports PartPreview.My

Friend Module Helpers
    Public ReadOnly Property Main As frmMain
        Get
            Return MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>A fresh log folder and a form created and shown through My.Forms, as the
    ''' program's start does.</summary>
    Public Function StartMain(Optional settings As Action(Of MySettings) = Nothing, Optional show As Boolean = True) As frmMain
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        clsVars.logPath = TempFolder("log")
        Dim created As frmMain = Main
        MySettingsProperty.Settings.stopwatch = False
        MySettingsProperty.Settings.displaygreyscale = False
        If settings IsNot Nothing Then settings(MySettingsProperty.Settings)
        If show Then
            Main.Show()
            Pump(300)
        End If
        Return Main
    End Function

    Public Sub Pump(milliseconds As Integer, Optional until As Func(Of Boolean) = Nothing)
        Dim stopAt As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        Do While DateTime.Now < stopAt AndAlso (until Is Nothing OrElse Not until())
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>Raises a control's event as its own input handling does, through its On... method.</summary>
    Public Sub Raise(target As Control, method As String, args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {args})
    End Sub

    Public Function TempFolder(name As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "pptest", name)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Public Function ReadLog() As String
        Dim file As String = Path.Combine(clsVars.logPath, "Part_Preview_Error_Log.txt")
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

    ''' <summary>An ASCII DXF: layers as "name:colour number"; entities as "layer|x,y,z|x,y,z...",
    ''' a LINE with two corners, a 3DFACE with four.</summary>
    Public Function WriteDxf(file As String, layers As String(), ParamArray entities() As String) As String
        Dim out As New List(Of String) From {"0", "SECTION", "2", "TABLES", "0", "TABLE", "2", "LAYER"}
        For Each layer In layers
            out.AddRange({"0", "LAYER", "2", layer.Split(":"c)(0), "62", layer.Split(":"c)(1)})
        Next
        out.AddRange({"0", "ENDTAB", "0", "ENDSEC", "0", "SECTION", "2", "ENTITIES"})
        For Each ent In entities
            Dim parts() As String = ent.Split("|"c)
            out.AddRange({"0", If(parts.Length = 3, "LINE", "3DFACE"), "8", parts(0)})
            For i As Integer = 1 To parts.Length - 1
                Dim p() As String = parts(i).Split(","c)
                out.AddRange({(9 + i).ToString, p(0), (19 + i).ToString, p(1), (29 + i).ToString, p(2)})
            Next
        Next
        out.AddRange({"0", "ENDSEC", "0", "EOF"})
        IO.File.WriteAllLines(file, out)
        Return file
    End Function

    ''' <summary>A DXF with a red LINE on WALLS, a blue square 3DFACE on LID and a green
    ''' triangle 3DFACE on FLOOR.</summary>
    Public Function SampleDxf(file As String) As String
        Return WriteDxf(file, {"WALLS:1", "LID:5", "FLOOR:3"}, "WALLS|0,0,0|100,0,0",
                        "LID|0,10,0|50,10,0|50,60,0|0,60,0", "FLOOR|60,10,0|100,10,0|100,60,0|100,60,0")
    End Function

    ''' <summary>Runs Debian's 7z to make an archive of the files, with a password if given.</summary>
    Public Sub Make7z(archive As String, password As String, ParamArray files() As String)
        Dim args As String = "a -bd -y " & If(password = "", "", "-p" & password & " ") & """" & archive & """"
        For Each f In files
            args &= " """ & f & """"
        Next
        Using p As Process = Process.Start(New ProcessStartInfo("7z", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            p.StandardOutput.ReadToEnd()
            p.WaitForExit()
        End Using
    End Sub
End Module

Friend Module Dialogs
    ''' <summary>Runs the action once on the first open form of type T (a dialog that the program
    ''' shows modally), from a timer that ticks inside the dialog's message loop.</summary>
    Public Sub WhenShown(Of T As Form)(action As Action(Of T), Optional title As String = Nothing)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) title Is Nothing OrElse f.Text = title)
                                   If dialog Is Nothing OrElse Not dialog.Visible Then Return
                                   timer.Stop()
                                   action(dialog)
                               End Sub
        timer.Start()
    End Sub
End Module

''' <summary>A part data set made by a test: the pointer file in Mono's CommonApplicationData (the
''' one there before is put back on Dispose), a symbols folder and ACME's cross reference.</summary>
Friend Class PartData
    Implements IDisposable
    Public Shared ReadOnly PointerFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "LanleVel", "PSSymbolsPointer.ini")
    Private ReadOnly saved As String
    Public ReadOnly Symbols As String = TempFolder("symbols")
    Public ReadOnly Support As String = TempFolder("support")

    ''' <summary>ACME's parts P1 (symbols P1_2D, P1_3D) and P2 (symbols Q2_2D, Q2_3D).</summary>
    Public Sub New(Optional symbolsPath As Boolean = True)
        saved = If(IO.File.Exists(PointerFile), IO.File.ReadAllText(PointerFile), Nothing)
        Directory.CreateDirectory(Path.GetDirectoryName(PointerFile))
        IO.File.WriteAllText(PointerFile, String.Format("[syladssymbols]{0}path = {1}{0}[MfgSupportFiles]{0}Path={2}{0}", vbCrLf, If(symbolsPath, Symbols, ""), Support))
        IO.File.WriteAllLines(Path.Combine(Support, "ACME.XRF"), {"P1,CatA,P1_2D,P1_3D", "P2,CatB,Q2_2D,Q2_3D"})
        clsXRF.DelTempFiles()
    End Sub

    ''' <summary>A PSM archive in the symbols folder holding the named symbols, each a DXF of as
    ''' many lines as given.</summary>
    Public Sub AddPsm(psm As String, ParamArray names() As String)
        Dim files As New List(Of String)
        For Each symbol In names
            Dim lines As Integer = CInt(symbol.Split(":"c)(1))
            Dim entities() As String = Enumerable.Range(1, lines).Select(Function(i) String.Format("EDGES|0,{0},0|10,{0},0", i)).ToArray()
            files.Add(WriteDxf(Path.Combine(TempFolder("dxf-" & psm), symbol.Split(":"c)(0) & ".dxf"), {"EDGES:3"}, entities))
        Next
        Make7z(Path.Combine(Symbols, psm), "", files.ToArray())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If saved Is Nothing Then IO.File.Delete(PointerFile) Else IO.File.WriteAllText(PointerFile, saved)
    End Sub
End Class
