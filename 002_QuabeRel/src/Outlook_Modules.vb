Partial Module Outlook_Modules


    Public Function Start_Outlook(ByVal strProfileName As String, ByVal strProfilePassword As String) As Boolean
        'This routine will boot up Outlook as a service..
        'Options:  If have a valid Profiel Name, will logon with the profile chosen
        'Otherwise, it will logon with the profile at the program defaults
        'Returns TRUE if sucessful and FALSE if not...
        On Error Resume Next
        Dim blnCreatedApplication As Boolean
        Start_Outlook = True
        Dim iProcess_Count As Integer
        iProcess_Count = 0
        On Error Resume Next
        ' With no path, GetObject attaches to a running Outlook; if none is running the error is
        ' suppressed and the variable stays Nothing.
        gOutlookApplication = GetObject(, "Outlook.Application")
        If gOutlookApplication Is Nothing Then
            Err().Clear()
            gOutlookApplication = CreateObject("Outlook.Application", "")
            blnCreatedApplication = False
        Else
            blnCreatedApplication = True
        End If
        If gOutlookApplication Is Nothing Then
            MsgBox("Failed Startup of Outlook Application. Exiting..." & Chr(13) & Chr(10) & "Error: " & Err().Description)
            Start_Outlook = False
            Exit Function
        End If
        gOutlookNamespace = gOutlookApplication.GetNamespace("MAPI")
        'gOutlookNamespace is the namespace manager for outlook, and used to gain access
        'to the current mailbox, and also the address book, etc...
        If gOutlookNamespace Is Nothing Then
            Err().Clear()
            Resume Next
            MsgBox("Failed to Obtain Outlook Namespace. Exiting...")
            Start_Outlook = False
            Exit Function
        End If
        Err().Clear()
        ' Logon runs only when this routine created the instance (flag False); an Outlook that was
        ' already running keeps its current session.
        If blnCreatedApplication = False Then
            If Not strProfileName Is Nothing Then
                If strProfileName.Length > 0 Then
                    gOutlookNamespace.Logon(strProfileName, strProfilePassword, False, False)
                    If Err().Number <> 0 Then
                        MsgBox("Error on logon to profile: " & strProfileName & " " & Chr(13) & Chr(10) & Err().Description)
                        Err().Clear()
                        ' A failed logon closes the instance started here and returns False, so a
                        ' half-started Outlook is not left open.
                        gOutlookApplication.Quit()
                        Start_Outlook = False
                    End If
                End If
            End If
        End If
    End Function
    Public Function Stop_Outlook() As Boolean

        'Quirks of Outlook:
        'Funny things happen if you quit outlook and have items still in memory.
        'also, if you shut outlook down and attempt to immediately restart it, it flags as complete
        'when it isn't read yet, and does not start...
        'The best way to shut down is to use the MAPI utilities CleanUp routine,
        'shut down Outlook.  Wait 3 seconds and check to see if it actually did shut down
        'If it didn't, then try shutting down again.  Repeat until shut down, up to 10 tries.
        '3 Seconds by experience seems to be the best wait time.
        On Error Resume Next
        Dim objMAPI_Utilities As Object
        Dim iProcess_Count As Integer

        iProcess_Count = 0
        ' Each pass re-attaches, and the loop ends as soon as no running instance is found.
        Do
            gOutlookApplication = GetObject(, "Outlook.Application")
            If gOutlookApplication Is Nothing Then Exit Do
            objMAPI_Utilities = CreateObject("PCRM44.PCRM44MAPIUtils", "")
            objMAPI_Utilities.Cleanup()
            gOutlookApplication.Quit()
            gOutlookApplication = Nothing
            pause_time(3)
            iProcess_Count = iProcess_Count + 1
            ' The count is checked after the pause, so failure is reported after 11 quit attempts
            ' and about 33 seconds of waiting.
            If iProcess_Count > 10 Then
                MsgBox("Failed to close running Outlook processes. Close all Outlook Processes and start again.")
                Stop_Outlook = False
                Exit Function
            End If
        Loop
        Stop_Outlook = True
    End Function
    Public Function Get_Item_From_Coded_String(ByVal strNodeString As String, ByVal iItem_Number As Integer) As String
        'Will return a string based upon an item_number, and the passed string.
        'The String should be of item_number: Data -:::- item_number: data -:::-
        'Will return BLANK string in the event of an error
        'AND
        'Will return the string portion of the requested item from strNodestring
        On Error GoTo Err_Handler
        Dim iCounter As Integer
        Dim iNext_Data_Mark As Integer
        Dim iStart_Point As Integer

        iStart_Point = 0
        ' Item 1 means the first marker, and text before the first marker is never returned. Item
        ' numbers of zero or below still run the loop once and act as item 1.
        Do
            iCounter = iStart_Point + 1
            iStart_Point = InStr(iCounter, strNodeString, "-:::-")
            iItem_Number = iItem_Number - 1
        Loop While iItem_Number > 0 And iStart_Point <> 0

        iNext_Data_Mark = InStr(iStart_Point + 1, strNodeString, "-:::-")
        If iStart_Point = 0 Then
            Get_Item_From_Coded_String = ""
        Else
            If iNext_Data_Mark = 0 Then
                ' Len + 1 lets the last item run to the end of the string.
                iNext_Data_Mark = Len(strNodeString) + 1
            End If
            ' The marker is 5 characters long. For "-:::-a-:::-b" and item 2, the start is 7 and
            ' the end is 13, so Mid(s, 12, 1) gives "b".
            Get_Item_From_Coded_String = Mid(strNodeString, iStart_Point + 5, iNext_Data_Mark - iStart_Point - 5)
        End If
Exit_Handler:
        Exit Function
Err_Handler:
        MsgBox("Error: " & Err().Description)
        Resume Exit_Handler
    End Function

End Module
