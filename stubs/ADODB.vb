' Stand-in for ADO (ADODB, a COM library that this machine lacks), with only what the program
' calls. It hands the work to SQLite through Mono.Data.Sqlite; which SQLite file a connection opens
' comes from the program's App.config (see the README).
Imports System.Configuration
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB

    Public Enum ConnectOptionEnum
        adAsyncConnect = 16
    End Enum

    Public Enum CursorTypeEnum
        adOpenDynamic = 2
    End Enum

    Public Enum LockTypeEnum
        adLockPessimistic = 2
    End Enum

    Public Class [Property]
        Public Value As Object
    End Class

    Public Class Connection
        ''' <summary>
        ''' Provider, ConnectionTimeout and anything set through Properties are kept but never read,
        ''' unlike ADO, where they choose and configure the provider.
        ''' </summary>
        Public Provider As String
        Public ConnectionTimeout As Integer
        Friend Db As SqliteConnection
        Private props As New Dictionary(Of String, [Property])

        Public ReadOnly Property Properties(ByVal name As String) As [Property]
            Get
                ' An unknown name makes a new property here, where ADO raises an error for a name
                ' the provider does not support.
                If Not props.ContainsKey(name) Then props(name) = New [Property]
                Return props(name)
            End Get
        End Property

        ''' <summary>1 while open, 0 when closed.</summary>
        Public ReadOnly Property State As Integer
            Get
                Return If(Db Is Nothing, 0, 1)
            End Get
        End Property

        ''' <summary>
        ''' A connection string opens the program's own database (setting ADODB.Database); a
        ''' connection set up with Provider and Properties opens the server (setting ADODB.Server).
        ''' A missing file is made from the .sql file of the same name beside it.
        ''' </summary>
        Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
            ' UserID, Password and Options are ignored, and the file comes from App.config rather
            ' than from the connection string, unlike ADO, which hands all of these to the
            ' provider.
            Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings(If(ConnectionString = "", "ADODB.Server", "ADODB.Database")))
            Dim script As String = Path.ChangeExtension(file, ".sql")
            Dim isNew As Boolean = Not IO.File.Exists(file)
            If isNew And Not IO.File.Exists(script) Then Throw New FileNotFoundException("Database not found", file)
            Dim db As New SqliteConnection("Data Source=" & file)
            db.Open()
            If isNew Then
                Using cmd As New SqliteCommand(IO.File.ReadAllText(script), db)
                    cmd.ExecuteNonQuery()
                End Using
            End If
            Me.Db = db
        End Sub

        Public Sub Close()
            If Db IsNot Nothing Then Db.Close()
            Db = Nothing
        End Sub
    End Class

    Public Class Field
        Private rs As Recordset
        Private name As String

        Friend Sub New(ByVal rs As Recordset, ByVal name As String)
            Me.rs = rs
            Me.name = name
        End Sub

        Public Property Value As Object
            Get
                Return rs.getValue(name)
            End Get
            Set(ByVal v As Object)
                rs.setValue(name, v)
            End Set
        End Property
    End Class

    Public Class Fields
        Private rs As Recordset

        Friend Sub New(ByVal rs As Recordset)
            Me.rs = rs
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Field
            Get
                ' Nothing is checked here, so an unknown name fails only when Value is read or
                ' set, whereas ADO fails at Fields.Item itself.
                Return New Field(rs, name)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds the rows of one SELECT. AddNew then Update inserts a row, a changed field then Update
    ''' updates the row, and Delete deletes it, each found by the table's primary key.
    ''' </summary>
    Public Class Recordset
        Public ReadOnly Fields As Fields
        Private conn As Connection
        Private table As String
        Private key As String
        Private columns As New List(Of String)
        Private rows As New List(Of Object())
        Private pos As Integer
        Private adding As Boolean
        Private changed As New Dictionary(Of String, Object)

        Public Sub New()
            Fields = New Fields(Me)
        End Sub

        ''' <summary>With Source alone, the connection of the last Open is used again.</summary>
        Public Sub Open(ByVal Source As String, Optional ByVal ActiveConnection As Connection = Nothing, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenDynamic, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockPessimistic)
            ' CursorType and LockType are ignored and every row is read into memory at once,
            ' unlike ADO, where they set how the cursor moves and how rows are locked.
            If ActiveConnection IsNot Nothing Then conn = ActiveConnection
            If conn Is Nothing OrElse conn.Db Is Nothing Then Throw New InvalidOperationException("The connection is not open")
            columns.Clear()
            rows.Clear()
            Using cmd As New SqliteCommand(Source, conn.Db), reader As SqliteDataReader = cmd.ExecuteReader()
                For i As Integer = 0 To reader.FieldCount - 1
                    columns.Add(reader.GetName(i))
                Next
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As Object
                    reader.GetValues(row)
                    rows.Add(row)
                End While
            End Using
            table = Regex.Match(Source, "\bFrom\s+(\w+)", RegexOptions.IgnoreCase).Groups(1).Value
            key = Nothing
            Using cmd As New SqliteCommand("PRAGMA table_info(" & table & ")", conn.Db), reader As SqliteDataReader = cmd.ExecuteReader()
                While reader.Read()
                    If Convert.ToInt32(reader("pk")) = 1 Then key = CStr(reader("name"))
                End While
            End Using
            pos = 0
            adding = False
            changed.Clear()
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                Return pos >= rows.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return rows.Count = 0
            End Get
        End Property

        Private Function current() As Object()
            If EOF OrElse rows(pos) Is Nothing Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted")
            Return rows(pos)
        End Function

        Private Function column(ByVal name As String) As Integer
            Dim i As Integer = columns.FindIndex(Function(c) String.Equals(c, name, StringComparison.OrdinalIgnoreCase))
            If i < 0 Then Throw New ArgumentException("Item cannot be found in the collection: " & name)
            Return i
        End Function

        Friend Function getValue(ByVal name As String) As Object
            Return current()(column(name))
        End Function

        Friend Sub setValue(ByVal name As String, ByVal v As Object)
            Dim i As Integer = column(name)
            current()(i) = v
            changed(columns(i)) = v
        End Sub

        Public Sub AddNew()
            Dim row(columns.Count - 1) As Object
            For i As Integer = 0 To row.Length - 1
                row(i) = DBNull.Value
            Next
            rows.Add(row)
            pos = rows.Count - 1
            adding = True
            changed.Clear()
        End Sub

        Public Sub Update()
            If changed.Count = 0 And Not adding Then Exit Sub
            current()
            Using cmd As New SqliteCommand(conn.Db)
                Dim names As New List(Of String)(changed.Keys)
                For i As Integer = 0 To names.Count - 1
                    cmd.Parameters.AddWithValue("@p" & i, changed(names(i)))
                Next
                If adding Then
                    cmd.CommandText = "INSERT INTO [" & table & "] ([" & String.Join("], [", names) & "]) VALUES (" & String.Join(", ", names.Select(Function(n, i) "@p" & i)) & ")"
                    cmd.ExecuteNonQuery()
                    If key IsNot Nothing AndAlso Not changed.ContainsKey(key) Then
                        cmd.CommandText = "SELECT last_insert_rowid()"
                        rows(pos)(columns.IndexOf(key)) = cmd.ExecuteScalar()
                    End If
                Else
                    cmd.CommandText = "UPDATE [" & table & "] SET " & String.Join(", ", names.Select(Function(n, i) "[" & n & "] = @p" & i)) & " WHERE " & keyCondition(cmd)
                    cmd.ExecuteNonQuery()
                End If
            End Using
            adding = False
            changed.Clear()
        End Sub

        ''' <summary>The row stays current but is gone; MoveNext moves on.</summary>
        Public Sub Delete()
            current()
            Using cmd As New SqliteCommand(conn.Db)
                cmd.CommandText = "DELETE FROM [" & table & "] WHERE " & keyCondition(cmd)
                cmd.ExecuteNonQuery()
            End Using
            rows(pos) = Nothing
            changed.Clear()
        End Sub

        Private Function keyCondition(ByVal cmd As SqliteCommand) As String
            If key Is Nothing Then Throw New InvalidOperationException("Table " & table & " has no primary key")
            cmd.Parameters.AddWithValue("@key", rows(pos)(columns.IndexOf(key)))
            Return "[" & key & "] = @key"
        End Function

        Public Sub MoveNext()
            pos += 1
            adding = False
            changed.Clear()
        End Sub

        Public Sub Close()
            rows.Clear()
            columns.Clear()
            pos = 0
        End Sub
    End Class
End Namespace
