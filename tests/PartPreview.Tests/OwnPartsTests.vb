Imports PartPreview.My

''' <summary>
''' Checks ACME.XRF lookups through CrossRef, the Open by Part Number dialog with its saved last
''' values, and the part info dialog's text, each fed from clsVars, the settings or WhenShown.
''' </summary>
Public Class OwnPartsTests
    <Fact>
    Public Sub CrossRefRules()
        clsVars.logPath = TempFolder("log")
        Dim folder As String = TempFolder("xrf")
        ' P2 has two rows; the return of 1 and CatB show the first row is the one used.
        IO.File.WriteAllLines(Path.Combine(folder, "ACME.XRF"), {"P1,CatA,P1_2D,P1_3D", "P2,CatB,P2_2D,P2_3D", "P2,CatC,X_2D,X_3D"})
        clsVars.txtMfgSupport = folder & "\"
        Assert.Equal(1, psCommon.LookupCrossRefNoOptDlg32.CrossRef("ACME", "P2", ""))
        Assert.Equal({"CatB", "P2_2D", "P2_3D"}, {clsVars.mycat, clsVars.my2d, clsVars.my3d})
        ' A part with no row returns 0 and is logged.
        Assert.Equal(0, psCommon.LookupCrossRefNoOptDlg32.CrossRef("ACME", "P9", ""))
        Assert.Contains("P9 not found in", ReadLog())
        ' A manufacturer without an XRF file returns 0; the log names that file.
        Assert.Equal(0, psCommon.LookupCrossRefNoOptDlg32.CrossRef("NONE", "P1", ""))
        Assert.Contains("NONE.XRF", ReadLog())
    End Sub

    <Fact>
    Public Sub OpenByPartNumberShowsAndSavesTheLastPart()
        ' Saved lastent and lastpn prefill the dialog; accepting with Button1 saves the typed
        ' values back.
        Dim form = StartMain(Sub(s)
                                 s.lastent = "ACME"
                                 s.lastpn = "P1"
                             End Sub)
        Dim shown As String = ""
        WhenShown(Of PN)(Sub(dialog)
                             shown = dialog.txtEnt.Text & ";" & dialog.txtPN.Text
                             dialog.txtEnt.Text = "BETA"
                             dialog.txtPN.Text = "Q7"
                             dialog.Button1.PerformClick()
                         End Sub)
        form.OpenByPartNumberToolStripMenuItem.PerformClick()
        Assert.Equal("ACME;P1", shown)
        Assert.Equal("BETA", MySettingsProperty.Settings.lastent)
        Assert.Equal("Q7", MySettingsProperty.Settings.lastpn)
    End Sub

    <Fact>
    Public Sub PartInfoShowsTheCurrentPart()
        Dim form = StartMain()
        ' Set directly, as an opened part would leave them.
        clsVars.mymfg = "ACME"
        clsVars.mypn = "P1"
        clsVars.mycat = "CatA"
        clsVars.my3d = "P1_3D"
        clsVars.my2dpsm_new = "/sym/PACME2.PSM"
        Dim text As String = ""
        WhenShown(Of frmPartInfo)(Sub(dialog)
                                      text = dialog.TextBox1.Text
                                      dialog.Close()
                                  End Sub)
        form.InfoToolStripMenuItem.PerformClick()
        For Each value In {"ACME", "P1", "CatA", "P1_3D", "/sym/PACME2.PSM"}
            Assert.Contains(value, text)
        Next
    End Sub
End Class
