''' <summary>
''' Lets a user confirm and run a cleanup of the current user's Outlook data and its matching index
''' tables. Callers set the public flags before the form is shown. Button1 then starts Outlook and
''' opens a fresh status form. For each flag that is set, it either deletes items from an Outlook
''' default folder or, in billing-only mode, blanks each item's BillingInformation through
''' Clean_BillingInformation_From_Outlook_Folder. Each branch also empties the matching index table,
''' and progress is mirrored to this form's status bar and to the shared status form.
''' </summary>
Public Class frmOutlookCleanConfirmation


    ''' <summary>
    ''' Public flags set by the caller before Button1 runs. Each flag enables its own branch, and
    ''' several can run in one click, in the order contacts, calendar and tasks, then billing-only.
    ''' </summary>
    Public bolCleanContacts As Boolean
    Public bolCleanCalendarandTasks As Boolean
    Public bolCleanJournal As Boolean
    Public bolCleanCompanies As Boolean
    Public bolCleanBillingAndIndexesOnly As Boolean

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub CloseForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseForm.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        On Error GoTo ErrorCatch
10001:
        ' Outlook must be running first, because both the folder cleanup and the billing pass read
        ' gOutlookNamespace.
        If Start_Outlook("", "") = False Then
            Call MsgBox("Failed to start outlook. Exiting.")
            Exit Sub
        End If

10002:
        If Not (frmStatusFormDisplay Is Nothing) Then
            frmStatusFormDisplay.Close()
        End If

        frmStatusFormDisplay = New frmStatusForm
        frmStatusFormDisplay.Show()

10003:
        StatusBar1.Panels(0).Text = "Cleaning Outlook Folders for User: " & frmMainInterface.txtAdminUsername.Text

        If bolCleanContacts = True Then

10004:
            StatusBar1.Panels(1).Text = "Cleaning up Contacts."
            ' An empty contacts table name skips the whole branch, so the Outlook folder, the
            ' index table and the contacts conversion date are all left untouched.
            If User_Database_Settings(0).User_Contacts_Database.Length > 0 Then

10005:
                ' Panel text is passed ByRef, so VB writes the helper's last value back to the
                ' panel when the call returns.
                Call Clean_Items_From_Outlook_Default_Folder(olFolderContacts, StatusBar1.Panels(1).Text)


10010:
                StatusBar1.Panels(1).Text = "Cleaning up Contact Indexes."
                frmStatusFormDisplay.StatusBar1.Panels(1).Text = "Cleaning up Contact Indexes."

10015:
                ' Removes every row of the contacts index table to match the emptied Outlook
                ' folder; the second argument is a tag naming this call site.
                Call Act_On_Records("Delete * from " & User_Database_Settings(0).User_Contacts_Database, "frmoutlookCleanConfirmation 1003")


                ' Records d_ACT_BeginDate as the contacts conversion date for the user whose ID is
                ' in the main form.
                Call Update_Conversion_Date_For_User(frmMainInterface.txtCurrentUserID.Text, d_ACT_BeginDate, Updater_DB_Contacts.Update_Contacts_Date)


            End If
        End If

10020:
        If bolCleanCalendarandTasks = True Then


            'Clean The Calendar Folder In Outlook
10030:
            StatusBar1.Panels(1).Text = "Cleaning up the Calendar Folder."
            If User_Database_Settings(0).strActivitiesDatabaseName.Length > 0 Then
10040:
                StatusBar1.Panels(1).Text = "Cleaning up Calendar Index."
                frmStatusFormDisplay.StatusBar1.Panels(1).Text = "Cleaning Up Calendar Index."
                ' Here the index table is emptied before the Outlook folder, the reverse of the
                ' contacts branch.
                Call Act_On_Records("Delete * from " & User_Database_Settings(0).strActivitiesDatabaseName, "frmoutlookClean 4")

10045:
                Call Clean_Items_From_Outlook_Default_Folder(olFolderCalendar, StatusBar1.Panels(1).Text)


            End If

            'Clean the Tasks Folder In Outlook
10070:
            StatusBar1.Panels(1).Text = "Cleaning up the Tasks Folder."
            If User_Database_Settings(0).strTasksDatabaseName.Length > 0 Then
10080:          StatusBar1.Panels(1).Text = "Cleaning up Todo's Indexes."
                frmStatusFormDisplay.StatusBar1.Panels(1).Text = "Cleaning Tasks Index."
                Call Act_On_Records("Delete * from " & User_Database_Settings(0).strTasksDatabaseName, "frmoutlookClean 5")
10081:

                Call Clean_Items_From_Outlook_Default_Folder(olFolderTasks, StatusBar1.Panels(1).Text)


            End If

