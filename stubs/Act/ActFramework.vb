' Stand-in for the ACT! framework (Act.Framework, Act.Shared), the host CRM, which is not to be
' had here and is not rebuilt. Its database is the .pad file the user picks, here a plain XML
' file (see Sample.pad beside this file): users with their passwords and their own contact
' records, the contact field descriptors, contacts with their field values, groups with their
' hierarchy and members, activities, notes and histories. LogOn reads the file and refuses a user
' or password it doesn't hold; changes are written back to it. Only the members the program
' calls are here.
Option Strict Off
Imports System.Xml.Linq

Namespace Act.Framework

    Public Class ActFramework

        Friend Document As XDocument
        Friend strFile As String
        Friend strUser As String

        Public Sub LogOn(ByVal strDatabase As String, ByVal strUserName As String, ByVal strPassword As String)
            Dim doc As XDocument = XDocument.Load(strDatabase)
            Dim user As XElement = doc.Root.Element("Users").Elements("User").FirstOrDefault(
                Function(u) String.Equals(CStr(u.@name), strUserName, StringComparison.OrdinalIgnoreCase))
            If user Is Nothing OrElse CStr(user.@password) <> strPassword Then
                Throw New UnauthorizedAccessException("Invalid user name or password for " & strDatabase & ".")
            End If
            Document = doc
            strFile = strDatabase
            strUser = user.@name
        End Sub

        Public ReadOnly Property IsLoggedOn As Boolean
            Get
                Return Document IsNot Nothing
            End Get
        End Property

        Public Sub LogOff()
            Document = Nothing
        End Sub

        Public ReadOnly Property Contacts As Contacts.ContactManager
            Get
                Return New Contacts.ContactManager(Me)
            End Get
        End Property

        Public ReadOnly Property Groups As Groups.GroupManager
            Get
                Return New Groups.GroupManager(Me)
            End Get
        End Property

        Public ReadOnly Property Activities As Activities.ActivityManager
            Get
                Return New Activities.ActivityManager(Me)
            End Get
        End Property

        Friend Sub Save()
            Document.Save(strFile)
        End Sub

        ' The contact record ID of the user who logged on.
        Friend Function User_Contact() As String
            Return Document.Root.Element("Users").Elements("User").First(Function(u) u.@name = strUser).@contact
        End Function

        ' The name of the user whose contact record has this ID, "" for none.
        Friend Function User_Name(ByVal strContactID As String) As String
            Dim user As XElement = Document.Root.Element("Users").Elements("User").FirstOrDefault(Function(u) String.Equals(u.@contact, strContactID, StringComparison.OrdinalIgnoreCase))
            Return If(user Is Nothing, "", CStr(user.@name))
        End Function

    End Class

End Namespace

