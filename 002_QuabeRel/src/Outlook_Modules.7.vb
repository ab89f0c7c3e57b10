Option Strict Off
Option Explicit On

Partial Module Outlook_Modules

    ' The synchronization engine and its Outlook-to-ACT! helpers come with the synchronization
    ' work, which is not in this build yet; until then each says so instead of doing nothing.
    Friend Sub Not_Yet_Available(ByVal strPart As String)
        PCRM_Status_Handling_Module(strPart & " is not available in this build yet.", True, 0)
        If Not bolBackgroundProcessing Then MsgBox(strPart & " is not available in this build yet.")
    End Sub

    Public Sub Process_User_Contacts()
        Not_Yet_Available("The synchronization")
    End Sub

    Public Sub Process_Contact_From_Outlook_To_ACT(ByVal ACTContact As Act.Framework.Contacts.Contact, ByVal OutlookItem As Object, ByVal iUserIndex As Integer)
        Not_Yet_Available("Copying an Outlook contact to ACT!")
    End Sub

    Public Sub Add_ACT_Contact_To_Group(ByVal ACTContact As Act.Framework.Contacts.Contact, ByVal strGroupID As String)
        Not_Yet_Available("Adding a contact to an ACT! group")
    End Sub

    Public Sub Create_Calendar_Conversion_Array(ByVal strUserID As String, ByVal bolIncludePrivateActivities As Boolean, ByVal bolIncludePrivateContacts As Boolean, ByVal bolMatchRecordManager As Boolean)
        Not_Yet_Available("Listing the contacts with activities")
    End Sub

End Module
