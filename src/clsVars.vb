''' <summary>
''' Holds shared path and settings values that other code reads and writes, and derives symbol and
''' drawing file paths from them. GetPointers fills the symbols and manufacturer-support folders
''' from an INI file and should run before GetFilenames. GetFilenames combines the symbols folder
''' with my2d, my3d and a manufacturer code to build the PSM, DXF and temporary file paths.
''' </summary>
Public Class clsVars
    Public Shared is3d As Boolean
    Public Shared my2dfile As String = ""
    Public Shared my3dfile As String = ""
    Public Shared my2dpsm As String = ""
    Public Shared my3dpsm As String = ""
    Public Shared my2dpsm_new As String = ""
    Public Shared my3dpsm_new As String = ""
    Public Shared my2ddxf As String = ""
    Public Shared my3ddxf As String = ""
    Public Shared myxrf As String = ""
    Public Shared mydef As String = ""
    Public Shared txtSymbols As String = ""
    Public Shared txtMfgSupport As String = ""
    Public Shared my3dstart As Integer = 0
    Public Shared my3dChars As Integer = 0
    Public Shared my2dstart As Integer = 0
    Public Shared my2dChars As Integer = 0
    Public Shared my3d As String = ""
    Public Shared my2d As String = ""
    Public Shared mypn As String = ""
    Public Shared mypns As String = ""
    Public Shared mycat As String = ""
    Public Shared imgfile As String = ""
    Public Shared myopt As String = ""

    Public Shared mypath As String = ""
    Public Shared mymfg As String = ""
    Public Shared myimg As String = ""

    ''' <summary>
    ''' GetTempPath already ends with a backslash, so the subfolder names are appended without a
    ''' separator; GetFilenames builds the same 2D and 3D folders.
    ''' </summary>
    Public Shared mytemp As String = System.IO.Path.GetTempPath()
    Public Shared mydirname2d As String = mytemp & "LanleVel Temp\2D"
    Public Shared mydirname3d As String = mytemp & "LanleVel Temp\3D"

    Public Shared my7zdll As String = Application.StartupPath & "\7z.dll"

    Public Shared hideui As Boolean = False
    Public Shared appdata As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    Public Shared logPath As String = appdata & "\LanleVel\CatalogReader"


    Public Shared Sub GetFilenames(ByVal mfg As String)

        Try
            ' Only the first character of my2d and my3d and the first and third characters of mfg
            ' are used. For example, txtSymbols "C:\Sym", my2d "X12" and mfg "ABC" give
            ' "C:\Sym\XACSMT2.PSM" and "C:\Sym\XABC2.PSM". An mfg shorter than three characters,
            ' or an empty my2d or my3d, throws here before any field is set, so all paths keep
            ' their earlier values after the message box.
            Dim my3dtemp As String = my3d.Substring(0, 1)
            Dim my2dtemp As String = my2d.Substring(0, 1)
            Dim mfgtemp As String = mfg.Substring(0, 1)
            Dim mfgtemp2 As String = mfg.Substring(2, 1)
            my2dpsm = String.Format("{0}\{1}{2}{3}SMT2.PSM", txtSymbols.TrimEnd("\"), my2dtemp, mfgtemp, mfgtemp2)
            my3dpsm = String.Format("{0}\{1}{2}{3}SMT3.PSM", txtSymbols.TrimEnd("\"), my3dtemp, mfgtemp, mfgtemp2)
            my2dpsm_new = String.Format("{0}\{1}{2}2.PSM", txtSymbols.TrimEnd("\"), my2dtemp, mfg)
            my3dpsm_new = String.Format("{0}\{1}{2}3.PSM", txtSymbols.TrimEnd("\"), my3dtemp, mfg)
            my2ddxf = my2d & ".dxf"
            my3ddxf = my3d & ".dxf"
            my2dfile = System.IO.Path.GetTempPath() & "LanleVel Temp\2D\" & my2ddxf
            my3dfile = System.IO.Path.GetTempPath() & "LanleVel Temp\3D\" & my3ddxf

        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    Public Shared Sub GetPointers()
        Dim myinifile As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\LanleVel\PSSymbolsPointer.ini"
        clsCommon.WriteErrorLog("PSSymbolsPointer = " & myinifile)
        txtSymbols = clsCommon.ReadINI(myinifile, "SyladsSymbols", "Path", "").TrimEnd("\")
        ' The support path always ends in one backslash, so an empty INI value becomes a lone
        ' backslash, which the check below strips before testing.
        txtMfgSupport = clsCommon.ReadINI(myinifile, "MfgSupportFiles", "Path", "").TrimEnd("\") & "\"
        ' A missing path is only logged; the empty values stay in the fields.
        If txtSymbols = "" Then
            clsCommon.WriteErrorLog(myinifile & " is missing a path for symbols.")
            Exit Sub
        End If
        If txtMfgSupport.TrimEnd("\") = "" Then
            clsCommon.WriteErrorLog(myinifile & " is missing a path for mfgsupport.")
            Exit Sub
        End If
        clsCommon.WriteErrorLog("SyladsSymbols = " & txtSymbols)
        clsCommon.WriteErrorLog("MfgSupportFiles = " & txtMfgSupport)

    End Sub

End Class