Namespace Act.Framework.Contacts

    Public Class ContactManager

        Private ReadOnly Framework As ActFramework

        Friend Sub New(ByVal framework As ActFramework)
            Me.Framework = framework
        End Sub

        Public Function GetContactFieldDescriptors() As ContactFieldDescriptor()
            Return Framework.Document.Root.Element("Fields").Elements("Field").Select(
                Function(f) New ContactFieldDescriptor(f.@name, f.@displayName, CInt(f.@type))).ToArray()
        End Function

        ' The contact record of the user who logged on.
        Public Function GetMyRecord() As Contact
            Dim user As XElement = Framework.Document.Root.Element("Users").Elements("User").First(Function(u) u.@name = Framework.strUser)
            Return New ContactList(Framework, {user.@contact}).First()
        End Function

        ' The contact records of the database's users.
        Public Function GetContactsUsers(ByVal sortCriteria As Object) As ContactList
            ' The sort argument is ignored in this stub, so the users' contact records come in the
            ' order the file lists the users; the ACT! framework orders the list by the sort
            ' criteria it is given.
            Return New ContactList(Framework, Framework.Document.Root.Element("Users").Elements("User").Select(Function(u) u.@contact))
        End Function

        ' Every contact, in the order the database holds them.
        Public Function GetContacts(ByVal sortCriteria As Object) As ContactList
            ' The sort argument is ignored in this stub, unlike the ACT! framework, which orders
            ' the contacts by the sort criteria it is given.
            Return New ContactList(Framework, Framework.Document.Root.Element("Contacts").Elements("Contact").Select(Function(c) CStr(c.@id)))
        End Function

        Public Function CreateContact() As Contact
            Dim element As New XElement("Contact", New XAttribute("id", Guid.NewGuid().ToString()))
            Framework.Document.Root.Element("Contacts").Add(element)
            Return New Contact(Framework, element)
        End Function

    End Class

    Public Class ContactFieldDescriptor

        Public ReadOnly Property Name As String
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property ACTFieldType As Integer

        Friend Sub New(ByVal strName As String, ByVal strDisplayName As String, ByVal iType As Integer)
            Name = strName
            DisplayName = strDisplayName
            ACTFieldType = iType
        End Sub

    End Class

    Public Class Contact

        Private ReadOnly Framework As ActFramework
        Friend ReadOnly Element As XElement

        Friend Sub New(ByVal framework As ActFramework, ByVal element As XElement)
            Me.Framework = framework
            Me.Element = element
        End Sub

        Public ReadOnly Property ID As Guid
            Get
                Return New Guid(CStr(Element.@id))
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                Return Element.Elements("Value").Where(Function(v) v.@field = "TBL_CONTACT.FULLNAME").Select(Function(v) v.Value).FirstOrDefault()
            End Get
        End Property

        ' The value of a field (TBL_CONTACT.* name), "" when it has none.
        Public Property Fields(ByVal strField As String) As String
            Get
                Dim v As XElement = Element.Elements("Value").FirstOrDefault(Function(e) String.Equals(e.@field, strField, StringComparison.OrdinalIgnoreCase))
                Return If(v Is Nothing, "", v.Value)
            End Get
            Set(ByVal value As String)
                Dim v As XElement = Element.Elements("Value").FirstOrDefault(Function(e) String.Equals(e.@field, strField, StringComparison.OrdinalIgnoreCase))
                If v Is Nothing Then
                    Element.Add(New XElement("Value", New XAttribute("field", strField), value))
                Else
                    v.Value = value & ""
                End If
            End Set
        End Property

        Public ReadOnly Property IsPrivate As Boolean
            Get
                Return CStr(Element.@private) = "true"
            End Get
        End Property

        ' The groups the contact is a member of.
        Public Function GetGroups() As List(Of Groups.Group)
            Dim strID As String = Element.@id
            Return Framework.Document.Root.Element("Groups").Elements("Group").Where(Function(g) g.Elements("Member").Any(Function(m) String.Equals(m.@contact, strID, StringComparison.OrdinalIgnoreCase))) _
                .Select(Function(g) New Groups.Group(Framework, g)).ToList()
        End Function

        Public Function GetNotes() As List(Of Notes.Note)
            Dim strID As String = Element.@id
            Return Framework.Document.Root.Element("Notes").Elements("Note").Where(Function(n) String.Equals(n.@contact, strID, StringComparison.OrdinalIgnoreCase)) _
                .Select(Function(n) New Notes.Note(Framework, n)).ToList()
        End Function

        Public Function GetHistories() As List(Of Histories.History)
            Dim strID As String = Element.@id
            Return Framework.Document.Root.Element("Histories").Elements("History").Where(Function(h) String.Equals(h.@contact, strID, StringComparison.OrdinalIgnoreCase)) _
                .Select(Function(h) New Histories.History(Framework, h)).ToList()
        End Function

        ' The user whose record manages this contact.
        Public ReadOnly Property RecordManagerID As Guid
            Get
                Return If(Element.@owner Is Nothing, Guid.Empty, New Guid(CStr(Element.@owner)))
            End Get
        End Property

        Public ReadOnly Property LastModified As Date
            Get
                Return If(Element.@lastModified Is Nothing, Date.MinValue, Xml.XmlConvert.ToDateTime(Element.@lastModified, Xml.XmlDateTimeSerializationMode.Local))
            End Get
        End Property

        ' Writes the contact back to the database, stamped with the time of the change; the full
        ' name follows the first, middle and last names, as ACT! composes it.
        Public Sub Update()
            Dim strFullName As String = String.Join(" ", {"FIRSTNAME", "MIDDLENAME", "LASTNAME"}.Select(Function(f) Trim(Fields("TBL_CONTACT." & f))).Where(Function(v) v <> "").ToArray())
            If strFullName <> "" Then Fields("TBL_CONTACT.FULLNAME") = strFullName
            Element.SetAttributeValue("lastModified", Now)
            Framework.Save()
        End Sub

        ' Removes the contact, its group memberships, activities, notes and histories.
        Public Sub Delete()
            Dim strID As String = Element.@id
            Framework.Document.Root.Descendants().Where(Function(e) e.Name <> "User" AndAlso String.Equals(CStr(e.@contact), strID, StringComparison.OrdinalIgnoreCase)).Remove()
            Element.Remove()
            Framework.Save()
        End Sub

        Public Sub AddNote(ByVal strText As String)
            Framework.Document.Root.Element("Notes").Add(New XElement("Note", New XAttribute("id", Guid.NewGuid().ToString()), New XAttribute("contact", CStr(Element.@id)),
                New XAttribute("date", Now), New XAttribute("owner", Framework.User_Contact()), strText))
            Update()
        End Sub

    End Class

    Public Class ContactList
        Implements IEnumerable(Of Contact)

        Private ReadOnly Items As List(Of Contact)

        Friend Sub New(ByVal framework As ActFramework, ByVal ids As IEnumerable(Of String))
            Dim contacts As IEnumerable(Of XElement) = framework.Document.Root.Element("Contacts").Elements("Contact")
            Items = ids.Select(Function(id) contacts.FirstOrDefault(Function(c) String.Equals(c.@id, id, StringComparison.OrdinalIgnoreCase))) _
                       .Where(Function(c) c IsNot Nothing).Select(Function(c) New Contact(framework, c)).ToList()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Contact) Implements IEnumerable(Of Contact).GetEnumerator
            Return Items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function

    End Class

