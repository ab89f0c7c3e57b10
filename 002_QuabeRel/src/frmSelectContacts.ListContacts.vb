Partial Friend Class frmSelectContacts

    ''' <summary>
    ''' Lists the ACT! contacts that a conversion type selects, as the synchronization will take
    ''' them (Select_ACT_Contacts), with their names and companies. Item 2 of each item's coded Tag
    ''' is the contact ID. Close stops the listing.
    ''' </summary>
    Public Sub List_Selected_2005Contacts(ByVal iType As ContactFilterType, ByVal strFilterLabel As String, ByVal strACTUser As String, ByVal strACTPassword As String, ByVal strGroupID As String, ByVal strLookupFieldID As String, ByVal iComparer As LookupComparer, ByVal strLookupValue As String, ByVal bolIncludePrivate As Boolean, ByVal strLookupFieldType As String, ByVal strFilename As String, Optional ByVal bolIncludeSubgroups As Boolean = False)

        Dim ACTContact As Act.Framework.Contacts.Contact

        bolListingContacts = True
        bolStopListingContacts = False
        ListContacts.Items.Clear()
        StatusBar1.Panels(1).Text = "Listing Contacts ..."
        For Each ACTContact In Select_ACT_Contacts(iType, strGroupID, bolIncludeSubgroups, strLookupFieldID, iComparer, strLookupValue, strLookupFieldType, bolIncludePrivate, strFilename)
            System.Windows.Forms.Application.DoEvents()
            If bolStopListingContacts Then Exit For
            With ListContacts.Items.Add(ACTContact.FullName)
                .SubItems.Add(ACTContact.Fields("TBL_CONTACT.COMPANYNAME"))
                .Tag = "-:::-" & ACTContact.FullName & "-:::-" & ACTContact.ID.ToString & "-:::-"
            End With
            StatusBar1.Panels(0).Text = "Total Contacts: " & ListContacts.Items.Count
        Next
        StatusBar1.Panels(0).Text = "Total Contacts: " & ListContacts.Items.Count
        StatusBar1.Panels(1).Text = ""
        bolListingContacts = False

    End Sub

End Class
