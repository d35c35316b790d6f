' Stand-in for System.Data.OleDb with SQL Server behind it (Provider=SQLOLEDB): Mono's OleDb is not
' implemented and no SQL Server can be had here. Only the members that the program calls. The work
' goes to SQLite through Mono.Data.Sqlite, one file per database in the server's folder: Data
' Source names that folder, "(local)" a folder under this user's application data, and Initial
' Catalog the database (master when absent). The T-SQL that SQLite lacks is answered here from the
' server's own files: sp_helpdb, CREATE DATABASE, BACKUP and RESTORE DATABASE, DELETE without FROM,
' CHARINDEX, NEWID() and IDENTITY(1,1). Provider=ADsDSOObject is the directory of Directory.vb: its
' group query is answered from the directory's file.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Boolean] = 11
        [Integer] = 3
        VarChar = 200
    End Enum

    Public Class OleDbException
        Inherits Runtime.InteropServices.ExternalException

        Public Sub New(ByVal Message As String, ByVal Inner As Exception)
            MyBase.New(Message, Inner)
        End Sub
    End Class

    Public Class OleDbConnection
        Private mConnectionString As String
        Private mDatabase As String
        Private mServer As String
        Private mProvider As String
        Friend Sqlite As SqliteConnection

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(CharIndexFunction))
            SqliteFunction.RegisterFunction(GetType(NewIdFunction))
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(ByVal ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        Public Property ConnectionString() As String
            Get
                Return mConnectionString
            End Get
            Set(ByVal Value As String)
                Dim b As New DbConnectionStringBuilder
                b.ConnectionString = Value
                mConnectionString = Value
                mProvider = If(b.ContainsKey("Provider"), CStr(b("Provider")), "")
                mServer = If(b.ContainsKey("Data Source"), CStr(b("Data Source")), "(local)")
                If mServer = "(local)" Then
                    mServer = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ScriptBuilder", "SQL Server")
                End If
                mDatabase = If(b.ContainsKey("Initial Catalog"), CStr(b("Initial Catalog")), "master")
            End Set
        End Property

        Public ReadOnly Property Database() As String
            Get
                Return mDatabase
            End Get
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Sub Open()
            If Not Sqlite Is Nothing Then Throw New InvalidOperationException("The connection is already open.")
            ' The directory has no database: each query reads its file.
            If IsDirectory() Then Return
            Sqlite = OpenDatabase(mDatabase)
        End Sub

        Public Sub Close()
            If Not Sqlite Is Nothing Then Sqlite.Close()
            Sqlite = Nothing
        End Sub

        Public Sub ChangeDatabase(ByVal Name As String)
            Dim cn As SqliteConnection = OpenDatabase(Name)
            Close()
            Sqlite = cn
            mDatabase = Name
        End Sub

        Private Function DatabaseFile(ByVal Name As String) As String
            Return Path.Combine(mServer, Name & ".db")
        End Function

        ' master is always there; any other database must have been created.
        Private Function OpenDatabase(ByVal Name As String) As SqliteConnection
            Directory.CreateDirectory(mServer)
            Dim b As New SqliteConnectionStringBuilder
            b.DataSource = DatabaseFile(Name)
            b.FailIfMissing = (Name.ToLower <> "master")
            Dim cn As New SqliteConnection(b.ConnectionString)
            Try
                cn.Open()
            Catch ex As SqliteException
                Throw New OleDbException("Cannot open database """ & Name & """ requested by the login. The login failed.", ex)
            End Try
            Return cn
        End Function

        Friend Function IsDirectory() As Boolean
            Return String.Equals(mProvider, "ADsDSOObject", StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Function ListDatabases() As DataTable
            Dim names As New Generic.List(Of String)
            For Each f As String In Directory.GetFiles(mServer, "*.db")
                names.Add(Path.GetFileNameWithoutExtension(f))
            Next
            Return NameTable(names)
        End Function

        ''' <summary>
        ''' The directory's groups: a name a line in the file that the naming context names,
        ''' relative to the program's folder.
        ''' </summary>
        Friend Function ListGroups(ByVal NamingContext As String) As DataTable
            Return NameTable(File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, NamingContext)))
        End Function

        Private Function NameTable(ByVal Names As Generic.IEnumerable(Of String)) As DataTable
            Dim dt As New DataTable
            dt.Columns.Add("Name")
            For Each name As String In Names
                If name.Trim() <> "" Then dt.Rows.Add(name.Trim())
            Next
            dt.DefaultView.Sort = "Name"
            Return dt.DefaultView.ToTable()
        End Function

        Friend Sub CreateDatabase(ByVal Name As String)
            If File.Exists(DatabaseFile(Name)) Then Throw New OleDbException("Database '" & Name & "' already exists. Choose a different database name.", Nothing)
            Dim b As New SqliteConnectionStringBuilder
            b.DataSource = DatabaseFile(Name)
            Using cn As New SqliteConnection(b.ConnectionString)
                cn.Open()
                Using cmd As New SqliteCommand("VACUUM", cn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Friend Sub BackupDatabase(ByVal Name As String, ByVal Disk As String)
            If Not File.Exists(DatabaseFile(Name)) Then Throw New OleDbException("Database '" & Name & "' does not exist.", Nothing)
            File.Copy(DatabaseFile(Name), Disk)
        End Sub

        Friend Sub RestoreDatabase(ByVal Name As String, ByVal Disk As String)
            File.Copy(Disk, DatabaseFile(Name), True)
        End Sub
    End Class

    Public Class OleDbParameter
        Public ParameterName As String
        Public Value As Object
        Public SourceColumn As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal Name As String, ByVal Value As Object)
            ParameterName = Name
            Me.Value = Value
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly List As New Generic.List(Of OleDbParameter)

        Default Public ReadOnly Property Item(ByVal Index As Integer) As OleDbParameter
            Get
                Return List(Index)
            End Get
        End Property

        Public Function Add(ByVal Parameter As OleDbParameter) As OleDbParameter
            List.Add(Parameter)
            Return Parameter
        End Function

        Public Function Add(ByVal Name As String, ByVal Value As Object) As OleDbParameter
            Return Add(New OleDbParameter(Name, Value))
        End Function

        Public Function Add(ByVal Name As String, ByVal Type As OleDbType, ByVal Size As Integer, ByVal SourceColumn As String) As OleDbParameter
            ' SQLite takes each value as it comes, so the type and size are not needed.
            Dim p As New OleDbParameter(Name, Nothing)
            p.SourceColumn = SourceColumn
            Return Add(p)
        End Function
    End Class

    ''' <summary>
    ''' The ? markers bind by position, so the parameters go to SQLite unnamed, in order.
    ''' </summary>
    Public Class OleDbCommand
        Public CommandText As String
        Public Connection As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal CommandText As String, ByVal Connection As OleDbConnection)
            Me.CommandText = CommandText
            Me.Connection = Connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Dim dt As DataTable = Nothing
            If RunServerCommand(dt) Then Return -1
            Return Run(Function(c) c.ExecuteNonQuery())
        End Function

        Public Function ExecuteScalar() As Object
            Dim dt As DataTable = Nothing
            If RunServerCommand(dt) Then Return Nothing
            Return Run(Function(c) c.ExecuteScalar())
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim dt As DataTable = Nothing
            If RunServerCommand(dt) Then Return New OleDbDataReader(If(dt, New DataTable).CreateDataReader())
            Return New OleDbDataReader(Run(Of DbDataReader)(Function(c) c.ExecuteReader()))
        End Function

        ''' <summary>
        ''' Answers the statements that act on the server rather than inside one database, and the
        ''' directory's group query. Returns False for any other statement; sp_helpdb and the group
        ''' query hand back their rows in dt.
        ''' </summary>
        Friend Function RunServerCommand(ByRef dt As DataTable) As Boolean
            Dim m As Match
            Try
                If Connection.IsDirectory() Then
                    m = Regex.Match(CommandText, "^\s*SELECT\s+Name\s+FROM\s+'LDAP://([^']*)'\s+WHERE\s+objectClass\s*=\s*'group'\s+ORDER\s+BY\s+Name\s*$", RegexOptions.IgnoreCase)
                    If Not m.Success Then Throw New OleDbException("The directory answers only the group query.", Nothing)
                    dt = Connection.ListGroups(m.Groups(1).Value)
                    Return True
                End If
                If Regex.IsMatch(CommandText, "^\s*exec\s+sp_helpdb\s*$", RegexOptions.IgnoreCase) Then
                    dt = Connection.ListDatabases()
                    Return True
                End If
                m = Regex.Match(CommandText, "^\s*CREATE\s+DATABASE\s+\[((?:[^\]]|\]\])+)\]\s*$", RegexOptions.IgnoreCase)
                If m.Success Then
                    Connection.CreateDatabase(m.Groups(1).Value.Replace("]]", "]"))
                    Return True
                End If
                m = Regex.Match(CommandText, "^\s*(BACKUP|RESTORE)\s+DATABASE\s+\?\s+(TO|FROM)\s+DISK\s*=\s*\?\s*$", RegexOptions.IgnoreCase)
                If m.Success Then
                    If m.Groups(1).Value.ToUpper = "BACKUP" Then
                        Connection.BackupDatabase(CStr(Parameters(0).Value), CStr(Parameters(1).Value))
                    Else
                        Connection.RestoreDatabase(CStr(Parameters(0).Value), CStr(Parameters(1).Value))
                    End If
                    Return True
                End If
            Catch ex As IOException
                Throw New OleDbException(ex.Message, ex)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Runs the statement on SQLite, with T-SQL's optional FROM after DELETE and the IDENTITY
        ''' of the schema left to SQLite's AUTOINCREMENT, which, like IDENTITY, never reuses a
        ''' number.
        ''' </summary>
        Friend Function Run(Of T)(ByVal Work As Func(Of SqliteCommand, T)) As T
            Dim sql As String = Regex.Replace(CommandText, "^(\s*DELETE)\s+(?!FROM\b)", "$1 FROM ", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "\bIDENTITY\s*\(\s*1\s*,\s*1\s*\)([^,]*\bPRIMARY\s+KEY)", "$1 AUTOINCREMENT", RegexOptions.IgnoreCase)
            Dim c As New SqliteCommand(sql, Connection.Sqlite)
            For Each p As OleDbParameter In Parameters.List
                Dim sp As New SqliteParameter
                sp.Value = If(p.Value, DBNull.Value)
                c.Parameters.Add(sp)
            Next
            Try
                Return Work(c)
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As DbDataReader

        Friend Sub New(ByVal Reader As DbDataReader)
            Me.Reader = Reader
        End Sub

        Default Public ReadOnly Property Item(ByVal Name As String) As Object
            Get
                Return Reader(Name)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Object
            Get
                Return Reader(Index)
            End Get
        End Property

        Public ReadOnly Property HasRows() As Boolean
            Get
                Return Reader.HasRows
            End Get
        End Property

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public SelectCommand, InsertCommand, UpdateCommand, DeleteCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal SelectCommand As OleDbCommand)
            Me.SelectCommand = SelectCommand
        End Sub

        Public Function Fill(ByVal dt As DataTable) As Integer
            Dim rows As DataTable = Nothing
            If SelectCommand.RunServerCommand(rows) Then
                dt.Load(rows.CreateDataReader())
                Return rows.Rows.Count
            End If
            Return SelectCommand.Run(Function(c) New SqliteDataAdapter(c).Fill(dt))
        End Function

        Public Function Fill(ByVal ds As DataSet, ByVal Table As String) As Integer
            Return SelectCommand.Run(Function(c) New SqliteDataAdapter(c).Fill(ds, Table))
        End Function

        ''' <summary>
        ''' Writes the added, changed and deleted rows through the matching command, each parameter
        ''' taking its SourceColumn's value, and returns how many rows the commands affected.
        ''' </summary>
        Public Function Update(ByVal dt As DataTable) As Integer
            Dim count As Integer
            For Each row As DataRow In dt.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Deleted)
                Dim cmd As OleDbCommand = UpdateCommand
                Dim version As DataRowVersion = DataRowVersion.Current
                If row.RowState = DataRowState.Added Then cmd = InsertCommand
                If row.RowState = DataRowState.Deleted Then
                    cmd = DeleteCommand
                    version = DataRowVersion.Original
                End If
                For Each p As OleDbParameter In cmd.Parameters.List
                    If p.SourceColumn <> "" Then p.Value = row(p.SourceColumn, version)
                Next
                count += cmd.ExecuteNonQuery()
                row.AcceptChanges()
            Next
            Return count
        End Function
    End Class

    ''' <summary>
    ''' T-SQL's CHARINDEX(find, text[, start]): the 1-based place of find in text, or 0.
    ''' </summary>
    <SqliteFunction(Name:="CHARINDEX", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class CharIndexFunction
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is DBNull.Value OrElse args(1) Is DBNull.Value Then Return DBNull.Value
            Dim text As String = CStr(args(1))
            Dim start As Integer = If(args.Length > 2, Math.Max(CInt(args(2)), 1), 1)
            If start > text.Length Then Return 0
            Return text.IndexOf(CStr(args(0)), start - 1, StringComparison.OrdinalIgnoreCase) + 1
        End Function
    End Class

    ''' <summary>
    ''' T-SQL's NEWID(): a new Guid, stored as Mono.Data.Sqlite stores a Guid parameter.
    ''' </summary>
    <SqliteFunction(Name:="NEWID", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Friend Class NewIdFunction
        Inherits SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return Guid.NewGuid().ToByteArray()
        End Function
    End Class
End Namespace
