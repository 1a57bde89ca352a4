''' <summary>
''' Fills the two text boxes from the saved lastent and lastpn settings on load; Button1 writes them
''' back and persists them.
''' </summary>
Public Class PN
    Private Sub PN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtEnt.Text = My.Settings.lastent
        txtPN.Text = My.Settings.lastpn
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        My.Settings.lastent = txtEnt.Text
        My.Settings.lastpn = txtPN.Text
        My.Settings.Save()
    End Sub
End Class