10090:
            ' Runs whenever the calendar and tasks flag is set, even if both table names were
            ' empty and nothing was cleaned.
            Call Update_Conversion_Date_For_User(frmMainInterface.txtCurrentUserID.Text, d_ACT_BeginDate, Updater_DB_Contacts.Update_Activities_Date)



        End If


        If bolCleanBillingAndIndexesOnly = True Then

            StatusBar1.Panels(1).Text = "Cleaning up Contacts."
            ' Billing-only mode keeps the Outlook items and only blanks their BillingInformation
            ' before wiping the three index tables.
            Clean_BillingInformation_From_Outlook_Folder(olFolderContacts, StatusBar1.Panels(1).Text)
            StatusBar1.Panels(1).Text = "Cleaning up Contact Indexes."
            frmStatusFormDisplay.StatusBar1.Panels(1).Text = "Cleaning up Contact Indexes."
            Call Act_On_Records("Delete * from " & User_Database_Settings(0).User_Contacts_Database, "frmoutlookCleanConfirmation 1003-10")

            ' Only the contacts date is stamped in this branch; no activities date is recorded.
            Call Update_Conversion_Date_For_User(frmMainInterface.txtCurrentUserID.Text, d_ACT_BeginDate, Updater_DB_Contacts.Update_Contacts_Date)


            StatusBar1.Panels(1).Text = "Cleaning up the Calendar Folder."
            Clean_BillingInformation_From_Outlook_Folder(olFolderCalendar, StatusBar1.Panels(1).Text)
            StatusBar1.Panels(1).Text = "Cleaning up Calendar Index."
            frmStatusFormDisplay.StatusBar1.Panels(1).Text = "Cleaning Up Calendar Index."
            Call Act_On_Records("Delete * from " & User_Database_Settings(0).strActivitiesDatabaseName, "frmoutlookClean 4-10")


            'Clean the Tasks Folder In Outlook
            StatusBar1.Panels(1).Text = "Cleaning up the Tasks Folder."
            Clean_BillingInformation_From_Outlook_Folder(olFolderTasks, StatusBar1.Panels(1).Text)
            StatusBar1.Panels(1).Text = "Cleaning up Todo's Indexes."
            frmStatusFormDisplay.StatusBar1.Panels(1).Text = "Cleaning Tasks Index."
            Call Act_On_Records("Delete * from " & User_Database_Settings(0).strTasksDatabaseName, "frmoutlookClean 5-10")

        End If


        StatusBar1.Panels(0).Text = "Cleaning Done"
        StatusBar1.Panels(1).Text = ""
        frmStatusFormDisplay.StatusBar1.Panels(0).Text = "Cleaning Done"
        frmStatusFormDisplay.StatusBar1.Panels(1).Text = "Cleaning Done"
        Call MsgBox("Outlook Cleaning Done.")
        Me.Close()
        ' Hidden, as the status form's own Close does, so later status messages still have a form.
        frmStatusFormDisplay.Hide()
        Exit Sub

' A failure shows the message and falls through to End Sub, leaving this form open and the status
' form as it was.
ErrorCatch:
        Call MsgBox("Error of Cleaning Outlook Folders. Error: " & Err.Description)

    End Sub

    Private Sub frmOutlookCleanConfirmation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Walks one Outlook default folder by index, setting each item's BillingInformation to an
    ''' empty string and saving it. Progress goes to the ByRef panel text and the status form.
    ''' Per-item errors are cleared and skipped, so one bad item does not stop the pass.
    ''' </summary>
    Public Sub Clean_BillingInformation_From_Outlook_Folder(ByVal Default_Folder_ID As Integer, ByRef strFormStatusPanel As String)
        Dim itmItems As Object

        Dim objItem As Object

        Dim outlookFolder As Object

        Dim datestring As String
        Dim MyItemCount As Integer, I As Integer

        On Error GoTo ErrorCatch


        ' Each call replaces the status form, so after it returns the shared reference points to
        ' the new window.
        If Not (frmStatusFormDisplay Is Nothing) Then
            frmStatusFormDisplay.Close()
        End If

        frmStatusFormDisplay = New frmStatusForm
        frmStatusFormDisplay.Show()

        datestring = "13950 - Error Mounting Folder"

10000:
        outlookFolder = gOutlookNamespace.GetDefaultFolder(Default_Folder_ID)

10005:
        ' If the folder cannot be obtained, the routine returns quietly with the new status form
        ' still shown.
        If outlookFolder Is Nothing Then Exit Sub 'Problem accessing the folder. Exit gracefully.

10007:
        itmItems = outlookFolder.Items

        If itmItems.Count > 0 Then
            MyItemCount = itmItems.Count()

            On Error Resume Next
            ' Outlook Items are 1-based, so indexes run from Count down to 1.
            For I = MyItemCount To 1 Step -1
                ' Example: with 12 items, progress shows "Cleaning: 12/10" and then "Cleaning:
                ' 12/5". DoEvents lets the forms repaint between updates.
                If I Mod 5 = 0 Then
                    strFormStatusPanel = "Cleaning: " & MyItemCount & "/" & I
                    frmStatusFormDisplay.StatusBar1.Panels(1).Text = "Cleaning: " & MyItemCount & "/" & I
                    System.Windows.Forms.Application.DoEvents()
                End If
                On Error Resume Next
                If Err.Number <> 0 Then
                    Err.Clear()
                    GoTo Next_RecordSet
                End If

10010:
                ' An item that cannot be fetched is skipped by jumping to Next_RecordSet.
                objItem = itmItems.item(I)

                If Err.Number <> 0 Then
                    Err.Clear()
                    GoTo Next_RecordSet
                End If

10015:
                If Not (outlookFolder Is Nothing) Then
10020:
                    objItem.BillingInformation = ""
10025:
                    objItem.Save()
                End If

                ' Errors from setting or saving the item are cleared so the loop moves on to the
                ' next index.
                If Err.Number <> 0 Then
                    Err.Clear()
                End If

Next_RecordSet:
            Next I


        End If

Next_Record:
Exit_Routine:
        Exit Sub
ErrorCatch:
        Call MsgBox("Error on Clean Billing Information in Outlook Folder. Error: " & Err.Description)
        ' Resume clears the error state and leaves through Exit_Routine.
        Resume Exit_Routine
    End Sub


End Class
