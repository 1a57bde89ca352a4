Namespace psCommon

    Public Class LookupCrossRefNoOptDlg32

        ''' <summary>
        ''' Looks the part up in the manufacturer's cross reference, txtMfgSupport &amp; mfg &amp; ".XRF",
        ''' one "part number,catalog,2D symbol,3D symbol" a line. The first line whose part number
        ''' equals pn sets mycat, my2d and my3d and gives 1; a missing file or part is logged and
        ''' gives 0. opt is taken as it is passed and not acted on.
        ''' </summary>
        Public Shared Function CrossRef(ByVal mfg As String, ByVal pn As String, ByVal opt As String) As Integer
            clsVars.myxrf = clsVars.txtMfgSupport & mfg & ".XRF"
            Try
                For Each line As String In IO.File.ReadLines(clsVars.myxrf)
                    Dim fields() As String = line.Split(","c)
                    If fields.Length >= 4 AndAlso fields(0).Trim = pn Then
                        clsVars.mycat = fields(1).Trim
                        clsVars.my2d = fields(2).Trim
                        clsVars.my3d = fields(3).Trim
                        Return 1
                    End If
                Next
                WriteErrorLog(pn & " not found in " & clsVars.myxrf)
            Catch ex As Exception
                WriteErrorLog("Cross Reference - " & ex.ToString)
            End Try
            Return 0
        End Function

    End Class

End Namespace
