<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaterials
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lvwMat = New System.Windows.Forms.ListView()
        Me.imgMat = New System.Windows.Forms.ImageList(Me.components)
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'lvwMat
        '
        Me.lvwMat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwMat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvwMat.Location = New System.Drawing.Point(363, 12)
        Me.lvwMat.MultiSelect = False
        Me.lvwMat.Name = "lvwMat"
        Me.lvwMat.Size = New System.Drawing.Size(743, 622)
        Me.lvwMat.TabIndex = 0
        Me.lvwMat.TileSize = New System.Drawing.Size(128, 128)
        Me.lvwMat.UseCompatibleStateImageBehavior = False
        '
        'imgMat
        '
        Me.imgMat.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgMat.ImageSize = New System.Drawing.Size(128, 128)
        Me.imgMat.TransparentColor = System.Drawing.Color.Transparent
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(12, 39)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(345, 595)
        Me.TreeView1.TabIndex = 1
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(12, 12)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(345, 21)
        Me.ComboBox1.TabIndex = 2
        '
        'frmMaterials
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1118, 647)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.lvwMat)
        Me.Name = "frmMaterials"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Materials"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwMat As System.Windows.Forms.ListView
    Friend WithEvents imgMat As System.Windows.Forms.ImageList
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
End Class
