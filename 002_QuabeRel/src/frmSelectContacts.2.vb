Partial Friend Class frmSelectContacts

    Public Sub List_Selected_2005Contacts(ByVal iType As ContactFilterType, ByVal strFilterLabel As String, ByVal strACTUser As String, ByVal strACTPassword As String, ByVal strGroupID As String, ByVal strLookupFieldID As String, ByVal iComparer As LookupComparer, ByVal strLookupValue As String, ByVal bolIncludePrivate As Boolean, ByVal strLookupFieldType As String, ByVal strFilename As String)
        Not_Yet_Available("Listing the selected contacts")
    End Sub

End Class
