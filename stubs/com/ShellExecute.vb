' Stand-in for Windows' shell open under Mono: Mono 6.8's Process.Start never reaches xdg-open, so a file, folder or URL is handed to xdg-open on PATH.
Public Module ShellExecute

    Public Function ShellStart(ByVal target As String) As Process
        If Type.GetType("Mono.Runtime") Is Nothing Then Return Process.Start(target)
        Return Process.Start(New ProcessStartInfo("xdg-open", """" & target & """") With {.UseShellExecute = False})
    End Function
End Module
