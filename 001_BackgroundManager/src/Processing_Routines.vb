Module Processing_Routines

    ' -------------------------------------------------------------
    ' Name: Run_File_In_Windows()
    ' Inputs: strFileName - File name of file we want to launch in 
    '             Windows environment.
    ' Purpose: To run an external file in the windows environment.
    ' -------------------------------------------------------------
    Sub Run_File_In_Windows(ByVal strFilename As String, ByVal strParameters As String)

        ' Errors do not throw here; Err.Number is checked after the launch instead.
        On Error Resume Next

        If System.IO.File.Exists(strFilename) Then
            ' Cleared first so Err.Number reflects only the Process.Start call.
            Err.Clear()
            Diagnostics.Process.Start(strFilename, strParameters)
            If Err.Number Then
                ' Clear Error
                Err.Clear()
                ' Put file name into clipboard
                Clipboard.Clear()
                ' The path is left on the clipboard so the user can open the file by hand.
                Clipboard.SetText(strFilename)
                MsgBox("Your Windows security settings disabled our software from opening the link requested." & vbCrLf & _
                        "Plese setup your system to allow our software to start Windows scripts." & vbCrLf & _
                        "Contact Your anti-virus manufacturer if you have questions on how to do it." & vbCrLf & _
                        "We apologize for this error.")
            End If
        Else
            MsgBox("Error on Run_File_In_Windows. File: " & strFilename & " does not exist.")
        End If

    End Sub

End Module
