' Routes command-line arguments into shared state in clsVars, both at first start and when a later
' launch is handed to the running single instance. Startup first sets up frmMain by the detached
' setting, then logs the arguments and parses them by their count. A later launch parses them the
' same way but also acts at once, by closing the form, saving an image or calling
' frmMain.ProgramStartup. Both handlers write any exception to the error log rather than letting
' it escape.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' When not detached, the two frmMain timers are started. In detached mode they stay
            ' stopped, and the form instead gets maximize and minimize buttons, a normal window
            ' state and a menu item offering to reattach.
            If Not My.Settings.detached Then
                frmMain.tmrFollow.Start()
                frmMain.tmrFind.Start()
            Else
                frmMain.DetachWindowToolStripMenuItem.Text = "Attach Window"
                frmMain.detachpreview = True
                With frmMain
                    .MaximizeBox = True
                    .MinimizeBox = True
                End With
                frmMain.WindowState = FormWindowState.Normal
            End If
            Try
                ' Each argument is followed by a pipe, so PN ACME 123 becomes PN|ACME|123| and is
                ' logged as PN|ACME|123; with no arguments nothing is logged.
                Dim myargs As New System.Text.StringBuilder
                For i As Integer = 0 To e.CommandLine.Count - 1
                    myargs.Append(e.CommandLine(i).ToString & "|")
                Next
                If myargs.ToString.TrimEnd("|"c) <> "" Then
                    clsCommon.WriteErrorLog("Part Selected - " & myargs.ToString.TrimEnd("|"c))
                End If
                ' The count picks the layout. Two arguments need the literal PNS first. Three
                ' always set isCMD but store values only when the first is PN. Five store every
                ' value, whatever the first word, and set hideui. Any other count leaves clsVars
                ' unchanged, and nothing here starts a lookup.
                Select Case e.CommandLine.Count
                    Case 2
                        If e.CommandLine(0).ToString = "PNS" Then
                            clsVars.myopt = e.CommandLine(0).ToString
                            clsVars.mypns = e.CommandLine(1).ToString
                        End If
                    Case 3
                        clsFindWinvb.isCMD = True
                        If e.CommandLine(0).ToString = "PN" Then
                            clsVars.myopt = e.CommandLine(0).ToString
                            clsVars.mymfg = e.CommandLine(1).ToString
                            clsVars.mypn = e.CommandLine(2).ToString
                        End If
                    Case 5
                        If e.CommandLine.Count = 5 Then
                            clsVars.myopt = e.CommandLine(0).ToString
                            clsVars.mymfg = e.CommandLine(1).ToString
                            clsVars.mypn = e.CommandLine(2).ToString
                            clsVars.myimg = e.CommandLine(3).ToString
                            clsVars.imgfile = e.CommandLine(4).ToString
                            clsVars.hideui = True
                        End If
                End Select
            Catch ex As Exception
                clsCommon.WriteErrorLog("Error with selected part number - " & ex.ToString)
            End Try
        End Sub

        Private Sub MyApplication_StartupNextInstance(sender As Object, e As ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            ' Keeps the running window from being activated by the second launch.
            e.BringToForeground = False
            Try
                Dim myargs As New System.Text.StringBuilder
                For i As Integer = 0 To e.CommandLine.Count - 1
                    myargs.Append(e.CommandLine(i).ToString & "|")
                Next
                If myargs.ToString.TrimEnd("|"c) <> "" Then
                    clsCommon.WriteErrorLog("Part Selected - " & myargs.ToString.TrimEnd("|"c))
                End If
                Select Case e.CommandLine.Count
                    Case 1
                        If e.CommandLine(0).ToString = "EXIT" Then
                            frmMain.Close()
                        End If
                    Case 2
                        If e.CommandLine(0).ToString = "IMG" Then
                            frmMain.SaveIMG(e.CommandLine(1).ToString, False, True)
                        End If
                    Case 3
                        ' A repeat request for the part number already stored is ignored and
                        ' returns before isCMD or ProgramStartup are touched; the manufacturer is
                        ' not compared.
                        If e.CommandLine(2).ToString = clsVars.mypn Then
                            Exit Sub
                        End If
                        clsFindWinvb.isCMD = True
                        clsVars.myopt = e.CommandLine(0).ToString
                        clsVars.mymfg = e.CommandLine(1).ToString
                        clsVars.mypn = e.CommandLine(2).ToString
                        frmMain.ProgramStartup()
                    Case 5
                        clsVars.myopt = e.CommandLine(0).ToString
                        clsVars.mymfg = e.CommandLine(1).ToString
                        clsVars.mypn = e.CommandLine(2).ToString
                        clsVars.myimg = e.CommandLine(3).ToString
                        clsVars.imgfile = e.CommandLine(4).ToString
                        clsVars.hideui = True
                        frmMain.ProgramStartup()
                End Select
            Catch ex As Exception
                clsCommon.WriteErrorLog("Error with selected part number - " & ex.ToString)
            End Try
        End Sub

    End Class

End Namespace
