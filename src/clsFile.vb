' File system helpers that report failures in different ways: folder creation shows a message box,
' while file deletion is silent or writes to the error log.
Imports System.IO

Public Class clsFile

#Region " Directory and File Functions"
    Public Shared Sub CreateFolder(myfolder As String)
        Try
            If Directory.Exists(myfolder) = False Then
                Directory.CreateDirectory(myfolder)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Public Shared Sub DeleteFile(myfilename As String, Optional errormsg As Boolean = True)
        Try
            If IO.File.Exists(myfilename) Then
                IO.File.Delete(myfilename)
                Application.DoEvents()
            End If
        Catch ex As Exception
            If errormsg Then clsCommon.WriteErrorLog("DeleteFile - " & ex.ToString)
        End Try
    End Sub

    Public Shared Function GetFilesize(myfile As String) As Long
        ' The byte length divided by 1024 is rounded by CLng to the nearest whole KB, with ties
        ' going to even, so both 1536 and 2560 bytes give 2.
        Return CLng(My.Computer.FileSystem.GetFileInfo(myfile).Length / 1024)
    End Function

#End Region

End Class
