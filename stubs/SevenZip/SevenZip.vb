' Stand-in for SevenZipSharp (namespace SevenZip): only the members that Part Preview calls.
' The 7-Zip work is handed on to the SharpCompress package; no 7z.dll is loaded.
Imports SharpCompress.Archives.SevenZip
Imports SharpCompress.Readers

Public Class SevenZipBase
    Private Shared libraryPath As String

    ''' <summary>Keeps the path of the 7-Zip library; SharpCompress needs none.</summary>
    Public Shared Sub SetLibraryPath(path As String)
        libraryPath = path
    End Sub
End Class

Public Class ProgressEventArgs
    Inherits EventArgs

    Public ReadOnly Property PercentDone As Byte

    Public Sub New(percentDone As Byte)
        Me.PercentDone = percentDone
    End Sub
End Class

Public Class SevenZipExtractor
    Implements IDisposable
    Private ReadOnly archiveName As String
    Private ReadOnly password As String

    Public Event Extracting As EventHandler(Of ProgressEventArgs)

    ''' <summary>Opens the archive once, so an unreadable archive or a wrong password for
    ''' encrypted headers throws here.</summary>
    Public Sub New(archiveFullName As String, password As String)
        archiveName = archiveFullName
        Me.password = password
        Using Open()
        End Using
    End Sub

    Private Function Open() As SevenZipArchive
        Return SevenZipArchive.Open(archiveName, New ReaderOptions With {.Password = password})
    End Function

    ''' <summary>Writes the named entry's bytes into the stream; a missing entry or a wrong
    ''' password throws.</summary>
    Public Sub ExtractFile(fileName As String, stream As Stream)
        Using archive As SevenZipArchive = Open()
            Dim entry = archive.Entries.FirstOrDefault(Function(x) String.Equals(x.Key, fileName, StringComparison.OrdinalIgnoreCase))
            If entry Is Nothing Then Throw New ArgumentException(fileName & " is not in " & archiveName)
            Dim buffer(81919) As Byte
            Dim done As Long = 0
            Using source As Stream = entry.OpenEntryStream()
                Do
                    Dim n As Integer = source.Read(buffer, 0, buffer.Length)
                    If n <= 0 Then Exit Do
                    stream.Write(buffer, 0, n)
                    done += n
                    RaiseEvent Extracting(Me, New ProgressEventArgs(CByte(If(entry.Size > 0, Math.Min(100, done * 100 \ entry.Size), 100))))
                Loop
            End Using
        End Using
    End Sub

    ''' <summary>Nothing to release: each call opens and closes the archive itself.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
