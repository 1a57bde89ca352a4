' Shared helpers for reading INI values through the Windows API, appending timestamped lines to an
' error log under clsVars.logPath, and stripping line breaks from text.
Imports System.IO
Imports System.Text
Imports System.Globalization

Public Class clsCommon

#Region "Variables"
    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
#End Region

#Region "Common Functions"
    Public Shared Function ReadINI(INIFile As String, Section As String, Key As String, sDefault As String) As String
        Dim sTemp As StringBuilder = New StringBuilder(256)
        Dim i As Integer
        ' The buffer holds 256 characters and the return value is the count copied, so only that
        ' many are kept. A missing key yields sDefault, and a zero count comes back as
        ' String.Empty.
        i = GetPrivateProfileString(Section, Key, sDefault, sTemp, sTemp.Capacity, INIFile)
        If i > 0 Then
            Return sTemp.ToString().Substring(0, i)
        Else
            Return String.Empty
        End If
    End Function

    Public Shared Sub WriteErrorLog(mymessage As String)
        Try
            'check and create folder
            clsFile.CreateFolder(clsVars.logPath)
            Dim logFile As String = clsVars.logPath & "\Part_Preview_Error_Log.txt"
            'delete if greater than 1 MB
            If IO.File.Exists(logFile) AndAlso clsFile.GetFilesize(logFile) > 1024 Then clsFile.DeleteFile(logFile, False)
            'write to file
            Dim file As New FileStream(logFile, FileMode.Append, FileAccess.Write)
            Dim textFile As New StreamWriter(file)
            textFile.Write(System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) & " ---- " & mymessage & vbCrLf)
            textFile.Close()
            file.Close()
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Function CleanText(mytext As String) As String
        ' Trimming runs first and the breaks are removed without adding spaces, so a, CR LF, b
        ' becomes ab; a Nothing argument throws.
        Return mytext.Trim.Replace(vbCr, "").Replace(vbLf, "")
    End Function

#End Region

End Class
