Option Explicit On
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts the licence data kept in the registry and sent to the licence server: the text's
''' UTF-8 bytes are combined with a keystream made from the Keyword (HMAC-SHA256 over a block
''' counter) and written as hexadecimal, so the result is plain text. Decrypt(Encrypt(s)) = s
''' under one Keyword; a value that is empty or not hexadecimal decrypts to "".
''' </summary>
Class CryptoX

    Private strKeyword As String = ""

    Public WriteOnly Property Keyword() As String
        Set(ByVal strNewKeyword As String)
            strKeyword = strNewKeyword & ""
        End Set
    End Property

    Public Function Encrypt(ByVal strText As String) As String
        Dim bytes() As Byte = Apply_Keystream(Encoding.UTF8.GetBytes(strText & ""))
        Return BitConverter.ToString(bytes).Replace("-", "")
    End Function

    Public Function Decrypt(ByVal strText As String) As String
        Dim strHex As String = strText & ""
        Dim bytes(strHex.Length \ 2 - 1) As Byte
        If strHex.Length Mod 2 <> 0 Then Return ""
        For i As Integer = 0 To bytes.Length - 1
            If Not Byte.TryParse(strHex.Substring(i * 2, 2), Globalization.NumberStyles.HexNumber, Nothing, bytes(i)) Then Return ""
        Next
        Return Encoding.UTF8.GetString(Apply_Keystream(bytes))
    End Function

    Private Function Apply_Keystream(ByVal bytes() As Byte) As Byte()
        Dim block() As Byte = Nothing
        Using hmac As New HMACSHA256(Encoding.UTF8.GetBytes(strKeyword))
            For i As Integer = 0 To bytes.Length - 1
                If i Mod 32 = 0 Then block = hmac.ComputeHash(BitConverter.GetBytes(i \ 32))
                bytes(i) = bytes(i) Xor block(i Mod 32)
            Next
        End Using
        Return bytes
    End Function

End Class
