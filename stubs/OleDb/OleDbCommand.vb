' Stand-in for System.Data.OleDb (Access/Jet, Excel via ACE, SQL Server via SQLOLEDB): the command,
' its "?" parameters and the reader. The Jet SQL is translated (JetSql) and handed on to SQLite
' through Mono.Data.Sqlite; the reader gives Access's column types and Jet's names.
Imports System.Data.Common
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Inherits DbCommand

        Private conn As OleDbConnection
        Private tx As DbTransaction
        Private ReadOnly params As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String)
            CommandText = cmdText
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            conn = connection
        End Sub

        Public Overrides Property CommandText As String = ""
        ''' <summary>
        ''' The timeout is stored but never handed to the SQLite command, which keeps its own. OleDb
        ''' passes it to the provider.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean = True
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Public Shadows Property Connection As OleDbConnection
            Get
                Return conn
            End Get
            Set(value As OleDbConnection)
                conn = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return conn
            End Get
            Set(value As DbConnection)
                conn = CType(value, OleDbConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return tx
            End Get
            Set(value As DbTransaction)
                tx = value
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return params
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return params
            End Get
        End Property

        ''' <summary>
        ''' Cancel and Prepare do nothing here. OleDb asks the provider to cancel or to prepare the
        ''' command.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        ''' <summary>The SQLite command for CommandText: Jet SQL translated, "?" bound in order.</summary>
        Private Function ToSqlite() As SqliteCommand
            If conn Is Nothing OrElse conn.State <> ConnectionState.Open Then Throw New InvalidOperationException("The command needs an open and available Connection. The connection's current state is closed.")
            Dim marks As Integer = 0
            Dim cmd As New SqliteCommand(JetSql.Translate(CommandText, marks), conn.Db)
            If tx IsNot Nothing Then cmd.Transaction = CType(tx, SqliteTransaction)
            For i As Integer = 0 To params.Count - 1
                Dim p As New SqliteParameter()
                If marks > 0 Then
                    p.ParameterName = "@p" & (i + 1)
                Else
                    ' With no "?" in the text, parameters bind by name, and a bare name gets "@".
                    ' OleDb ignores parameter names and binds by position only.
                    p.ParameterName = If("@:$".Contains(Left(params(i).ParameterName, 1)), params(i).ParameterName, "@" & params(i).ParameterName)
                End If
                Dim v As Object = params(i).Value
                If v Is Nothing Then v = DBNull.Value
                ' A Decimal is bound as Double, so digits beyond Double's precision are lost.
                ' OleDb passes the Decimal itself.
                If TypeOf v Is Decimal Then v = CDbl(v)
                p.Value = v
                cmd.Parameters.Add(p)
            Next
            Return cmd
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using r As OleDbDataReader = ExecuteReader()
                If r.Read() AndAlso r.FieldCount > 0 Then Return r.GetValue(0)
            End Using
            Return Nothing
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Return New OleDbDataReader(ToSqlite(), behavior, CommandText, conn)
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function
    End Class

    Public Class OleDbParameter
        Inherits DbParameter

        Public Sub New()
        End Sub

        Public Sub New(name As String, value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Overrides Property DbType As DbType = DbType.Object
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object

        Public Overrides Sub ResetDbType()
            DbType = DbType.Object
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly items As New List(Of OleDbParameter)

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function

        Public Overloads Function Add(value As OleDbParameter) As OleDbParameter
            items.Add(value)
            Return value
        End Function

        Default Public Shadows ReadOnly Property Item(index As Integer) As OleDbParameter
            Get
                Return items(index)
            End Get
        End Property

        Default Public Shadows ReadOnly Property Item(parameterName As String) As OleDbParameter
            Get
                ' A name that isn't in the collection makes IndexOf give -1, so List throws
                ' ArgumentOutOfRangeException. OleDb throws IndexOutOfRangeException.
                Return items(IndexOf(parameterName))
            End Get
        End Property

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return items
            End Get
        End Property

        Public Overloads Overrides Function Add(value As Object) As Integer
            items.Add(CType(value, OleDbParameter))
            Return items.Count - 1
        End Function

        Public Overrides Sub AddRange(values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            items.Clear()
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return items.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(items, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return items.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return items(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Return items(IndexOf(parameterName))
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return items.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            items.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            items.Remove(CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            items.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            items.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            items(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            items(IndexOf(parameterName)) = CType(value, OleDbParameter)
        End Sub
    End Class

    ''' <summary>
    ''' Reads the whole SQLite result at once, so that each column gets the type Access would give it:
    ''' from the declared SQLite type, or, for a computed column, from its values. Repeated join
    ''' columns get Jet's "alias.column" names.
    ''' </summary>
    Public Class OleDbDataReader
        Inherits DbDataReader

        Private names() As String
        Private types() As Type
        Private ReadOnly rows As New List(Of Object())
        Private pos As Integer = -1
        Private schema As DataTable
        Private closed As Boolean
        Private affected As Integer

        Friend Sub New(cmd As SqliteCommand, behavior As CommandBehavior, sql As String, conn As OleDbConnection)
            Dim schemaOnly As Boolean = (behavior And CommandBehavior.SchemaOnly) <> 0
            Using cmd
                Using r As SqliteDataReader = cmd.ExecuteReader(behavior And Not (CommandBehavior.SchemaOnly Or CommandBehavior.CloseConnection))
                    Dim n As Integer = r.FieldCount
                    ReDim names(n - 1), types(n - 1)
                    Dim needValues As Boolean = Not schemaOnly
                    For i As Integer = 0 To n - 1
                        names(i) = r.GetName(i)
                        types(i) = JetSql.AccessType(r.GetDataTypeName(i))
                        If types(i) Is Nothing Then needValues = True
                    Next
                    If n > 0 AndAlso (behavior And (CommandBehavior.KeyInfo Or CommandBehavior.SchemaOnly)) <> 0 Then schema = r.GetSchemaTable()
                    Dim raw As New List(Of Object())
                    While needValues AndAlso r.Read()
                        Dim v(n - 1) As Object
                        r.GetValues(v)
                        raw.Add(v)
                    End While
                    affected = r.RecordsAffected
                    For i As Integer = 0 To n - 1
                        If types(i) Is Nothing Then types(i) = JetSql.InferType(raw, i)
                    Next
                    If Not schemaOnly Then
                        For Each v As Object() In raw
                            For i As Integer = 0 To n - 1
                                v(i) = JetSql.Coerce(v(i), types(i))
                            Next
                            rows.Add(v)
                        Next
                    End If
                    If n > 0 Then names = JetSql.JetNames(sql, names, conn.Db)
                End Using
            End Using
            ' Without KeyInfo or SchemaOnly, the schema table has only these five columns. OleDb's
            ' schema table always carries the full set, such as NumericPrecision, ProviderType and
            ' IsLong.
            If schema Is Nothing Then
                schema = New DataTable("SchemaTable")
                schema.Columns.Add("ColumnName", GetType(String))
                schema.Columns.Add("ColumnOrdinal", GetType(Integer))
                schema.Columns.Add("ColumnSize", GetType(Integer))
                schema.Columns.Add("DataType", GetType(Type))
                schema.Columns.Add("AllowDBNull", GetType(Boolean))
                For i As Integer = 0 To names.Length - 1
                    schema.Rows.Add(names(i), i, -1, types(i), True)
                Next
            Else
                For Each c As DataColumn In schema.Columns
                    c.ReadOnly = False
                Next
                For Each row As DataRow In schema.Rows
                    Dim i As Integer = CInt(row("ColumnOrdinal"))
                    row("ColumnName") = names(i)
                    row("DataType") = types(i)
                    ' Access refuses a NULL on save; the DataTable must not refuse it first (key columns aside).
                    If Not (TypeOf row("IsKey") Is Boolean AndAlso CBool(row("IsKey"))) Then row("AllowDBNull") = True
                Next
            End If
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return names.Length
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return rows.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return closed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return affected
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        ''' <summary>
        ''' Close only sets the flag. The constructor strips CommandBehavior.CloseConnection, so the
        ''' connection stays open, whereas OleDb closes it here. Read and GetValue don't check the
        ''' flag, whereas OleDb throws InvalidOperationException on a closed reader.
        ''' </summary>
        Public Overrides Sub Close()
            closed = True
        End Sub

        Public Overrides Function Read() As Boolean
            pos += 1
            Return pos < rows.Count
        End Function

        Public Overrides Function NextResult() As Boolean
            ' This always gives False. OleDb moves on to the next result of a batch.
            Return False
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Return schema
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return names(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            For i As Integer = 0 To names.Length - 1
                If String.Equals(names(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return types(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            ' This gives the .NET type name, such as "Int32". OleDb gives the provider's type
            ' name, such as "DBTYPE_I4".
            Return types(ordinal).Name
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            ' Before the first Read, or after Read has returned False, rows(pos) throws
            ' ArgumentOutOfRangeException. OleDb throws InvalidOperationException because no data
            ' exists.
            Return rows(pos)(ordinal)
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Dim n As Integer = Math.Min(values.Length, names.Length)
            Array.Copy(rows(pos), values, n)
            Return n
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return GetValue(ordinal) Is DBNull.Value
        End Function

        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Dim b() As Byte = CType(GetValue(ordinal), Byte())
            If buffer Is Nothing Then Return b.Length
            Dim n As Integer = CInt(Math.Max(0, Math.Min(length, b.Length - dataOffset)))
            Array.Copy(b, dataOffset, buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Dim s As String = GetString(ordinal)
            If buffer Is Nothing Then Return s.Length
            Dim n As Integer = CInt(Math.Max(0, Math.Min(length, s.Length - dataOffset)))
            s.CopyTo(CInt(dataOffset), buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return Convert.ToDateTime(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Dim v As Object = GetValue(ordinal)
            If TypeOf v Is Guid Then Return CType(v, Guid)
            Return New Guid(CStr(v))
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function
    End Class

End Namespace
