' Stand-in for Process.Start of a document or a web address, which this machine's Mono runs as a
' program and refuses ("Access denied") when the file is not executable: the name goes to xdg-open,
' which opens it with the desktop's program for it.
Public Class Process

    Public Shared Function Start(ByVal fileName As String) As System.Diagnostics.Process
        Return System.Diagnostics.Process.Start("xdg-open", """" & fileName & """")
    End Function

End Class
