Imports ADODB

''' <summary>
''' Scans the user properties of the contacts in the Outlook Contacts folder and adds each one not
''' yet known to the Outlook field list and to Outlook_Fields, with its type, as
''' frmAddOutlookUserProperty does for one property.
''' </summary>
Public Class frmRetrieveUserFields

    Private Sub btnRetrieve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetrieve.Click

        Dim Outlook_Fields As New Recordset
        Dim OutlookItem As Object
        Dim OutlookProperty As Object

        On Error GoTo Err_Handler

        If gOutlookNamespace Is Nothing Then
            If Not Start_Outlook("", "") Then Exit Sub
        End If

        Open_Records("Outlook_Fields", CursorLocationEnum.adUseServer, "Retrieve User Fields:1", Outlook_Fields)
        For Each OutlookItem In gOutlookNamespace.GetDefaultFolder(olFolderContacts).Items
            For Each OutlookProperty In OutlookItem.UserProperties
                If Check_If_Outlook_Field_Exists(OutlookProperty.Name) = False Then
                    Add_Outlook_Field(OutlookProperty.Name, OutlookProperty.Type, True)
                    Outlook_Fields.AddNew()
                    Outlook_Fields.Fields("Outlook_Field").Value = OutlookProperty.Name
                    Outlook_Fields.Fields("Outlook_Field_Type").Value = OutlookProperty.Type
                    Outlook_Fields.Update()
                    ListFoundFields.Items.Add(OutlookProperty.Name)
                End If
            Next
        Next
        Close_Records(Outlook_Fields)
        MsgBox(ListFoundFields.Items.Count & " user properties added to the Outlook fields.")
Exit_Handler:
        Exit Sub
Err_Handler:
        Close_Records(Outlook_Fields)
        MsgBox("Error on retrieving Outlook user properties. Error: " & Err.Description)
        Resume Exit_Handler

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
