' Stand-in for System.Data.OleDb (Access/Jet, Excel via ACE, SQL Server via SQLOLEDB), which Mono
' does not implement. An Access database and a SQL Server catalog (<Data Source folder>/<Initial
' Catalog>.db) are SQLite files, opened through Mono's Mono.Data.Sqlite. An Excel workbook is read
' with ExcelDataReader into an in-memory SQLite database that has one table per sheet ("Name$").
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As Guid = New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbConnection
        Inherits DbConnection

        Private connStr As String = ""
        Friend Db As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            connStr = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return connStr
            End Get
            Set(value As String)
                connStr = value
            End Set
        End Property

        Private Function Setting(key As String) As String
            Dim b As New DbConnectionStringBuilder()
            b.ConnectionString = connStr
            If b.ContainsKey(key) Then Return CStr(b(key))
            Return ""
        End Function

        Public Overrides ReadOnly Property Database As String
            Get
                Return Setting("Initial Catalog")
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Setting("Data Source")
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                If Db Is Nothing Then Return ConnectionState.Closed
                Return Db.State
            End Get
        End Property

        Public Overrides Sub Open()
            ' Unlike System.Data.OleDb, which reports the provider's own version and throws while
            ' the connection is closed, this stub returns the same fixed string for every file and
            ' in every state.
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            ' Mono.Data.Sqlite opens the file natively, outside MONO_IOMAP.
            Dim src As String = DataSource.Replace("\", "/")
            Dim ext As String = Setting("Extended Properties").ToUpperInvariant()
            If Setting("Provider").ToUpperInvariant().StartsWith("SQLOLEDB") Then
                If Not Path.IsPathRooted(src) Then src = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, src)
                src = Path.Combine(src, Database & ".db")
            End If
            ' Mono's Directory.GetFiles names a file under a folder whose name holds the "\" as written.
            If Not File.Exists(src) AndAlso File.Exists(DataSource) Then src = DataSource
            If Not File.Exists(src) Then Throw New InvalidOperationException("Could not find file '" & src & "'.")
            If ext.Contains("EXCEL") Then
                Db = New SqliteConnection("Data Source=:memory:")
                Db.Open()
                ExcelSheets.Load(Db, src, Not ext.Replace(" ", "").Contains("HDR=NO"))
            Else
                Db = New SqliteConnection("Data Source=" & src)
                Db.Open()
            End If
        End Sub

        Public Overrides Sub Close()
            If Db IsNot Nothing Then Db.Dispose()
            Db = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            ' Always throws here, whereas the public OleDbConnection switches the connection to
            ' the named catalog.
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            ' The isolation level argument is ignored and the SQLite default transaction is
            ' started, unlike System.Data.OleDb, which asks the provider for the level given.
            Return Db.BeginTransaction()
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        ''' <summary>Only OleDbSchemaGuid.Tables: TABLE_NAME and TABLE_TYPE ("TABLE" or "VIEW"); restriction 2 is the name, 3 the type.</summary>
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            If schema <> OleDbSchemaGuid.Tables Then Throw New NotSupportedException("Only OleDbSchemaGuid.Tables is supported.")
            Dim dt As New DataTable("Tables")
            For Each c As String In New String() {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
                dt.Columns.Add(c, GetType(String))
            Next
            Using cmd As New SqliteCommand("SELECT name, type FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite!_%' ESCAPE '!' ORDER BY name COLLATE NOCASE", Db)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        Dim name As String = r.GetString(0)
                        Dim type As String = If(r.GetString(1) = "view", "VIEW", "TABLE")
                        If restrictions IsNot Nothing Then
                            If restrictions.Length > 2 AndAlso restrictions(2) IsNot Nothing AndAlso Not String.Equals(CStr(restrictions(2)), name, StringComparison.OrdinalIgnoreCase) Then Continue While
                            If restrictions.Length > 3 AndAlso restrictions(3) IsNot Nothing AndAlso CStr(restrictions(3)) <> type Then Continue While
                        End If
                        dt.Rows.Add(Nothing, Nothing, name, type)
                    End While
                End Using
            End Using
            Return dt
        End Function
    End Class

End Namespace
