' Locates a top-level window whose title contains "Catalog Reader" and docks the main form beside
' it. FindCatReader enumerates windows through Enumerator, which leaves the match, or -1, in the
' shared myWinHandle. FollowCatReader then reads that handle, so the two are called in that order.
' On a match the main form becomes an owned window of the target and takes its height.
' foundcatreader remembers the match, so a later -1 exits the application, while a -1 before any
' match detaches the form.
Imports System.Runtime.InteropServices
Imports System.Text

Public Class clsFindWinvb
    Public Shared myWinHandle As Integer = 0
    Public Shared foundcatreader As Boolean = False
    Public Shared isCMD As Boolean = False
    Private Enum Dwmwindowattribute
        DwmwaExtendedFrameBounds = 9
    End Enum
    Public Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As RECT) As Integer
    Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As System.IntPtr, ByVal lpString As StringBuilder, ByVal cch As Integer) As Integer
    <DllImport("dwmapi.dll")> _
    Private Shared Function DwmGetWindowAttribute(hwnd As IntPtr, dwAttribute As Integer, ByRef pvAttribute As RECT, _
                                                 cbAttribute As Integer) As Integer
        End Function
    <DllImport("dwmapi.dll", PreserveSig:=False)> _
    Public Shared Function DwmIsCompositionEnabled() As Boolean
    End Function
    Private Declare Function SetWindowLong32 Lib "user32" Alias "SetWindowLongA" (ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Public Declare Function EnumWindows Lib "user32" Alias "EnumWindows" (ByVal Adress As CallBack, ByVal y As Integer) As Integer
    ' This structure defines the RECT :
    Public Structure RECT
        ''' <summary>
        ''' Field order must match the Win32 RECT layout that the native calls fill by reference.
        ''' </summary>
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    Private Shared Function SetOwner(ByVal HwndtoUse As IntPtr, ByVal HwndofOwner As Integer) As Integer

        ' Index -8 is GWL_HWNDPARENT, which on a top-level window sets its owner and keeps the
        ' main form above the target window.
        SetOwner = SetWindowLong32(HwndtoUse, (-8), HwndofOwner)

    End Function

    Public Shared Sub FollowCatReader()
        If myWinHandle = -1 And foundcatreader Then
            Application.Exit()
        End If
        If myWinHandle = -1 And foundcatreader = False Then
            If isCMD Then
                Application.Exit()
            End If
            With frmMain
                .WindowState = FormWindowState.Normal
                .DetachWindowToolStripMenuItem.Text = "Attach Window"
                .tmrFollow.Stop()
                .tmrFind.Stop()
                .MaximizeBox = True
                .MinimizeBox = True
                .FormBorderStyle = FormBorderStyle.Sizable
            End With
            frmMain.detachpreview = True
        End If
        Dim r As New RECT
        Try
            ' Extended frame bounds leave out the invisible border that GetWindowRect includes
            ' under composition. Any exception raised by these calls falls back to GetWindowRect.
            If (DwmIsCompositionEnabled()) Then
                DwmGetWindowAttribute(myWinHandle, Dwmwindowattribute.DwmwaExtendedFrameBounds, r, Runtime.InteropServices.Marshal.SizeOf(GetType(RECT)))

            Else

                GetWindowRect(myWinHandle, r)
            End If
        Catch ex As Exception
            GetWindowRect(myWinHandle, r)
        End Try


        ' A zero Bottom is taken as no rectangle obtained. For example, bounds 100, 50, 900, 650
        ' put the form at (895, 50) with height 607, overlapping the target by 5 pixels, and the
        ' size limits then fix that height.
        If r.Bottom <> 0 Then
            SetOwner(frmMain.Handle, myWinHandle)
            With frmMain
                .WindowState = FormWindowState.Normal
                .Location = New Point(r.Right - 5, r.Top)
                .Height = r.Bottom - r.Top + 7
                .MaximumSize = New Size(Screen.PrimaryScreen.Bounds.Width, frmMain.Height)
                .MinimumSize = New Size(0, frmMain.Height)
            End With
            foundcatreader = True
        End If

    End Sub

    Public Delegate Function CallBack(ByVal hwnd As Integer, ByVal lParam As Integer) As Boolean

    Public Shared Sub FindCatReader()
        EnumWindows(AddressOf Enumerator, 0)
    End Sub
    ''' <summary>
    ''' Each non-matching window resets myWinHandle to -1, and returning False stops at the first
    ''' match, so a full pass without a match leaves -1; titles are read up to the 256-character
    ''' buffer.
    ''' </summary>
    Public Shared Function Enumerator(ByVal hwnd As System.IntPtr, ByVal lParam As Integer) As Boolean
        'find catreader
        Dim WindowText As New Text.StringBuilder(256)
        GetWindowText(hwnd, WindowText, WindowText.Capacity)
        If WindowText.ToString.Contains("Catalog Reader") Then
            myWinHandle = hwnd
            Return False
        End If
        myWinHandle = -1
        Return True
    End Function
End Class
