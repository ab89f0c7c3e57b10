' Stand-in for Microsoft Outlook (ProgId "Outlook.Application"), the host mail program, which is
' not to be had here and is not rebuilt, and for its MAPI helper (ProgIds PCRM44.*). It keeps the
' default Contacts (10), Calendar (9) and Tasks (13) folders and their items in one file,
' Outlook.xml in the user's local application data folder (OutlookStandIn), written on every
' Save and Delete, so a synchronization's result can be read there and a later run sees it.
' Only the members the program calls are here.
Option Strict Off
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Outlook

    <ProgId("Outlook.Application")>
    Public Class Application

        ''' <summary>
        ''' strType is ignored, and each call returns a new NameSpace over the one shared store.
        ''' </summary>
        Public Function GetNamespace(ByVal strType As String) As [NameSpace]
            Return New [NameSpace]()
        End Function

        ''' <summary>
        ''' This does nothing, whereas Outlook's Quit closes the application.
        ''' </summary>
        Public Sub Quit()
        End Sub

    End Class

    Public Class [NameSpace]

        Private ReadOnly Property Folders As Store
            Get
                Return Store.Current()
            End Get
        End Property

        ''' <summary>
        ''' All the arguments are ignored and no profile is opened, whereas Outlook logs on to a
        ''' MAPI profile here.
        ''' </summary>
        Public Sub Logon(Optional ByVal Profile As Object = Nothing, Optional ByVal Password As Object = Nothing, Optional ByVal ShowDialog As Object = Nothing, Optional ByVal NewSession As Object = Nothing)
        End Sub

        Public ReadOnly Property CurrentUser As Recipient
            Get
                Return New Recipient()
            End Get
        End Property

        ''' <summary>
        ''' Only types 10, 9 and 13 exist here, so any other type gives Nothing instead of one of
        ''' Outlook's other default folders.
        ''' </summary>
        Public Function GetDefaultFolder(ByVal FolderType As Integer) As MAPIFolder
            Return Folders.Folder(FolderType)
        End Function

        ''' <summary>
        ''' Recipient is ignored, so this returns the current user's own folder rather than another
        ''' user's shared folder as Outlook does.
        ''' </summary>
        Public Function GetSharedDefaultFolder(ByVal Recipient As Object, ByVal FolderType As Integer) As MAPIFolder
            Return Folders.Folder(FolderType)
        End Function

        Public Function GetFolderFromID(ByVal EntryIDFolder As String, Optional ByVal EntryIDStore As Object = Nothing) As MAPIFolder
            Dim f As MAPIFolder = Folders.All.FirstOrDefault(Function(x) x.EntryID = EntryIDFolder)
            If f Is Nothing Then Throw New COMException("The operation failed. An object could not be found.")
            Return f
        End Function

        Public Function GetItemFromID(ByVal EntryIDItem As String, Optional ByVal EntryIDStore As Object = Nothing) As OutlookItem
            For Each f As MAPIFolder In Folders.All
                Dim item As OutlookItem = f.Items.List.FirstOrDefault(Function(x) x.EntryID = EntryIDItem)
                If item IsNot Nothing Then Return item
            Next
            Throw New COMException("The operation failed. An object could not be found.")
        End Function

    End Class

    Public Class Recipient

        ''' <summary>
        ''' This always returns True, without the address-book lookup that Outlook makes.
        ''' </summary>
        Public Function Resolve() As Boolean
            Return True
        End Function

    End Class

    ' The three default folders and the file they are kept in. Every Application of a process
    ' shares one store, read again when another process has written the file since.
    Friend Class Store

        Friend ReadOnly All As New List(Of MAPIFolder)
        Private ReadOnly strFile As String
        Private dWritten As Date
        Private Shared Shared_Store As Store

        Friend Shared Function Current() As Store
            Dim strFile As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "OutlookStandIn", "Outlook.xml")
            If Shared_Store Is Nothing OrElse Shared_Store.strFile <> strFile Then
                Shared_Store = New Store(strFile)
            ElseIf Written(strFile) <> Shared_Store.dWritten Then
                Shared_Store.Load()
            End If
            Return Shared_Store
        End Function

        Private Shared Function Written(ByVal strFile As String) As Date
            Return If(IO.File.Exists(strFile), IO.File.GetLastWriteTimeUtc(strFile), Date.MinValue)
        End Function

        Private Sub New(ByVal strStoreFile As String)
            strFile = strStoreFile
            All.Add(New MAPIFolder(Me, 10, "Contacts"))
            All.Add(New MAPIFolder(Me, 9, "Calendar"))
            All.Add(New MAPIFolder(Me, 13, "Tasks"))
            Load()
        End Sub

        Private Sub Load()
            For Each f As MAPIFolder In All
                f.Items.List.Clear()
            Next
            dWritten = Written(strFile)
            If IO.File.Exists(strFile) Then
                For Each xFolder As XElement In XDocument.Load(strFile).Root.Elements("Folder")
                    Dim f As MAPIFolder = Folder(CInt(xFolder.@type))
                    For Each xItem As XElement In xFolder.Elements("Item")
                        f.Items.List.Add(OutlookItem.Load(f, xItem))
                    Next
                Next
            End If
        End Sub

        Friend Function Folder(ByVal iType As Integer) As MAPIFolder
            Return All.FirstOrDefault(Function(f) f.iType = iType)
        End Function

        Friend Sub Save()
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strFile))
            Call New XDocument(New XElement("Outlook", All.Select(Function(f) New XElement("Folder", New XAttribute("type", f.iType),
                f.Items.List.Select(Function(i) i.ToXml()))))).Save(strFile)
            dWritten = Written(strFile)
        End Sub

    End Class

    Public Class MAPIFolder

        Friend ReadOnly Owner As Store
        Friend ReadOnly iType As Integer

        Public ReadOnly Property Name As String
        Public ReadOnly Property Items As Items

        Friend Sub New(ByVal owner As Store, ByVal iType As Integer, ByVal strName As String)
            Me.Owner = owner
            Me.iType = iType
            Name = strName
            Items = New Items(Me)
        End Sub

        Public ReadOnly Property EntryID As String
            Get
                Return "STANDIN-FOLDER-" & iType
            End Get
        End Property

        Public ReadOnly Property StoreID As String
            Get
                Return "STANDIN-STORE"
            End Get
        End Property

    End Class

    Public Class Items
        Implements IEnumerable

        Friend ReadOnly Folder As MAPIFolder
        Friend ReadOnly List As New List(Of OutlookItem)

        Friend Sub New(ByVal folder As MAPIFolder)
            Me.Folder = folder
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' 1-based, as Outlook's.
        Default Public ReadOnly Property Item(ByVal Index As Object) As OutlookItem
            Get
                Return List(CInt(Index) - 1)
            End Get
        End Property

        ' A new item of the folder's kind, kept once it is saved.
        Public Function Add(Optional ByVal Type As Object = Nothing) As OutlookItem
            ' Type is ignored, so the item is always of the folder's kind, whereas Outlook creates
            ' the item class that was asked for.
            Return OutlookItem.Create(Folder)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.ToList().GetEnumerator()
        End Function

    End Class

    Public Class OutlookItem

        Friend Folder As MAPIFolder

        ''' <summary>
        ''' EntryID and LastModificationTime are settable here, and ToXml writes them out because it
        ''' keeps only writable properties; in Outlook both are read-only.
        ''' </summary>
        Public Property EntryID As String = ""
        Public Property LastModificationTime As Date
        Public Property BillingInformation As String = ""
        Public Property Categories As String = ""
        Public Property Body As String = ""
        Public Property Subject As String = ""
        Public ReadOnly Property UserProperties As New UserProperties

        Friend Shared Function Create(ByVal folder As MAPIFolder) As OutlookItem
            Dim item As OutlookItem
            Select Case folder.iType
                Case 10 : item = New ContactItem
                Case 9 : item = New AppointmentItem
                Case Else : item = New TaskItem
            End Select
            item.Folder = folder
            Return item
        End Function

        Public Sub Save()
            If EntryID = "" Then
                EntryID = Guid.NewGuid().ToString("N").ToUpperInvariant()
                Folder.Items.List.Add(Me)
            End If
            LastModificationTime = Now
            Folder.Owner.Save()
        End Sub

        Public Sub Delete()
            Folder.Items.List.Remove(Me)
            Folder.Owner.Save()
        End Sub

        ' Every settable property that differs from a new item's, and the user properties.
        Friend Function ToXml() As XElement
            Dim x As New XElement("Item")
            Dim Blank As OutlookItem = Create(Folder)
            For Each p As PropertyInfo In [GetType]().GetProperties().Where(Function(q) q.CanWrite)
                Dim v As Object = p.GetValue(Me)
                If v IsNot Nothing AndAlso Not v.Equals(p.GetValue(Blank)) Then
                    x.Add(New XElement(p.Name, If(TypeOf v Is Date, CDate(v).ToString("o"), v.ToString())))
                End If
            Next
            For Each u As UserProperty In UserProperties.List
                ' Every value is written as text, so after a reload a user property's Value is a
                ' String whatever its Type, whereas Outlook keeps the value in its type.
                x.Add(New XElement("UserProperty", New XAttribute("name", u.Name), New XAttribute("type", u.Type), u.Value & ""))
            Next
            Return x
        End Function

        Friend Shared Function Load(ByVal folder As MAPIFolder, ByVal x As XElement) As OutlookItem
            Dim item As OutlookItem = Create(folder)
            For Each e As XElement In x.Elements()
                If e.Name = "UserProperty" Then
                    item.UserProperties.Add(e.@name, CInt(e.@type)).Value = e.Value
                Else
                    Dim p As PropertyInfo = item.GetType().GetProperty(e.Name.LocalName)
                    If p.PropertyType Is GetType(Date) Then
                        p.SetValue(item, Date.Parse(e.Value, Nothing, Globalization.DateTimeStyles.RoundtripKind))
                    Else
                        p.SetValue(item, Convert.ChangeType(e.Value, p.PropertyType))
                    End If
                End If
            Next
            Return item
        End Function

    End Class

    Public Class ContactItem
        Inherits OutlookItem
        Public Property Account As String = ""
        Public Property Anniversary As Date
        Public Property AssistantName As String = ""
        Public Property AssistantTelephoneNumber As String = ""
        Public Property Birthday As Date
        Public Property Business2TelephoneNumber As String = ""
        Public Property BusinessAddressCity As String = ""
        Public Property BusinessAddressCountry As String = ""
        Public Property BusinessAddressPostOfficeBox As String = ""
        Public Property BusinessAddressPostalCode As String = ""
        Public Property BusinessAddressState As String = ""
        Public Property BusinessAddressStreet As String = ""
        Public Property BusinessFaxNumber As String = ""
        Public Property BusinessHomePage As String = ""
        Public Property BusinessTelephoneNumber As String = ""
        Public Property CallbackTelephoneNumber As String = ""
        Public Property CarTelephoneNumber As String = ""
        Public Property Children As String = ""
        Public Property Companies As String = ""
        Public Property CompanyMainTelephoneNumber As String = ""
        Public Property CompanyName As String = ""
        Public Property ComputerNetworkName As String = ""
        Public Property CustomerID As String = ""
        Public Property Department As String = ""
        Public Property Email1Address As String = ""
        Public Property Email1AddressType As String = ""
        Public Property Email2Address As String = ""
        Public Property Email2AddressType As String = ""
        Public Property Email3Address As String = ""
        Public Property Email3AddressType As String = ""
        Public Property FTPSite As String = ""
        Public Property FileAs As String = ""
        Public Property FirstName As String = ""
        ''' <summary>
        ''' FullName, the name parts, FileAs and the address fields are independent plain strings
        ''' here, whereas Outlook keeps them linked; for example, setting FullName also sets
        ''' FirstName and LastName.
        ''' </summary>
        Public Property FullName As String = ""
        Public Property Gender As Integer
        Public Property GovernmentIDNumber As String = ""
        Public Property Hobby As String = ""
        Public Property Home2TelephoneNumber As String = ""
        Public Property HomeAddressCity As String = ""
        Public Property HomeAddressCountry As String = ""
        Public Property HomeAddressPostOfficeBox As String = ""
        Public Property HomeAddressPostalCode As String = ""
        Public Property HomeAddressState As String = ""
        Public Property HomeAddressStreet As String = ""
        Public Property HomeFaxNumber As String = ""
        Public Property HomeTelephoneNumber As String = ""
        Public Property IMAddress As String = ""
        Public Property ISDNNumber As String = ""
        Public Property Initials As String = ""
        Public Property InternetFreeBusyAddress As String = ""
        Public Property JobTitle As String = ""
        Public Property Journal As Boolean
        Public Property Language As String = ""
        Public Property LastName As String = ""
        Public Property MailingAddress As String = ""
        Public Property MailingAddressCity As String = ""
        Public Property MailingAddressCountry As String = ""
        Public Property MailingAddressPostOfficeBox As String = ""
        Public Property MailingAddressPostalCode As String = ""
        Public Property MailingAddressState As String = ""
        Public Property MailingAddressStreet As String = ""
        Public Property ManagerName As String = ""
        Public Property MiddleName As String = ""
        Public Property Mileage As String = ""
        Public Property MobileTelephoneNumber As String = ""
        Public Property NetMeetingAlias As String = ""
        Public Property NetMeetingServer As String = ""
        Public Property NickName As String = ""
        Public Property OfficeLocation As String = ""
        Public Property OrganizationalIDNumber As String = ""
        Public Property OtherAddress As String = ""
        Public Property OtherAddressCity As String = ""
        Public Property OtherAddressCountry As String = ""
        Public Property OtherAddressPostOfficeBox As String = ""
        Public Property OtherAddressPostalCode As String = ""
        Public Property OtherAddressState As String = ""
        Public Property OtherAddressStreet As String = ""
        Public Property OtherFaxNumber As String = ""
        Public Property OtherTelephoneNumber As String = ""
        Public Property PagerNumber As String = ""
        Public Property PersonalHomePage As String = ""
        Public Property PrimaryTelephoneNumber As String = ""
        Public Property Profession As String = ""
        Public Property RadioTelephoneNumber As String = ""
        Public Property ReferredBy As String = ""
        Public Property Spouse As String = ""
        Public Property Suffix As String = ""
        Public Property TTYTDDTelephoneNumber As String = ""
        Public Property TelexNumber As String = ""
        Public Property Title As String = ""
        Public Property User1 As String = ""
        Public Property User2 As String = ""
        Public Property User3 As String = ""
        Public Property User4 As String = ""
        Public Property WebPage As String = ""

        Public Property BusinessAddress As String = ""

    End Class

    Public Class AppointmentItem
        Inherits OutlookItem
        Public Property Start As Date
        Public Property [End] As Date
        Public Property ReminderSet As Boolean
        Public Property Importance As Integer = 1
        Public Property Sensitivity As Integer
    End Class

    Public Class TaskItem
        Inherits OutlookItem
        Public Property StartDate As Date
        Public Property DueDate As Date
        Public Property Complete As Boolean
        Public Property ReminderSet As Boolean
        Public Property Importance As Integer = 1
        Public Property Sensitivity As Integer
    End Class

    Public Class UserProperties
        Implements IEnumerable

        Friend ReadOnly List As New List(Of UserProperty)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As UserProperty
            Get
                If TypeOf Index Is String Then Return Find(Index)
                Return List(CInt(Index) - 1)
            End Get
        End Property

        Public Function Find(ByVal Name As String, Optional ByVal Custom As Object = Nothing) As UserProperty
            Return List.FirstOrDefault(Function(u) String.Equals(u.Name, Name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function Add(ByVal Name As String, ByVal Type As Integer, Optional ByVal AddToFolderFields As Object = Nothing, Optional ByVal DisplayFormat As Object = Nothing) As UserProperty
            Dim u As UserProperty = Find(Name)
            If u Is Nothing Then
                u = New UserProperty(Name, Type)
                List.Add(u)
            End If
            Return u
        End Function

        Public Sub Remove(ByVal Index As Integer)
            List.RemoveAt(Index - 1)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function

    End Class

    Public Class UserProperty

        Public ReadOnly Property Name As String
        Public ReadOnly Property Type As Integer
        Public Property Value As Object

        Friend Sub New(ByVal strName As String, ByVal iType As Integer)
            Name = strName
            Type = iType
        End Sub

    End Class

End Namespace

Namespace PCRM44

    ' The MAPI helper's utilities: Cleanup releases the helper's MAPI state, of which the stand-in
    ' keeps none.
    <ProgId("PCRM44.PCRM44MapiUtils")>
    Public Class PCRM44MapiUtils

        Public Sub Cleanup()
        End Sub

    End Class

    ' The MAPI helper's table over a folder's items.
    <ProgId("PCRM44.PCRM44MAPITable")>
    Public Class PCRM44MAPITable

        Public Property Item As Object

    End Class

    ' The MAPI helper's wrapper of one contact item, reading and writing through to it.
    <ProgId("PCRM44.PCRM44ContactItem")>
    Public Class PCRM44ContactItem

        Public Property Item As Object

        Public Property BillingInformation As String
            Get
                Return Item.BillingInformation
            End Get
            Set(ByVal value As String)
                Item.BillingInformation = value
            End Set
        End Property

        Public ReadOnly Property EntryID As String
            Get
                Return Item.EntryID
            End Get
        End Property

        Public ReadOnly Property LastModificationTime As Date
            Get
                Return Item.LastModificationTime
            End Get
        End Property

        Public ReadOnly Property FileAs As String
            Get
                Return Item.FileAs
            End Get
        End Property

        Public Sub Save()
            Item.Save()
        End Sub

    End Class

End Namespace
