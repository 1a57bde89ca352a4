' Lets the user browse a manufacturer's material library and pick a material. On load, the combo
' box is filled with the base name of every CSV found under the library folder. Choosing a library
' sets the shared CSV and PRM paths and rebuilds TreeView1 from the CSV. Each tree path has four
' levels taken from the first four columns, and each last-level node keeps a pipe-joined list of
' names in its Tag. Clicking such a node extracts one JPG per name from the PRM archive into
' lvwMat, and double-clicking the list ends the dialog with OK.
Imports System.IO
Imports System.IO.Directory
Imports SevenZip

Public Class frmMaterials

    ''' <summary>
    ''' Set by the combo box handler and read by the node-click handler to open the archive.
    ''' </summary>
    Public Shared myprm As String
    Public Shared mycsv As String
    Dim progfile As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
    ''' <summary>
    ''' Each library is expected to be a subfolder holding `&lt;name&gt;.csv` and `&lt;name&gt;.prm`
    ''' with the subfolder's own name.
    ''' </summary>
    Dim mydir As String = progfile + "\LanleVel\ProjectRender\Manufacturer_Libraries"

    Private Sub frmMaterials_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The search covers all subfolders but keeps only the base name, so the combo handler
        ' finds a CSV only when it sits in a folder of the same name.
        For Each d In GetFiles(mydir, "*.csv", SearchOption.AllDirectories)

            ComboBox1.Items.Add(System.IO.Path.GetFileNameWithoutExtension(d))
        Next


    End Sub

    Public Sub extend(ByVal sender As Object, ByVal e As ProgressEventArgs)
    End Sub

    Private Sub ListView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lvwMat.MouseDoubleClick
        ' Setting DialogResult closes a form shown with ShowDialog and returns OK to the caller.
        DialogResult = Windows.Forms.DialogResult.OK

    End Sub


    ''' <summary>
    ''' Parses the file into a ten-column table, skips the first three lines, and builds nodes under
    ''' a new unnamed root in TreeView1.
    ''' </summary>
    Function ReadCSV(path As String) As DataTable

        Dim NewNode As New TreeNode

        TreeView1.Nodes.Add(NewNode)

        Dim tableCSV As New DataTable
        Dim myline As Integer = 0

        Try

            With tableCSV
                .Columns.Add("Rec")
                .Columns.Add("Class")
                .Columns.Add("Type")
                .Columns.Add("Grade")
                .Columns.Add("Name")
                .Columns.Add("File Name")
                .Columns.Add("H")
                .Columns.Add("V")
                .Columns.Add("Reflectivity")
                .Columns.Add("Transparency")
            End With

            Dim filereader As New StreamReader(path)
            Dim mycsv As String = filereader.ReadToEnd()
            filereader.Close()
            filereader.Dispose()

            Dim rows() As String
            ' Splitting on LF and then removing CR (below) handles both CRLF and LF line endings.
            rows = mycsv.Split(New Char() {vbLf})


            Dim rowCSV As DataRow
            Dim read As String = ""
            Dim buff() As String = New String() {""}

            For Each row In rows
                myline += 1
                If myline > 3 Then
                    rowCSV = tableCSV.NewRow

                    read = row.Replace(Convert.ToString(vbCr), "")

                    If read.Contains(ControlChars.Quote) = False Then
                        ' More than ten values makes this assignment throw, and the outer Catch
                        ' then stops the whole parse.
                        rowCSV.ItemArray = read.Split(","c)
                    End If

                    Dim cNode As New TreeNode
                    Dim cNode1 As New TreeNode
                    Dim cNode2 As New TreeNode
                    Dim cNode3 As New TreeNode

                    If rowCSV.Item(0) <> "" Then

                        cNode.Text = rowCSV.Item(0)
                        NewNode.Nodes.Add(cNode)

                        cNode1.Text = rowCSV.Item(1)
                        cNode.Nodes.Add(cNode1)

                        cNode2.Text = rowCSV.Item(2)
                        cNode1.Nodes.Add(cNode2)

                        cNode3.Text = rowCSV.Item(3)
                        cNode2.Nodes.Add(cNode3)
                    Else

                        cNode3.Text = rowCSV.Item(3)
                        cNode2.Nodes.Add(cNode3)

                    End If

                    tableCSV.Rows.Add(rowCSV)
                End If
            Next

        Catch ex As Exception

            ' myline names the failing line; rows added before the failure are still returned.
            MsgBox("Myline: " + myline.ToString + " - " + ex.ToString)

        End Try

        Return tableCSV

    End Function

    Private Sub LoadTreeViewFromCsvFile( _
    ByVal file_name As String, _
    ByVal trv As TreeView)
        Try

            Dim filereader As New StreamReader(file_name)
            Dim mycsv As String = filereader.ReadToEnd()
            filereader.Close()

            ' The split is on CR only, so the LF left at the start of each line is removed by the
            ' trims below. An LF-only file becomes one element, and the tree stays empty.
            Dim lines As String() = mycsv.Split(vbCr)
            Dim fields As String()
            Dim last_fields() As String = New String() {""}

            trv.Nodes.Clear()

            ' Starting at index 3 skips three header lines.
            For k As Integer = 3 To lines.GetUpperBound(0)
                If lines(k).TrimStart().Length > 0 Then
                    fields = _
                        lines(k).Trim().Split(","c)
                    ' A row with fewer than six fields throws here, and the outer Catch stops
                    ' loading the rest of the file.
                    If fields(5) <> "" Then
                        ' Until a row has been remembered, last_fields has one element, so a blank
                        ' in columns 1–3 throws. The empty Catch lets the row continue with its
                        ' blanks.
                        Try
                            ' Blank columns 0–3 inherit from the last remembered row. For example,
                            ' `,,,B,Oak B,oak_b` after `1,Wood,Oak,A,Oak A,oak_a` becomes
                            ' `1,Wood,Oak,B`.
                            For i As Integer = 0 To 3
                                If fields(i) = "" Then
                                    fields(i) = last_fields(i)
                                End If
                            Next i
                            ' Column 0 is already filled, so this is false only while no earlier
                            ' row gave a Rec value.
                            If fields(0) <> "" Then
                                last_fields = fields
                            End If
                        Catch

                        End Try
                        MakeTreeViewPath(trv.Nodes, fields, 0)
                    End If
                End If
            Next k
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Recurses one level per column 0–3, reusing a sibling with the same trimmed text or adding
    ''' one.
    ''' </summary>
    Private Sub MakeTreeViewPath(ByVal parent_nodes As TreeNodeCollection, ByVal fields() As String, ByVal field_num As Integer)
        Try

            ' See if this item is in the parent_nodes collection.
            If field_num > 3 Then Exit Sub

            Dim match As Boolean = False
            For Each tnode As TreeNode In parent_nodes
                If tnode.Text = fields(field_num).Trim(" "c) Then
                    If field_num = 3 Then
                        ' A new node's Tag is Nothing, which VB treats as equal to "".
                        If tnode.Tag = "" Then
                            tnode.Tag = fields(field_num + 1)
                        Else
                            ' Two rows on the same path named "Oak A" and "Oak B" give the Tag
                            ' "Oak A|Oak B".
                            tnode.Tag &= "|" & fields(field_num + 1)
                        End If
                    End If
                    MakeTreeViewPath(tnode.Nodes, fields, field_num + 1)
                    match = True
                End If
            Next

            ' If not, add it.
            If Not match Then
                Dim tnode As TreeNode = parent_nodes.Add(fields(field_num).Trim(" "c))
                ' A new Grade node starts its Tag with the row's own name.
                If field_num = 3 Then tnode.Tag = fields(field_num + 1)

                ' Process this node's children.
                MakeTreeViewPath(tnode.Nodes, fields, field_num + 1)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub TreeView1_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Try

            lvwMat.Items.Clear()
            ' Only last-level nodes carry a Tag; other nodes just clear the list.
            If e.Node.Tag <> "" Then

                SevenZipBase.SetLibraryPath(my7zdll)
                Dim szall As New SevenZipExtractor(myprm, "ARCHIVE_PASSWORD")
                AddHandler szall.Extracting, AddressOf Me.extend

                Dim imgList As New ImageList
                lvwMat.LargeImageList = imgList
                ' Images added later are scaled to 128×128.
                imgList.ImageSize = New Size(128, 128)
                Dim mybit As Bitmap
                Dim mycount As Integer = 0

                ' Each name maps to "<name>.jpg" in the archive. A name that fails to extract or
                ' decode is skipped by the empty Catch.
                For Each matname In e.Node.Tag.ToString.Split("|"c)

                    Try

                        Dim cb1 As New MemoryStream()
                        szall.ExtractFile(matname & ".jpg", cb1)
                        ' A new stream is built over the buffer because cb1's position is at its
                        ' end after extraction.
                        mybit = New Bitmap(New MemoryStream(cb1.GetBuffer))

                        ' Aqua is the mask colour treated as transparent.
                        imgList.Images.Add(mybit, Color.Aqua)

                        lvwMat.Items.Add(matname, mycount)
                        ' The counter grows only on success, so each item's image index matches
                        ' its image.
                        mycount += 1

                    Catch ex As Exception

                    End Try

                Next
                szall.Dispose()

            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try
            ' Selecting "Tiles" gives `mydir\Tiles\Tiles.csv`, and the PRM path is built the same
            ' way.
            mycsv = String.Format("{0}\{1}\{1}.csv", mydir, ComboBox1.SelectedItem)
            myprm = String.Format("{0}\{1}\{1}.prm", mydir, ComboBox1.SelectedItem)

            LoadTreeViewFromCsvFile(mycsv, TreeView1)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
End Class
