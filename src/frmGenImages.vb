' Keeps a list of manufacturer and part number entries in a text box and stores it in the lastpn2
' user setting. Loading the form turns the stored "|"-separated list back into one entry per line.
' The first button saves the lines back in that form, and the second button appends entries read
' from a chosen SIF file.
Imports System.IO
Public Class frmGenImages
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim mylist As String = ""
        ' Only CRLF breaks lines, and lines that are empty or a single space are skipped. Each
        ' kept line gets a trailing "|", so lines A and B become "A|B|" before CleanText.
        Dim parts() As String = TextBox2.Text.Trim.Split({vbCrLf}, StringSplitOptions.None)
        For Each part In parts
            If part <> "" And part <> " " Then
                mylist = mylist & part & "|"
            End If
        Next
        My.Settings.lastpn2 = clsCommon.CleanText(mylist)
        My.Settings.Save()

    End Sub

    Private Sub frmGenImages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mylist As String = ""
        ' Empty items, including the one after the trailing "|", are dropped, and the final CRLF
        ' is trimmed, so "A|B|" shows as two lines.
        Dim parts() As String = My.Settings.lastpn2.Trim.Split("|")
        For Each part In parts
            If part <> "" Then
                mylist = mylist & part & vbCrLf
            End If
        Next
        TextBox2.Text = mylist.TrimEnd(vbCrLf.ToCharArray())

    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Try
            Dim FileList As New OpenFileDialog()
            FileList.Filter = "SIF File|*.sif"
            If FileList.ShowDialog() = DialogResult.OK Then
                Dim line As String = ""
                Dim tempcur_pn As String = ""
                Dim tempcur_mfg As String = ""
                Dim tempitem As String = ""
                Dim tempvalue As String = ""
                Using myreader As StreamReader = New StreamReader(FileList.FileName)
                    ' A part is added only when an EC line follows a PN line. A new PN clears the
                    ' pending manufacturer. Lines without "=" are ignored, and any text after a
                    ' second "=" is dropped.
                    line = myreader.ReadLine
                    Do While Not line Is Nothing
                        ' Both values are reset for each line so a line without "=" cannot match
                        ' the PN or EC checks using an earlier line's values.
                        tempvalue = ""
                        tempitem = ""
                        If line.Contains("=") Then
                            Dim myitems() As String = line.Split("=")
                            tempitem = myitems(0)
                            tempvalue = myitems(1)
                        End If
                        ' Item names are matched exactly and case-sensitively, so "PN " with a
                        ' trailing space is not recognised.
                        If tempitem = "PN" Then
                            tempcur_pn = tempvalue
                            tempcur_mfg = ""
                        End If
                        If tempitem = "EC" Then
                            tempcur_mfg = tempvalue
                            If Not tempcur_pn.Contains(".SIF") And tempcur_pn <> "" And tempcur_mfg <> "" Then
                                ' Entries are written as "manufacturer;part number" and appended
                                ' to the existing text rather than replacing it.
                                TextBox2.Text &= tempcur_mfg & ";" & tempcur_pn & vbCrLf
                                tempcur_pn = ""
                                tempcur_mfg = ""
                            End If
                        End If
                        line = myreader.ReadLine()
                    Loop
                End Using
            End If
        Catch ex As Exception
            ' Entries appended before a read error stay in the text box.
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
