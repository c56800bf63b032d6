' Stand-in for the program's string cipher, which can't be had here. It decodes nothing:
' Decrypt hands back String.Empty whatever it is given.
Public Class StringCipher

    Public Shared Function Decrypt(ByVal cipherText As String) As String
        Return String.Empty
    End Function

End Class
