' Stand-in for PMSymReq.exe, the maker's symbol change request tool: shows the arguments it was
' started with in a message box titled "Symbol Change Request".
Module PMSymReq
    Sub Main(args() As String)
        MessageBox.Show(If(args.Length = 0, "(no arguments)", String.Join(" ", args.Select(Function(a) If(a.Contains(" "), """" & a & """", a)))), "Symbol Change Request")
    End Sub
End Module
