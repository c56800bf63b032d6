' Stand-in for the outside activation library, which can't be had here. It refuses every key:
' CheckKey never returns 0, so nothing activates the program.
Public Class BoardGameActivation

    ''' <summary>
    ''' Set by the key dialog when a key was accepted; False until then.
    ''' </summary>
    Public Shared ActivateProduct As Boolean = False

    Public Shared Function CheckKey(ByVal product As String, ByVal email As String, _
                                   ByVal keyPart1 As String, ByVal keyPart2 As String) As Integer
        Return 1
    End Function

End Class
