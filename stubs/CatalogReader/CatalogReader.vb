' Stand-in for the Catalog Reader, the maker's host program that Part Preview docks beside: a window
' titled "Catalog Reader" whose Preview button starts "PartPreview.exe PN <mfg> <pn>" and appends a
' line to ApplicationData\LanleVel\CatalogReader\CatalogReader_Log.txt.
Public Class CatalogReader
    Inherits Form
    Private ReadOnly txtMfg As New TextBox With {.Location = New Point(100, 12), .Width = 180}
    Private ReadOnly txtPN As New TextBox With {.Location = New Point(100, 42), .Width = 180}
    Private ReadOnly btnPreview As New Button With {.Location = New Point(205, 74), .Text = "Preview"}

    Public Sub New()
        Text = "Catalog Reader"
        ClientSize = New Size(300, 480)
        StartPosition = FormStartPosition.Manual
        Location = New Point(40, 40)
        Controls.AddRange({New Label With {.Location = New Point(10, 15), .AutoSize = True, .Text = "Manufacturer:"}, txtMfg,
                           New Label With {.Location = New Point(10, 45), .AutoSize = True, .Text = "Part Number:"}, txtPN, btnPreview})
        AcceptButton = btnPreview
        AddHandler btnPreview.Click, AddressOf Preview
    End Sub

    Private Sub Preview(sender As Object, e As EventArgs)
        Process.Start("PartPreview.exe", String.Format("PN ""{0}"" ""{1}""", txtMfg.Text, txtPN.Text))
        Dim logFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "LanleVel", "CatalogReader")
        Directory.CreateDirectory(logFolder)
        File.AppendAllText(Path.Combine(logFolder, "CatalogReader_Log.txt"), String.Format("{0:yyyy-MM-dd HH:mm:ss} ---- Preview {1} {2}{3}", DateTime.Now, txtMfg.Text, txtPN.Text, vbCrLf))
    End Sub

    <STAThread>
    Public Shared Sub Main()
        Application.Run(New CatalogReader)
    End Sub
End Class
