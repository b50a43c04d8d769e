' Stand-in for one member of Mono's System.Diagnostics.Process: Debian's Mono looks up xdg-open for a
' web address given to Process.Start but never runs it, and throws Win32Exception. The program's
' code finds this Process before System.Diagnostics' one, and it hands the address to xdg-open.
Friend Class Process
    Public Shared Function Start(Info As ProcessStartInfo) As Global.System.Diagnostics.Process
        Dim Opener As New ProcessStartInfo("xdg-open", """" & Info.FileName & """")
        Opener.UseShellExecute = False
        Return Global.System.Diagnostics.Process.Start(Opener)
    End Function
End Class
