' Stand-in for System.Data.OleDb (Access/Jet, Excel via ACE, SQL Server via SQLOLEDB): what makes
' SQLite answer as Jet does. JetSql translates the Jet SQL that CALTETRO sends, maps column types
' and names; ExcelSheets reads a workbook with ExcelDataReader into SQLite tables "Name$".
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetSql
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        ' The text form in which Mono.Data.Sqlite stores a DateTime.
        Friend Const DateText As String = "yyyy-MM-dd HH:mm:ss"

        ''' <summary>Jet SQL to SQLite: Delete *, TOP n, Format(x,'…'), Left(x,n), #date#; "?" becomes @p1, @p2… (counted in marks).</summary>
        Shared Function Translate(sql As String, ByRef marks As Integer) As String
            sql = Regex.Replace(sql, "\bDELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            Dim top As Match = Regex.Match(sql, "^\s*SELECT\s+(DISTINCT\s+)?TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
            ' TOP n becomes LIMIT n, which stops at exactly n rows. Jet's TOP with ORDER BY also
            ' returns the rows that tie with the last one, so Jet can give more rows than this
            ' does.
            If top.Success Then sql = "SELECT " & top.Groups(1).Value & sql.Substring(top.Length).Trim().TrimEnd(";"c) & " LIMIT " & top.Groups(2).Value
            ' Only yyyy, mm, dd, hh, nn and ss are turned into strftime codes. Other Jet Format
            ' codes such as yy or mmm reach strftime as literal or half-rewritten text, and named
            ' formats do too; Jet's Format understands all of them.
            sql = Regex.Replace(sql, "\bFormat\s*\(\s*([^,()]+?)\s*,\s*'([^']*)'\s*\)",
                                Function(m) "strftime('" & Regex.Replace(m.Groups(2).Value, "yyyy|mm|dd|hh|nn|ss", AddressOf StrftimeCode, RegexOptions.IgnoreCase) & "', " & m.Groups(1).Value & ")",
                                RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "\bLeft\s*\(\s*([^,()]+?)\s*,\s*([^,()]+?)\s*\)", "substr($1, 1, $2)", RegexOptions.IgnoreCase)
            ' Outside quoted text and [names]: #date# literals and "?" placeholders.
            Dim sb As New StringBuilder()
            Dim n As Integer = 0
            For Each m As Match In Regex.Matches(sql, "'(?:[^']|'')*'|""[^""]*""|\[[^\]]*\]|#[^#'\r\n]+#|\?|[^'""\[#?]+|.")
                If m.Value = "?" Then
                    n += 1
                    sb.Append("@p" & n)
                ElseIf m.Value.Length > 2 AndAlso m.Value.StartsWith("#") Then
                    sb.Append("'" & JetDate(m.Value.Trim("#"c)).ToString(DateText, Inv) & "'")
                Else
                    sb.Append(m.Value)
                End If
            Next
            marks = n
            Return sb.ToString()
        End Function

        Private Shared Function StrftimeCode(m As Match) As String
            Select Case m.Value.ToLowerInvariant()
                Case "yyyy" : Return "%Y"
                Case "mm" : Return "%m"
                Case "dd" : Return "%d"
                Case "hh" : Return "%H"
                Case "nn" : Return "%M"
                Case Else : Return "%S"
            End Select
        End Function

        ''' <summary>Jet reads a #date# as month/day/year when it can, otherwise as day/month/year.</summary>
        Private Shared Function JetDate(s As String) As Date
            Dim d As Date
            Dim us() As String = {"M/d/yyyy", "M/d/yyyy H:m", "M/d/yyyy H:m:s", "M/d/yyyy h:m:s tt", "M-d-yyyy"}
            Dim dm() As String = {"d/M/yyyy", "d/M/yyyy H:m", "d/M/yyyy H:m:s", "d/M/yyyy h:m:s tt", "d-M-yyyy"}
            If Date.TryParseExact(s.Trim(), us, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
            If Date.TryParseExact(s.Trim(), dm, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
            Return Date.Parse(s, Inv)
        End Function

        ''' <summary>The type Access gives a column of this declared SQLite type; Nothing when undeclared.</summary>
        Shared Function AccessType(declared As String) As Type
            Dim t As String = If(declared, "").ToUpperInvariant()
            If t.Contains("(") Then t = t.Substring(0, t.IndexOf("("c))
            t = t.Trim()
            If t = "" Then Return Nothing
            If t.Contains("CHAR") OrElse t.Contains("TEXT") OrElse t.Contains("MEMO") OrElse t.Contains("CLOB") OrElse t = "STRING" OrElse t = "GUID" Then Return GetType(String)
            If t = "BIGINT" Then Return GetType(Long)
            If t = "TINYINT" OrElse t = "BYTE" Then Return GetType(Byte)
            If t = "SMALLINT" OrElse t = "SHORT" Then Return GetType(Short)
            If t.Contains("INT") OrElse t = "LONG" OrElse t = "COUNTER" OrElse t = "AUTOINCREMENT" Then Return GetType(Integer)
            If t.StartsWith("BIT") OrElse t.StartsWith("BOOL") OrElse t = "YESNO" OrElse t = "LOGICAL" Then Return GetType(Boolean)
            If t = "SINGLE" Then Return GetType(Single)
            If t.Contains("DOUB") OrElse t = "REAL" OrElse t = "FLOAT" Then Return GetType(Double)
            If t = "DECIMAL" OrElse t = "NUMERIC" OrElse t = "CURRENCY" OrElse t = "MONEY" Then Return GetType(Decimal)
            If t.Contains("DATE") OrElse t.Contains("TIME") Then Return GetType(Date)
            If t.Contains("BLOB") OrElse t.Contains("BINARY") OrElse t = "IMAGE" OrElse t.StartsWith("OLE") Then Return GetType(Byte())
            Return GetType(String)
        End Function

        ''' <summary>The type of a computed column, from its values: whole numbers Int32 (Int64 if too big), other numbers Double, ISO dates DateTime, else String.</summary>
        Shared Function InferType(rows As List(Of Object()), i As Integer) As Type
            Dim whole As Boolean = False, real As Boolean = False, big As Boolean = False, text As Boolean = False, dates As Boolean = True, bytes As Boolean = False
            For Each r As Object() In rows
                Dim v As Object = r(i)
                If TypeOf v Is Long Then
                    whole = True
                    big = big OrElse CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue
                ElseIf TypeOf v Is Double Then
                    real = True
                ElseIf TypeOf v Is String Then
                    text = True
                    dates = dates AndAlso Regex.IsMatch(CStr(v), "^\d{4}-\d\d-\d\d( \d\d:\d\d(:\d\d(\.\d+)?)?)?$")
                ElseIf TypeOf v Is Byte() Then
                    bytes = True
                End If
            Next
            If text Then Return If(dates AndAlso Not (whole OrElse real OrElse bytes), GetType(Date), GetType(String))
            If bytes Then Return GetType(Byte())
            If real Then Return GetType(Double)
            If whole Then Return If(big, GetType(Long), GetType(Integer))
            ' No value to go by: the computed columns of the stored queries are mostly numbers.
            Return GetType(Double)
        End Function

        Shared Function Coerce(v As Object, t As Type) As Object
            If v Is Nothing OrElse v Is DBNull.Value Then Return DBNull.Value
            If v.GetType() Is t Then Return v
            If t Is GetType(Date) AndAlso TypeOf v Is String Then Return Date.Parse(CStr(v), Inv)
            If t Is GetType(String) AndAlso TypeOf v Is Date Then Return CDate(v).ToString(DateText, Inv)
            If t Is GetType(Byte()) AndAlso TypeOf v Is String Then Return Encoding.UTF8.GetBytes(CStr(v))
            If t Is GetType(Boolean) AndAlso TypeOf v Is String Then Return CStr(v) <> "0" AndAlso Not CStr(v).Equals("false", StringComparison.OrdinalIgnoreCase)
            Return Convert.ChangeType(v, t, Inv)
        End Function

        ''' <summary>
        ''' Jet names a column that occurs twice in a SELECT's output "source.column", where source is the
        ''' FROM alias or else the table or query name; unique names stay bare. Used only when SQLite's
        ''' names repeat.
        ''' </summary>
        Shared Function JetNames(sql As String, names() As String, db As SqliteConnection) As String()
            Dim count As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            Dim repeated As Boolean = False
            For Each n As String In names
                count(n) = If(count.ContainsKey(n), count(n) + 1, 1)
                repeated = repeated OrElse count(n) > 1
            Next
            If Not repeated Then Return names
            ' The select list, split at top-level commas, up to the top-level FROM.
            Dim head As Match = Regex.Match(sql, "^\s*SELECT\s+(DISTINCT\s+)?", RegexOptions.IgnoreCase)
            If Not head.Success Then Return names
            Dim items As New List(Of String)
            Dim depth As Integer = 0, start As Integer = head.Length, i As Integer = head.Length, fromAt As Integer = -1
            While i < sql.Length AndAlso fromAt < 0
                Dim c As Char = sql(i)
                If c = "'"c OrElse c = "["c OrElse c = """"c Then
                    Dim close As Integer = sql.IndexOf(If(c = "["c, "]"c, c), i + 1)
                    If close < 0 Then Return names
                    i = close
                ElseIf c = "("c Then
                    depth += 1
                ElseIf c = ")"c Then
                    depth -= 1
                ElseIf depth = 0 AndAlso c = ","c Then
                    items.Add(sql.Substring(start, i - start).Trim())
                    start = i + 1
                ElseIf depth = 0 AndAlso Regex.IsMatch(sql.Substring(i), "^\bFROM\b", RegexOptions.IgnoreCase) AndAlso (i = 0 OrElse Not Char.IsLetterOrDigit(sql(i - 1))) Then
                    items.Add(sql.Substring(start, i - start).Trim())
                    fromAt = i
                End If
                i += 1
            End While
            If fromAt < 0 Then Return names
            ' The sources: name as written in the SQL (alias, else table) and the table.
            Dim refs As New List(Of String), tables As New List(Of String)
            Dim word As String = "(\[[^\]]+\]|\w+)"
            For Each m As Match In Regex.Matches(sql.Substring(fromAt), "(?:\bFROM|\bJOIN|,)\s*\(*\s*" & word & "(?![\w.\[])(?:\s+(?:AS\s+)?(?!(?:ON|LEFT|RIGHT|INNER|OUTER|JOIN|WHERE|ORDER|GROUP|HAVING|CROSS|FULL|LIMIT|UNION)\b)" & word & ")?", RegexOptions.IgnoreCase)
                tables.Add(m.Groups(1).Value.Trim("["c, "]"c))
                refs.Add(If(m.Groups(2).Success, m.Groups(2).Value, m.Groups(1).Value).Trim("["c, "]"c))
            Next
            Dim outNames As New List(Of String), outRefs As New List(Of String)
            For Each item As String In items
                Dim star As Match = Regex.Match(item, "^(?:" & word & "\.)?\*$")
                Dim aliased As Match = Regex.Match(item, "\sAS\s+" & word & "$", RegexOptions.IgnoreCase)
                Dim col As Match = Regex.Match(item, "^" & word & "\." & word & "$")
                If star.Success Then
                    For k As Integer = 0 To refs.Count - 1
                        If star.Groups(1).Success AndAlso Not String.Equals(refs(k), star.Groups(1).Value.Trim("["c, "]"c), StringComparison.OrdinalIgnoreCase) Then Continue For
                        Using cmd As New SqliteCommand("SELECT * FROM [" & tables(k) & "] LIMIT 0", db)
                            Using r As SqliteDataReader = cmd.ExecuteReader()
                                For f As Integer = 0 To r.FieldCount - 1
                                    outNames.Add(r.GetName(f))
                                    outRefs.Add(refs(k))
                                Next
                            End Using
                        End Using
                    Next
                ElseIf aliased.Success Then
                    outNames.Add(aliased.Groups(1).Value.Trim("["c, "]"c))
                    outRefs.Add(Nothing)
                ElseIf col.Success Then
                    outNames.Add(col.Groups(2).Value.Trim("["c, "]"c))
                    outRefs.Add(col.Groups(1).Value.Trim("["c, "]"c))
                Else
                    outNames.Add(item)
                    outRefs.Add(Nothing)
                End If
            Next
            If outNames.Count <> names.Length Then Return names
            Dim result(names.Length - 1) As String
            For k As Integer = 0 To names.Length - 1
                result(k) = If(count(names(k)) > 1 AndAlso outRefs(k) IsNot Nothing, outRefs(k) & "." & names(k), names(k))
            Next
            Return result
        End Function
    End Class

    ''' <summary>Loads every sheet of a workbook into SQLite as ACE shows it: table "Name$" ('Name$' when the name has other than letters, digits and _).</summary>
    Friend NotInheritable Class ExcelSheets
        Shared Sub Load(db As SqliteConnection, path As String, hdr As Boolean)
            ' Read natively, as the SQLite files are: under MONO_IOMAP a FileStream takes every "\" for a separator.
            Dim fs As New MemoryStream()
            Using f As Stream = New Mono.Unix.UnixFileInfo(path).OpenRead()
                f.CopyTo(fs)
            End Using
            fs.Position = 0
            Using fs
                Using rd As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(fs)
                    Do
                        Dim rows As New List(Of Object())
                        While rd.Read()
                            Dim v(rd.FieldCount - 1) As Object
                            For i As Integer = 0 To rd.FieldCount - 1
                                v(i) = rd.GetValue(i)
                            Next
                            rows.Add(v)
                        End While
                        AddSheet(db, rd.Name, rows, hdr)
                    Loop While rd.NextResult()
                End Using
            End Using
        End Sub

        Private Shared Function Blank(v As Object) As Boolean
            Return v Is Nothing OrElse v Is DBNull.Value OrElse (TypeOf v Is String AndAlso CStr(v) = "")
        End Function

        Private Shared Sub AddSheet(db As SqliteConnection, sheet As String, rows As List(Of Object()), hdr As Boolean)
            Dim width As Integer = 0
            For Each r As Object() In rows
                For i As Integer = r.Length - 1 To width Step -1
                    If Not Blank(r(i)) Then
                        width = i + 1
                        Exit For
                    End If
                Next
            Next
            While rows.Count > 0 AndAlso Array.TrueForAll(rows(rows.Count - 1), AddressOf Blank)
                rows.RemoveAt(rows.Count - 1)
            End While
            Dim heads(width - 1) As String
            For i As Integer = 0 To width - 1
                If hdr AndAlso rows.Count > 0 AndAlso i < rows(0).Length AndAlso Not Blank(rows(0)(i)) Then heads(i) = Convert.ToString(rows(0)(i), CultureInfo.InvariantCulture).Replace("]", ")") Else heads(i) = "F" & (i + 1)
                For j As Integer = 0 To i - 1
                    If String.Equals(heads(j), heads(i), StringComparison.OrdinalIgnoreCase) Then heads(i) &= (i + 1)
                Next
            Next
            If hdr AndAlso rows.Count > 0 Then rows.RemoveAt(0)
            ' As ACE: each column takes the type most of its first 8 values have; the values of other types read as NULL.
            Dim types(width - 1) As String
            For i As Integer = 0 To width - 1
                Dim votes As New Dictionary(Of String, Integer) From {{"TEXT", 0}, {"DOUBLE", 0}, {"DATETIME", 0}, {"BIT", 0}}
                For r As Integer = 0 To Math.Min(8, rows.Count) - 1
                    If i < rows(r).Length AndAlso Not Blank(rows(r)(i)) Then votes(Kind(rows(r)(i))) += 1
                Next
                types(i) = "TEXT"
                For Each k As String In votes.Keys
                    If votes(k) > votes(types(i)) Then types(i) = k
                Next
            Next
            Dim table As String = If(Regex.IsMatch(sheet, "^\w+$"), sheet & "$", "'" & sheet.Replace("'", "''") & "$'")
            Dim cols As New List(Of String), marks As New List(Of String)
            For i As Integer = 0 To width - 1
                cols.Add("[" & heads(i) & "] " & types(i))
                marks.Add("@c" & i)
            Next
            If width = 0 Then cols.Add("[F1] TEXT")
            Using cmd As New SqliteCommand("CREATE TABLE [" & table & "] (" & String.Join(", ", cols) & ")", db)
                cmd.ExecuteNonQuery()
            End Using
            If width = 0 Then Return
            Using tx As SqliteTransaction = db.BeginTransaction()
                Using cmd As New SqliteCommand("INSERT INTO [" & table & "] VALUES (" & String.Join(", ", marks) & ")", db)
                    For Each r As Object() In rows
                        cmd.Parameters.Clear()
                        For i As Integer = 0 To width - 1
                            Dim v As Object = If(i < r.Length AndAlso Not Blank(r(i)), r(i), DBNull.Value)
                            If v IsNot DBNull.Value AndAlso Kind(v) <> types(i) Then v = If(types(i) = "TEXT", Convert.ToString(v, CultureInfo.InvariantCulture), DBNull.Value)
                            Dim p As New SqliteParameter()
                            p.ParameterName = "@c" & i
                            p.Value = v
                            cmd.Parameters.Add(p)
                        Next
                        cmd.ExecuteNonQuery()
                    Next
                End Using
                tx.Commit()
            End Using
        End Sub

        Private Shared Function Kind(v As Object) As String
            If TypeOf v Is Date Then Return "DATETIME"
            If TypeOf v Is Boolean Then Return "BIT"
            If TypeOf v Is Double OrElse TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Decimal Then Return "DOUBLE"
            Return "TEXT"
        End Function
    End Class

End Namespace
