''' <summary>
''' Pulls one field out of a string split by the five-character marker "-:::-", and strips
''' separators from license text.
''' </summary>
Module Parsing


    Public Function Get_Item_From_Coded_String(ByVal strNodeString, ByVal iItem_Number) As String
        On Error GoTo Err_Handler

        Dim oPos As Object = 0
        Dim oPos_End As Object

        Do
            ' Each pass finds the next marker, so item 1 is the text after the first marker; an
            ' item number of 0 or less still takes one pass.
            oPos = InStr(CInt(oPos + 1), strNodeString, "-:::-")
            iItem_Number = iItem_Number - 1

        Loop While iItem_Number > 0 And oPos <> 0

        oPos_End = InStr(CInt(oPos + 1), strNodeString, "-:::-")

        If oPos = 0 Then
            Get_Item_From_Coded_String = ""
        Else
            If oPos_End = 0 Then oPos_End = Len(strNodeString) + 1

            ' Adding 5 skips the marker: for "a-:::-b-:::-c" and item 2, oPos is 8 and the end
            ' becomes 14, giving Mid(s, 13, 1) = "c".
            Get_Item_From_Coded_String = Mid(strNodeString, CInt(oPos + 5), CInt((oPos_End - oPos) - 5))
        End If

Exit_Handler:
        Exit Function
Err_Handler:
        MsgBox("Error: " & Err.Description)
        Resume Exit_Handler
    End Function
    Function clean_up_license(ByRef strString) As String
        Dim strTemp As String

        strTemp = Replace(strString, " ", "")

        strTemp = Replace(strTemp, "-", "")

        strTemp = Replace(strTemp, "_", "")
        clean_up_license = strTemp
    End Function
End Module
