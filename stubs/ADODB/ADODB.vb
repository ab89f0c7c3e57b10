' Stand-in for ADO (ADODB), which is not to be had under Mono: Connection, Recordset, Field and
' Fields over a real SQLite file through Mono.Data.Sqlite. The connection string's Data Source
' (the .accdb path) names the SQLite file. A recordset holds its rows in memory, each with its
' SQLite rowid, and writes every AddNew/Update/Delete through to the file at once. The Jet SQL the
' program sends is translated to SQLite; text comparisons ignore case, as Jet's do.
Option Strict Off
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB

    Public Enum CursorLocationEnum
        adUseServer = 2
        adUseClient = 3
    End Enum

    Public Enum CursorTypeEnum
        adOpenKeyset = 1
        adOpenDynamic = 2
    End Enum

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Enum SeekEnum
        adSeekFirstEQ = 1
    End Enum

    Public Enum CommandTypeEnum
        adCmdText = 1
        adCmdTableDirect = 512
    End Enum

    Public Enum SearchDirectionEnum
        adSearchForward = 1
    End Enum

    Public Enum AffectEnum
        adAffectCurrent = 1
    End Enum

    Public Enum DataTypeEnum
        adInteger = 3
        adDouble = 5
        adDate = 7
        adBoolean = 11
        adVarChar = 200
    End Enum

    ' The SQLite connections, one per file, kept open for the life of the program.
    Friend Module Database

        Private ReadOnly Connections As New Dictionary(Of String, SqliteConnection)(StringComparer.OrdinalIgnoreCase)

        Function Connect(ByVal strConnection As String) As SqliteConnection
            Dim m As Match = Regex.Match(strConnection, "Data Source=([^;]*)", RegexOptions.IgnoreCase)
            Dim strFile As String = m.Groups(1).Value.Trim()
            If IO.Path.DirectorySeparatorChar = "/"c Then strFile = strFile.Replace("\", "/")
            If Not IO.File.Exists(strFile) Then Throw New IO.FileNotFoundException("Could not find file '" & strFile & "'.")
            If Not Connections.ContainsKey(strFile) Then
                Dim db As New SqliteConnection("Data Source=" & strFile)
                db.Open()
                Connections(strFile) = db
            End If
            Return Connections(strFile)
        End Function

        ' Jet SQL to SQLite.
        Function Translate(ByVal strSql As String) As String
            Dim s As String = strSql.Trim().TrimEnd(";"c)
            s = Regex.Replace(s, "\s+WITH\s+COMPRESSION", "", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "(CHARACTER\s*\(\s*\d+\s*\))", "$1 COLLATE NOCASE", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "^CREATE\s+INDEX\s+(.*?)\s+WITH\s+PRIMARY$", "CREATE UNIQUE INDEX $1", RegexOptions.IgnoreCase)
            ' SQLite's index names are the database's, Jet's the table's: the table's name is added.
            s = Regex.Replace(s, "^CREATE\s+(UNIQUE\s+)?INDEX\s+(\w+)\s+ON\s+(\w+)", "CREATE $1INDEX $2_$3 ON $3", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "^DELETE\s+\*\s+FROM", "DELETE FROM", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bSET\s+\w+\.", "SET ", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, """((?:[^""]|"""")*)""", Function(q) "'" & q.Groups(1).Value.Replace("""""", """").Replace("'", "''") & "'")
            Return s
        End Function

        Function Execute(ByVal db As SqliteConnection, ByVal strSql As String, ByVal ParamArray values() As Object) As Integer
            Using cmd As New SqliteCommand(strSql, db)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

    End Module

    Public Class Connection

        Private db As SqliteConnection

        Public ReadOnly Property State As Integer
            Get
                Return If(db Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        ''' <summary>
        ''' UserID, Password and Options are ignored here, while ADO hands the credentials and
        ''' options on to the provider.
        ''' </summary>
        Public Sub Open(ByVal ConnectionString As String, Optional ByVal UserID As Object = Nothing, Optional ByVal Password As Object = Nothing, Optional ByVal Options As Object = Nothing)
            db = Database.Connect(ConnectionString)
        End Sub

        ''' <summary>
        ''' ADO's Execute is a function returning a Recordset; this one returns nothing and ignores
        ''' Options, so a row-returning query yields no rows here.
        ''' </summary>
        Public Sub Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Options As Object = Nothing)
            RecordsAffected = Database.Execute(db, Database.Translate(CommandText))
        End Sub

        ''' <summary>
        ''' Only the reference is dropped and the SQLite connection stays open; closing a Connection
        ''' that is already closed raises no error here, unlike ADO.
        ''' </summary>
        Public Sub Close()
            db = Nothing
        End Sub

    End Class

    Public Class Field

        Private ReadOnly Owner As Recordset
        Private ReadOnly iColumn As Integer

        Friend Sub New(ByVal owner As Recordset, ByVal iColumn As Integer)
            Me.Owner = owner
            Me.iColumn = iColumn
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Owner.Columns(iColumn)
            End Get
        End Property

        Public ReadOnly Property Type As DataTypeEnum
            Get
                Return Owner.Types(iColumn)
            End Get
        End Property

        Public Property Value As Object
            Get
                Return Owner.Get_Value(iColumn)
            End Get
            Set(ByVal v As Object)
                Owner.Set_Value(iColumn, v)
            End Set
        End Property

    End Class

    Public Class Fields
        Implements IEnumerable

        Private ReadOnly Owner As Recordset

        Friend Sub New(ByVal owner As Recordset)
            Me.Owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                If TypeOf Index Is String Then
                    Dim i As Integer = Owner.Columns.FindIndex(Function(c) String.Equals(c, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If i < 0 Then Throw New ArgumentException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & CStr(Index))
                    Return New Field(Owner, i)
                End If
                Return New Field(Owner, CInt(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Owner.Columns.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Enumerable.Range(0, Count).Select(Function(i) New Field(Owner, i)).GetEnumerator()
        End Function

    End Class

    Public Class Recordset

        Public Property ActiveConnection As Object
        ''' <summary>
        ''' CursorLocation, CursorType and LockType are kept but never read: every recordset here is
        ''' a scrollable, updatable in-memory copy.
        ''' </summary>
        Public Property CursorLocation As Integer
        Public Property CursorType As Integer
        Public Property LockType As Integer
        Public Property Index As String = ""

        Private db As SqliteConnection
        Private strTable As String
        Private strSelect As String
        Friend Columns As New List(Of String)
        Friend Types As New List(Of DataTypeEnum)
        Private Rows As New List(Of Object())
        Private RowIds As New List(Of Long)
        Private iPosition As Integer
        Private bolAdding As Boolean
        Private Changes As New Dictionary(Of Integer, Object)
        Private bolOpen As Boolean

        Public ReadOnly Property State As Integer
            Get
                Return If(bolOpen, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return Fields(Index)
            End Get
        End Property

        ''' <summary>
        ''' Always the number of loaded rows, never the -1 ADO gives when a cursor cannot count its
        ''' records.
        ''' </summary>
        Public ReadOnly Property RecordCount As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return iPosition >= Rows.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return iPosition < 0 OrElse Rows.Count = 0
            End Get
        End Property

        ' A table name (opened table-direct) or a SELECT opens rows; any other SQL is run as an
        ' action query and leaves the recordset closed.
        Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As Object = Nothing, Optional ByVal LockType As Object = Nothing, Optional ByVal Options As Object = Nothing)
            ' CursorType, LockType and Options are ignored, not copied into the properties as in
            ' ADO, and ActiveConnection is read with CStr, so only a connection string works where
            ' ADO also takes a Connection object.
            If ActiveConnection IsNot Nothing Then Me.ActiveConnection = ActiveConnection
            db = Database.Connect(CStr(Me.ActiveConnection))
            Dim strSource As String = Database.Translate(CStr(Source))
            Dim m As Match = Regex.Match(strSource, "^SELECT\s+\*\s+FROM\s+\[?(\w+)\]?(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success Then
                strTable = m.Groups(1).Value
                strSelect = "SELECT rowid, * FROM [" & strTable & "]" & m.Groups(2).Value
            ElseIf Regex.IsMatch(strSource, "^\w+$") Then
                strTable = strSource
                strSelect = "SELECT rowid, * FROM [" & strTable & "]"
            Else
                Database.Execute(db, strSource)
                Return
            End If
            Load_Rows()
            bolOpen = True
        End Sub

        Private Sub Load_Rows()
            Columns.Clear()
            Types.Clear()
            Rows.Clear()
            RowIds.Clear()
            Using cmd As New SqliteCommand("PRAGMA table_info([" & strTable & "])", db), reader = cmd.ExecuteReader()
                While reader.Read()
                    Columns.Add(CStr(reader("name")))
                    Types.Add(Type_Of(CStr(reader("type"))))
                End While
            End Using
            If Columns.Count = 0 Then Throw New InvalidOperationException("The Microsoft Access database engine cannot find the input table or query '" & strTable & "'.")
            Using cmd As New SqliteCommand(strSelect, db), reader = cmd.ExecuteReader()
                While reader.Read()
                    Dim values(Columns.Count - 1) As Object
                    For i As Integer = 0 To Columns.Count - 1
                        values(i) = Convert_To(Types(i), reader.GetValue(i + 1))
                    Next
                    RowIds.Add(CLng(reader.GetValue(0)))
                    Rows.Add(values)
                End While
            End Using
            iPosition = 0
            bolAdding = False
            Changes.Clear()
        End Sub

        Private Shared Function Type_Of(ByVal strDeclared As String) As DataTypeEnum
            Dim s As String = strDeclared.ToUpperInvariant()
            If s.Contains("BIT") OrElse s.Contains("BOOL") OrElse s.Contains("YESNO") Then Return DataTypeEnum.adBoolean
            If s.Contains("DATE") OrElse s.Contains("TIME") Then Return DataTypeEnum.adDate
            If s.Contains("INT") OrElse s = "LONG" OrElse s = "SHORT" Then Return DataTypeEnum.adInteger
            If s.Contains("DOUBLE") OrElse s.Contains("REAL") OrElse s.Contains("FLOAT") Then Return DataTypeEnum.adDouble
            Return DataTypeEnum.adVarChar
        End Function

        Private Shared Function Convert_To(ByVal iType As DataTypeEnum, ByVal v As Object) As Object
            If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
            Select Case iType
                Case DataTypeEnum.adBoolean
                    If TypeOf v Is String Then Return CBool(v)
                    Return CLng(v) <> 0
                Case DataTypeEnum.adDate
                    If TypeOf v Is Date Then Return v
                    Return Date.Parse(CStr(v), Globalization.CultureInfo.InvariantCulture)
                Case DataTypeEnum.adInteger
                    Return CInt(v)
                Case DataTypeEnum.adDouble
                    Return CDbl(v)
                Case Else
                    Return CStr(v)
            End Select
        End Function

        Friend Function Get_Value(ByVal iColumn As Integer) As Object
            If Changes.ContainsKey(iColumn) Then Return Changes(iColumn)
            If bolAdding Then Return DBNull.Value
            If EOF OrElse BOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Return Rows(iPosition)(iColumn)
        End Function

        Friend Sub Set_Value(ByVal iColumn As Integer, ByVal v As Object)
            If Not bolAdding AndAlso (EOF OrElse BOF) Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Changes(iColumn) = Convert_To(Types(iColumn), v)
        End Sub

        Public Sub MoveFirst()
            iPosition = 0
        End Sub

        Public Sub MoveLast()
            iPosition = Rows.Count - 1
        End Sub

        ''' <summary>
        ''' At EOF this does nothing, where ADO raises an error; pending field changes are neither
        ''' saved nor dropped by a move, whereas ADO saves them when the cursor leaves the record.
        ''' </summary>
        Public Sub MoveNext()
            If iPosition < Rows.Count Then iPosition += 1
        End Sub

        ''' <summary>
        ''' At BOF this does nothing, where ADO raises an error.
        ''' </summary>
        Public Sub MovePrevious()
            If iPosition >= 0 Then iPosition -= 1
        End Sub

        ''' <summary>
        ''' Pending edits of the current row are dropped, where ADO saves them before adding; ADO's
        ''' optional Fields and Values arguments are not taken.
        ''' </summary>
        Public Sub AddNew()
            Changes.Clear()
            bolAdding = True
        End Sub

        Public Sub Update()
            If bolAdding Then
                Dim keys As List(Of Integer) = Changes.Keys.ToList()
                Dim strSql As String = If(keys.Count = 0, "INSERT INTO [" & strTable & "] DEFAULT VALUES",
                    "INSERT INTO [" & strTable & "] (" & String.Join(", ", keys.Select(Function(k) "[" & Columns(k) & "]")) & ") VALUES (" &
                    String.Join(", ", keys.Select(Function(k, i) "@p" & i)) & ")")
                Database.Execute(db, strSql, keys.Select(Function(k) Changes(k)).ToArray())
                Dim iRowId As Long
                Using cmd As New SqliteCommand("SELECT last_insert_rowid()", db)
                    iRowId = CLng(cmd.ExecuteScalar())
                End Using
                Dim values(Columns.Count - 1) As Object
                Using cmd As New SqliteCommand("SELECT * FROM [" & strTable & "] WHERE rowid = @p0", db)
                    cmd.Parameters.AddWithValue("@p0", iRowId)
                    Using reader = cmd.ExecuteReader()
                        reader.Read()
                        For i As Integer = 0 To Columns.Count - 1
                            values(i) = Convert_To(Types(i), reader.GetValue(i))
                        Next
                    End Using
                End Using
                Rows.Add(values)
                RowIds.Add(iRowId)
                iPosition = Rows.Count - 1
            ElseIf Changes.Count > 0 Then
                Dim keys As List(Of Integer) = Changes.Keys.ToList()
                Dim values As New List(Of Object)(keys.Select(Function(k) Changes(k)))
                values.Add(RowIds(iPosition))
                Database.Execute(db, "UPDATE [" & strTable & "] SET " & String.Join(", ", keys.Select(Function(k, i) "[" & Columns(k) & "] = @p" & i)) &
                                 " WHERE rowid = @p" & keys.Count, values.ToArray())
                For Each k As Integer In keys
                    Rows(iPosition)(k) = Changes(k)
                Next
            End If
            bolAdding = False
            Changes.Clear()
        End Sub

        Public Sub CancelUpdate()
            bolAdding = False
            Changes.Clear()
        End Sub

        ' The deleted row leaves the rows at once, so MovePrevious reaches the one before it.
        Public Sub Delete(Optional ByVal AffectRecords As AffectEnum = AffectEnum.adAffectCurrent)
            ' AffectRecords is ignored and only the current row goes, while ADO can also delete
            ' every row matching the Filter.
            If EOF OrElse BOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Database.Execute(db, "DELETE FROM [" & strTable & "] WHERE rowid = @p0", RowIds(iPosition))
            Rows.RemoveAt(iPosition)
            RowIds.RemoveAt(iPosition)
        End Sub

        Public Sub Requery(Optional ByVal Options As Object = Nothing)
            Load_Rows()
        End Sub

        ' The index names the column it is on: idxACT_Item_ID is on ACT_Item_ID, the others carry
        ' their column's own name.
        Public Sub Seek(ByVal KeyValues As Object, Optional ByVal SeekOption As SeekEnum = SeekEnum.adSeekFirstEQ)
            ' SeekOption is ignored and KeyValues is matched as case-insensitive text in one
            ' column; ADO takes an array of values for a multi-column index.
            Dim strColumn As String = Regex.Replace(Index, "^idx", "", RegexOptions.IgnoreCase)
            Dim iColumn As Integer = Columns.FindIndex(Function(c) String.Equals(c, strColumn, StringComparison.OrdinalIgnoreCase))
            CancelUpdate()
            iPosition = Find_Row(0, iColumn, KeyValues)
        End Sub

        ' Criteria of the form "column = value", the value quoted with ' or " or a number.
        Public Sub Find(ByVal Criteria As String, Optional ByVal SkipRecords As Integer = 0, Optional ByVal SearchDirection As SearchDirectionEnum = SearchDirectionEnum.adSearchForward, Optional ByVal Start As Object = Nothing)
            ' Only = is understood and SearchDirection and Start are ignored; ADO also accepts <,
            ' >, <=, >=, <> and LIKE, searches backward and starts from a bookmark.
            Dim m As Match = Regex.Match(Criteria, "^\s*\[?(\w+)\]?\s*=\s*(.*?)\s*$", RegexOptions.Singleline)
            Dim strValue As String = m.Groups(2).Value
            If strValue.Length >= 2 AndAlso (strValue(0) = "'"c OrElse strValue(0) = """"c) Then
                strValue = strValue.Substring(1, strValue.Length - 2).Replace(New String(strValue(0), 2), strValue(0))
            End If
            Dim iColumn As Integer = Columns.FindIndex(Function(c) String.Equals(c, m.Groups(1).Value, StringComparison.OrdinalIgnoreCase))
            If iColumn < 0 Then Throw New ArgumentException("Find: no column " & m.Groups(1).Value)
            CancelUpdate()
            iPosition = Find_Row(Math.Max(iPosition, 0) + SkipRecords, iColumn, strValue)
        End Sub

        Private Function Find_Row(ByVal iFrom As Integer, ByVal iColumn As Integer, ByVal key As Object) As Integer
            For i As Integer = iFrom To Rows.Count - 1
                Dim v As Object = Rows(i)(iColumn)
                If Not IsDBNull(v) AndAlso String.Equals(CStr(v), CStr(key), StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return Rows.Count
        End Function

        Public Sub Close()
            If Not bolOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            bolOpen = False
            Rows.Clear()
            RowIds.Clear()
            Changes.Clear()
            bolAdding = False
        End Sub

    End Class

End Namespace
