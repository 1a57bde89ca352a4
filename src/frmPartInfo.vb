''' <summary>
''' On load, TextBox1 lists the manufacturer, part number, catalog, symbols, PSMs and DXF files from
''' clsVars, one per line, each PSM line giving both its values joined by "or".
''' </summary>
Public Class frmPartInfo
    Private Sub frmPartInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = String.Join(vbCrLf, {
            "Manufacturer: " & clsVars.mymfg,
            "Part Number: " & clsVars.mypn,
            "Catalog: " & clsVars.mycat,
            "2D Symbol: " & clsVars.my2d,
            "3D Symbol: " & clsVars.my3d,
            "2D PSM: " & clsVars.my2dpsm_new & " or " & clsVars.my2dpsm,
            "3D PSM: " & clsVars.my3dpsm_new & " or " & clsVars.my3dpsm,
            "2D DXF: " & clsVars.my2dfile,
            "3D DXF: " & clsVars.my3dfile})
    End Sub
End Class