End Namespace

Namespace Act.Framework.Notes

    Public Class Note

        Private ReadOnly Framework As ActFramework
        Friend ReadOnly Element As XElement

        Friend Sub New(ByVal framework As ActFramework, ByVal element As XElement)
            Me.Framework = framework
            Me.Element = element
        End Sub

        Public ReadOnly Property NoteText As String
            Get
                Return Element.Value
            End Get
        End Property

        Public ReadOnly Property DisplayDate As Date
            Get
                Return Xml.XmlConvert.ToDateTime(Element.@date, Xml.XmlDateTimeSerializationMode.Local)
            End Get
        End Property

        Public ReadOnly Property OwnerName As String
            Get
                Return Framework.User_Name(Element.@owner)
            End Get
        End Property

    End Class

End Namespace

Namespace Act.Framework.Histories

    Public Class History

        Private ReadOnly Framework As ActFramework
        Friend ReadOnly Element As XElement

        Friend Sub New(ByVal framework As ActFramework, ByVal element As XElement)
            Me.Framework = framework
            Me.Element = element
        End Sub

        Public ReadOnly Property Regarding As String
            Get
                Return Element.@regarding
            End Get
        End Property

        Public ReadOnly Property Details As String
            Get
                Return Element.Value
            End Get
        End Property

        Public ReadOnly Property StartTime As Date
            Get
                Return Xml.XmlConvert.ToDateTime(Element.@date, Xml.XmlDateTimeSerializationMode.Local)
            End Get
        End Property

        ' The kind of history (call completed, meeting held, ...), by the program's numbers.
        Public ReadOnly Property HistoryType As Integer
            Get
                Return CInt(Element.@type)
            End Get
        End Property

        Public ReadOnly Property OwnerName As String
            Get
                Return Framework.User_Name(Element.@owner)
            End Get
        End Property

    End Class

End Namespace

