Namespace Passwordstate

    Public Class Crypto

        ''' <summary>
        ''' XORs each character of text with the key's character at the same place, the key repeating, and
        ''' returns two hexadecimal digits a character, so the result is safe inside an HTML attribute.
        ''' </summary>
        Public Shared Function XOREncryption(ByVal key As String, ByVal text As String) As String
            Dim result As New System.Text.StringBuilder
            For i As Integer = 0 To text.Length - 1
                result.Append((AscW(text(i)) Xor AscW(key(i Mod key.Length))).ToString("X2"))
            Next
            Return result.ToString
        End Function

    End Class

End Namespace
