Option Explicit On
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Licence key codes. MakeKeyCode turns a user string, an expiry date and a key string into a
''' code of 17 letters and digits that depends on all three and on the Modulus. Status checks a
''' code: 0 when MakeKeyCode gives it for the same inputs and Modulus and the expiry date has not
''' passed, 1 when it does not match, 2 when it matches but has expired.
''' </summary>
Class CDKey

    Private Const Code_Length As Integer = 17
    ' 32 letters and digits, without I, O, 0 and 1, which are easily mistaken when typed.
    Private Const Code_Characters As String = "ABCDEFGHJKLMNPQRSTUVWXYZ23456789"

    Public Modulus As Integer

    Public Function MakeKeyCode(ByVal strUser As String, ByVal dExpires As Date, ByVal strKey As String) As String
        Dim hash() As Byte
        Dim strCode As New StringBuilder
        Using hmac As New HMACSHA256(Encoding.UTF8.GetBytes(strKey & "|" & Modulus))
            hash = hmac.ComputeHash(Encoding.UTF8.GetBytes(strUser & "|" & dExpires.ToString("yyyyMMdd")))
        End Using
        For i As Integer = 0 To Code_Length - 1
            strCode.Append(Code_Characters(hash(i) Mod Code_Characters.Length))
        Next
        Return strCode.ToString()
    End Function

    Public Function Status(ByVal strUser As String, ByVal strCode As String, ByVal dExpires As Date, ByVal strKey As String) As Short
        If UCase(strCode) <> MakeKeyCode(strUser, dExpires, strKey) Then Return 1
        If Today > dExpires.Date Then Return 2
        Return 0
    End Function

End Class