Namespace Act.Framework.Activities

    Public Class ActivityManager

        Private ReadOnly Framework As ActFramework

        Friend Sub New(ByVal framework As ActFramework)
            Me.Framework = framework
        End Sub

        ' Every activity: meetings, calls and to-dos.
        Public Function GetActivities(ByVal sortCriteria As Object) As List(Of Activity)
            Return Framework.Document.Root.Element("Activities").Elements("Activity").Select(Function(a) New Activity(Framework, a)).ToList()
        End Function

        ' A new activity ("Meeting", "Call" or "ToDo") with a contact, kept once it is updated.
        Public Function CreateActivity(ByVal strType As String, ByVal ContactID As Guid) As Activity
            Dim element As New XElement("Activity", New XAttribute("id", Guid.NewGuid().ToString()), New XAttribute("type", strType), New XAttribute("contact", ContactID.ToString()),
                                        New XAttribute("priority", 1), New XAttribute("owner", Framework.User_Contact()))
            Framework.Document.Root.Element("Activities").Add(element)
            Return New Activity(Framework, element)
        End Function

    End Class

    Public Class Activity

        Private ReadOnly Framework As ActFramework
        Friend ReadOnly Element As XElement

        Friend Sub New(ByVal framework As ActFramework, ByVal element As XElement)
            Me.Framework = framework
            Me.Element = element
        End Sub

        Public ReadOnly Property ActivityId As Guid
            Get
                Return New Guid(CStr(Element.@id))
            End Get
        End Property

        ' "Meeting", "Call" or "ToDo".
        Public ReadOnly Property ActivityType As String
            Get
                Return Element.@type
            End Get
        End Property

        Public ReadOnly Property ContactID As Guid
            Get
                Return New Guid(CStr(Element.@contact))
            End Get
        End Property

        Public Property Regarding As String
            Get
                Return Element.@regarding & ""
            End Get
            Set(ByVal value As String)
                Element.SetAttributeValue("regarding", value)
            End Set
        End Property

        Public Property StartTime As Date
            Get
                Return Xml.XmlConvert.ToDateTime(Element.@start, Xml.XmlDateTimeSerializationMode.Local)
            End Get
            Set(ByVal value As Date)
                Element.SetAttributeValue("start", value)
            End Set
        End Property

        Public Property EndTime As Date
            Get
                Return Xml.XmlConvert.ToDateTime(If(Element.@end, Element.@start), Xml.XmlDateTimeSerializationMode.Local)
            End Get
            Set(ByVal value As Date)
                Element.SetAttributeValue("end", value)
            End Set
        End Property

        ' 0 high, 1 medium, 2 low.
        Public ReadOnly Property Priority As Integer
            Get
                Return CInt(Element.@priority)
            End Get
        End Property

        Public ReadOnly Property IsPrivate As Boolean
            Get
                Return CStr(Element.@private) = "true"
            End Get
        End Property

        Public ReadOnly Property IsCleared As Boolean
            Get
                Return CStr(Element.@cleared) = "true"
            End Get
        End Property

        Public ReadOnly Property HasAlarm As Boolean
            Get
                Return CStr(Element.@alarm) = "true"
            End Get
        End Property

        Public ReadOnly Property RecordManagerID As Guid
            Get
                Return If(Element.@owner Is Nothing, Guid.Empty, New Guid(CStr(Element.@owner)))
            End Get
        End Property

        ' The name of the user who manages the activity.
        Public ReadOnly Property OwnerName As String
            Get
                Return Framework.User_Name(Element.@owner)
            End Get
        End Property

        Public ReadOnly Property LastModified As Date
            Get
                Return If(Element.@lastModified Is Nothing, Date.MinValue, Xml.XmlConvert.ToDateTime(Element.@lastModified, Xml.XmlDateTimeSerializationMode.Local))
            End Get
        End Property

        ' Writes the activity back to the database, stamped with the time of the change.
        Public Sub Update()
            Element.SetAttributeValue("lastModified", Now)
            Framework.Save()
        End Sub

        Public Sub Delete()
            Element.Remove()
            Framework.Save()
        End Sub

    End Class

End Namespace

