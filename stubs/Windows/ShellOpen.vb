' Stand-in for the shell open that System.Diagnostics.Process.Start does on Windows for a folder
' or an address. Mono 6.8 here runs programs but does not hand anything else to xdg-open (its
' fallback fails with "Cannot find the specified file"), so this hands it on itself. The program
' gets it through the project import alias Process = ShellStandIn.Process.
Namespace ShellStandIn
    Public Class Process
        Public Shared Function Start(ByVal fileName As String) As System.Diagnostics.Process
            If IO.File.Exists(fileName) Then Return System.Diagnostics.Process.Start(fileName)
            Dim open As New ProcessStartInfo("xdg-open")
            open.Arguments = """" & fileName & """"
            open.UseShellExecute = False
            Return System.Diagnostics.Process.Start(open)
        End Function
    End Class
End Namespace