Namespace Act.Framework.Groups

    Public Class GroupManager

        Private ReadOnly Framework As ActFramework

        Friend Sub New(ByVal framework As ActFramework)
            Me.Framework = framework
        End Sub

        Public Function GetGroupFieldDescriptor(ByVal strName As String) As GroupFieldDescriptor
            Return New GroupFieldDescriptor(strName)
        End Function

        ' Every group, sorted by the first criterion when it is the hierarchy level.
        Public Function GetGroups(ByVal criteria() As Act.Shared.Collections.SortCriteria) As GroupList
            Dim groups As List(Of Group) = Framework.Document.Root.Element("Groups").Elements("Group").Select(Function(g) New Group(Framework, g)).ToList()
            ' Only a first criterion on TBL_GROUP.HIERLEVEL changes the order here; a criterion on
            ' any other field, and every criterion after the first, is ignored in this stub,
            ' whereas the ACT! framework sorts the groups by each criterion it is given.
            If criteria IsNot Nothing AndAlso criteria.Length > 0 AndAlso criteria(0).Descriptor IsNot Nothing AndAlso criteria(0).Descriptor.Name = "TBL_GROUP.HIERLEVEL" Then
                groups = If(criteria(0).Direction = ComponentModel.ListSortDirection.Ascending,
                            groups.OrderBy(Function(g) g.HierarchyLevel), groups.OrderByDescending(Function(g) g.HierarchyLevel)).ToList()
            End If
            Return New GroupList(groups)
        End Function

    End Class

    Public Class GroupFieldDescriptor

        Public ReadOnly Property Name As String

        Friend Sub New(ByVal strName As String)
            Name = strName
        End Sub

    End Class

    Public Class Group

        Private ReadOnly Framework As ActFramework
        Friend ReadOnly Element As XElement

        Friend Sub New(ByVal framework As ActFramework, ByVal element As XElement)
            Me.Framework = framework
            Me.Element = element
        End Sub

        Public ReadOnly Property ID As Guid
            Get
                Return New Guid(CStr(Element.@id))
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return Element.@name
            End Get
        End Property

        Public Sub AddContact(ByVal ACTContact As Contacts.Contact)
            If Not Element.Elements("Member").Any(Function(m) String.Equals(m.@contact, ACTContact.ID.ToString, StringComparison.OrdinalIgnoreCase)) Then
                Element.Add(New XElement("Member", New XAttribute("contact", ACTContact.ID.ToString)))
                Framework.Save()
            End If
        End Sub

        ' The group's own members.
        Public Function GetContacts() As Contacts.ContactList
            Return New Contacts.ContactList(Framework, Element.Elements("Member").Select(Function(m) CStr(m.@contact)))
        End Function

        ' Guid.Empty for a group at the top.
        Public ReadOnly Property ParentID As Guid
            Get
                Return If(Element.@parent Is Nothing, Guid.Empty, New Guid(CStr(Element.@parent)))
            End Get
        End Property

        ' 0 at the top, one more for each parent above.
        Public ReadOnly Property HierarchyLevel As Integer
            Get
                Dim iLevel As Integer = 0
                Dim parent As XElement = Element
                Do While parent.@parent IsNot Nothing
                    Dim strParent As String = parent.@parent
                    parent = Element.Parent.Elements("Group").First(Function(g) g.@id = strParent)
                    iLevel += 1
                Loop
                Return iLevel
            End Get
        End Property

    End Class

    Public Class GroupList
        Implements IEnumerable(Of Group)

        Private ReadOnly Items As List(Of Group)

        Friend Sub New(ByVal items As List(Of Group))
            Me.Items = items
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Group) Implements IEnumerable(Of Group).GetEnumerator
            Return Items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function

    End Class

End Namespace

Namespace Act.Shared.Collections

    Public Class SortCriteria

        Friend ReadOnly Descriptor As Act.Framework.Groups.GroupFieldDescriptor
        Friend ReadOnly Direction As ComponentModel.ListSortDirection

        ' The direction may hold a value outside ListSortDirection (the caller converts a
        ' SortOrder); anything but Ascending sorts descending.
        Public Sub New(ByVal descriptor As Object, ByVal direction As ComponentModel.ListSortDirection)
            Me.Descriptor = TryCast(descriptor, Act.Framework.Groups.GroupFieldDescriptor)
            Me.Direction = direction
        End Sub

    End Class

End Namespace
