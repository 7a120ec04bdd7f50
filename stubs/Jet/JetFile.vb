' Stand-in for the Jet database engine that keeps the .mdb files (used by the ADODB, ADOX and
' System.Data.OleDb stand-ins beside this file). A database is a UTF-8 text file at the .mdb path:
'   JETSTANDIN                                                 (first line)
'   COLUMN <tab> table <tab> name <tab> type <tab> nullable <tab> autoincrement
'   KEY <tab> table <tab> key name <tab> column
'   ROW <tab> table <tab> one value per column ("\N" is Null; \ tab CR LF are escaped)
' Types are ADO codes: 3 integer, 7 date, 202 text. Queries: SELECT * FROM table [WHERE ...] with
' =, LIKE ('%' any run, '_' one character), AND, OR, brackets, ? parameters (in order) and
' 'literals'. Text compares ignore case, and a comparison with Null is false, as in Jet.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Global.Jet

    Friend Class JetColumn
        Public Name As String
        Public Type As Integer
        Public Nullable As Boolean
        Public AutoIncrement As Boolean
    End Class

    Friend Class JetTable
        Public Name As String
        Public Columns As New List(Of JetColumn)
        Public Rows As New List(Of Object())

        Public Function IndexOf(ByVal column As String) As Integer
            Dim n As String = column.Trim("["c, "]"c)
            For i As Integer = 0 To Columns.Count - 1
                If String.Equals(Columns(i).Name, n, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New ArgumentException("Unknown field name '" & n & "' in table '" & Name & "'.")
        End Function

        Public Function ToDataTable(ByVal tableName As String) As DataTable
            Dim t As New DataTable(tableName)
            For Each c As JetColumn In Columns
                t.Columns.Add(c.Name, If(c.Type = 3, GetType(Integer), If(c.Type = 7, GetType(Date), GetType(String))))
            Next
            For Each r As Object() In Rows
                t.Rows.Add(r)
            Next
            Return t
        End Function
    End Class

    Friend NotInheritable Class JetFile
        Private Const Header As String = "JETSTANDIN"
        Private Shared ReadOnly Utf8 As New UTF8Encoding(False)

        ''' <summary>The file named by "Data Source=" in a connection string.</summary>
        Public Shared Function DataSource(ByVal connectionString As String) As String
            For Each part As String In connectionString.Split(";"c)
                Dim kv() As String = part.Split(New Char() {"="c}, 2)
                If kv.Length = 2 AndAlso kv(0).Trim.Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then Return kv(1).Trim
            Next
            Throw New ArgumentException("The connection string names no Data Source.")
        End Function

        Public Shared Sub Create(ByVal path As String)
            If File.Exists(path) Then Throw New IOException("Database already exists: " & path)
            File.WriteAllText(path, Header & vbLf, Utf8)
        End Sub

        Public Shared Function Load(ByVal path As String) As Dictionary(Of String, JetTable)
            Dim tables As New Dictionary(Of String, JetTable)(StringComparer.OrdinalIgnoreCase)
            Dim lines As New List(Of String)
            Using r As New StreamReader(New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), Utf8)
                Do While r.Peek >= 0
                    lines.Add(r.ReadLine)
                Loop
            End Using
            If lines.Count = 0 OrElse lines(0) <> Header Then Throw New InvalidDataException("Unrecognized database format: " & path)
            For Each line As String In lines.Skip(1)
                If line = "" Then Continue For
                Dim f() As String = line.Split(ControlChars.Tab)
                If f(0) = "COLUMN" AndAlso Not tables.ContainsKey(f(1)) Then tables.Add(f(1), New JetTable With {.Name = f(1)})
                Dim t As JetTable = tables(f(1))
                Select Case f(0)
                    Case "COLUMN"
                        t.Columns.Add(New JetColumn With {.Name = f(2), .Type = CInt(f(3)), .Nullable = f(4) = "1", .AutoIncrement = f(5) = "1"})
                    Case "KEY"
                        ' A key here only makes its column non-nullable; Insert never checks for
                        ' duplicate key values, which Jet rejects for a primary key.
                        t.Columns(t.IndexOf(f(3))).Nullable = False
                    Case "ROW"
                        If f.Length <> t.Columns.Count + 2 Then Throw New InvalidDataException("Damaged row in " & path)
                        Dim v(t.Columns.Count - 1) As Object
                        For i As Integer = 0 To v.Length - 1
                            v(i) = Decode(t.Columns(i), f(i + 2))
                        Next
                        t.Rows.Add(v)
                End Select
            Next
            Return tables
        End Function

        Public Shared Sub AddTable(ByVal path As String, ByVal table As JetTable, ByVal keyName As String, ByVal keyColumn As String)
            If Load(path).ContainsKey(table.Name) Then Throw New InvalidOperationException("Table '" & table.Name & "' already exists.")
            Dim sb As New StringBuilder
            For Each c As JetColumn In table.Columns
                ' Only the three ADO types listed at the top are accepted; Jet also supports
                ' others, such as adBoolean or adDouble, which throw here.
                If c.Type <> 3 AndAlso c.Type <> 7 AndAlso c.Type <> 202 Then Throw New NotSupportedException("Column type " & c.Type & " is not supported.")
                If c.AutoIncrement AndAlso c.Type <> 3 Then Throw New InvalidOperationException("Only an integer column can auto-increment.")
                sb.Append(Join({"COLUMN", table.Name, c.Name, c.Type.ToString, If(c.Nullable, "1", "0"), If(c.AutoIncrement, "1", "0")}, vbTab) & vbLf)
            Next
            If keyColumn IsNot Nothing Then
                table.IndexOf(keyColumn)
                sb.Append(Join({"KEY", table.Name, keyName, keyColumn}, vbTab) & vbLf)
            End If
            File.AppendAllText(path, sb.ToString, Utf8)
        End Sub

        ''' <summary>Converts a value to the column's type; Nothing and DBNull become DBNull.</summary>
        Public Shared Function ToColumnType(ByVal c As JetColumn, ByVal value As Object) As Object
            If value Is Nothing OrElse IsDBNull(value) Then Return DBNull.Value
            Select Case c.Type
                Case 3 : Return CInt(value)
                Case 7 : Return CDate(value)
                Case Else : Return CStr(value)
            End Select
        End Function

        ''' <summary>Appends a row, giving the auto-increment column the next number.</summary>
        Public Shared Sub Insert(ByVal path As String, ByVal tableName As String, ByVal values() As Object)
            Dim t As JetTable = Table(Load(path), tableName)
            Dim f As New List(Of String) From {"ROW", t.Name}
            For i As Integer = 0 To t.Columns.Count - 1
                Dim c As JetColumn = t.Columns(i)
                If c.AutoIncrement Then
                    If Not IsDBNull(values(i)) Then Throw New InvalidOperationException("Field '" & c.Name & "' cannot be updated.")
                    Dim k As Integer = i
                    values(i) = If(t.Rows.Count = 0, 1, t.Rows.Max(Function(r) CInt(r(k))) + 1)
                ElseIf IsDBNull(values(i)) AndAlso Not c.Nullable Then
                    Throw New InvalidOperationException("Field '" & c.Name & "' cannot contain a Null value.")
                End If
                f.Add(Encode(values(i)))
            Next
            File.AppendAllText(path, Join(f.ToArray, vbTab) & vbLf, Utf8)
        End Sub

        ''' <summary>Answers SELECT * FROM table [WHERE ...]: the table's columns with the matching rows.</summary>
        Public Shared Function Query(ByVal path As String, ByVal sql As String, ByVal params As IList(Of Object)) As JetTable
            Dim tok As New List(Of String)
            For Each m As Match In Regex.Matches(sql, "\[[^\]]*\]|'(?:[^']|'')*'|[=()*?;]|[^\s=()*?;'\[\]]+")
                tok.Add(m.Value)
            Next
            Dim p As New QueryParser With {.Tokens = tok, .Params = params}
            p.Expect("SELECT") : p.Expect("*") : p.Expect("FROM")
            Dim src As JetTable = Table(Load(path), p.NextToken.Trim("["c, "]"c))
            p.Table = src
            Dim where As Func(Of Object(), Boolean) = Function(r) True
            If p.Accept("WHERE") Then where = p.ParseOr()
            p.Accept(";")
            If p.Pos < tok.Count Then Throw New InvalidOperationException("Syntax error near '" & tok(p.Pos) & "'.")
            Dim result As New JetTable With {.Name = src.Name, .Columns = src.Columns}
            result.Rows.AddRange(src.Rows.Where(where))
            Return result
        End Function

        Private Shared Function Table(ByVal tables As Dictionary(Of String, JetTable), ByVal name As String) As JetTable
            If Not tables.ContainsKey(name) Then Throw New InvalidOperationException("The input table '" & name & "' cannot be found.")
            Return tables(name)
        End Function

        Private Shared Function Encode(ByVal v As Object) As String
            If IsDBNull(v) Then Return "\N"
            If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fffffff", CultureInfo.InvariantCulture)
            If TypeOf v Is Integer Then Return CInt(v).ToString(CultureInfo.InvariantCulture)
            Return CStr(v).Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCr, "\r").Replace(vbLf, "\n")
        End Function

        Private Shared Function Decode(ByVal c As JetColumn, ByVal s As String) As Object
            If s = "\N" Then Return DBNull.Value
            Select Case c.Type
                Case 3 : Return Integer.Parse(s, CultureInfo.InvariantCulture)
                Case 7 : Return Date.ParseExact(s, "yyyy-MM-dd HH:mm:ss.fffffff", CultureInfo.InvariantCulture)
                Case Else
                    Return Regex.Replace(s, "\\(.)", Function(m) If(m.Value = "\t", vbTab, If(m.Value = "\r", vbCr, If(m.Value = "\n", vbLf, m.Groups(1).Value))))
            End Select
        End Function

        ''' <summary>Turns the WHERE clause into a row test; parameters are taken in order.</summary>
        Private Class QueryParser
            Public Tokens As List(Of String)
            Public Params As IList(Of Object)
            Public Table As JetTable
            Public Pos As Integer
            Private ParamIndex As Integer

            Public Function NextToken() As String
                If Pos >= Tokens.Count Then Throw New InvalidOperationException("Syntax error: the statement ends too early.")
                Pos += 1
                Return Tokens(Pos - 1)
            End Function

            Public Function Accept(ByVal word As String) As Boolean
                If Pos < Tokens.Count AndAlso Tokens(Pos).Equals(word, StringComparison.OrdinalIgnoreCase) Then Pos += 1 : Return True
                Return False
            End Function

            Public Sub Expect(ByVal word As String)
                If Not Accept(word) Then Throw New InvalidOperationException("Syntax error: '" & word & "' expected.")
            End Sub

            Public Function ParseOr() As Func(Of Object(), Boolean)
                Dim l As Func(Of Object(), Boolean) = ParseAnd()
                Do While Accept("OR")
                    Dim a As Func(Of Object(), Boolean) = l, b As Func(Of Object(), Boolean) = ParseAnd()
                    l = Function(r) a(r) OrElse b(r)
                Loop
                Return l
            End Function

            Private Function ParseAnd() As Func(Of Object(), Boolean)
                Dim l As Func(Of Object(), Boolean) = ParseCondition()
                Do While Accept("AND")
                    Dim a As Func(Of Object(), Boolean) = l, b As Func(Of Object(), Boolean) = ParseCondition()
                    l = Function(r) a(r) AndAlso b(r)
                Loop
                Return l
            End Function

            Private Function ParseCondition() As Func(Of Object(), Boolean)
                If Accept("(") Then
                    Dim e As Func(Of Object(), Boolean) = ParseOr()
                    Expect(")")
                    Return e
                End If
                Dim i As Integer = Table.IndexOf(NextToken())
                Dim col As JetColumn = Table.Columns(i)
                If Accept("=") Then
                    Dim v As Object = ParseValue()
                    If IsDBNull(v) Then Return Function(r) False
                    v = ToColumnType(col, v)
                    If col.Type = 202 Then Return Function(r) Not IsDBNull(r(i)) AndAlso String.Equals(CStr(r(i)), CStr(v), StringComparison.OrdinalIgnoreCase)
                    Return Function(r) Not IsDBNull(r(i)) AndAlso r(i).Equals(v)
                End If
                ' Jet's other operators, such as <, <>, BETWEEN, IS NULL or NOT, end here in a
                ' syntax error or an unknown-field error.
                Expect("LIKE")
                Dim pattern As Object = ParseValue()
                If IsDBNull(pattern) Then Return Function(r) False
                Dim rx As New Regex("^" & Regex.Replace(Regex.Escape(CStr(pattern)), "%|_", Function(m) If(m.Value = "%", ".*", ".")) & "$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                Return Function(r) Not IsDBNull(r(i)) AndAlso rx.IsMatch(Convert.ToString(r(i), CultureInfo.InvariantCulture))
            End Function

            Private Function ParseValue() As Object
                Dim t As String = NextToken()
                If t = "?" Then
                    If Params Is Nothing OrElse ParamIndex >= Params.Count Then Throw New InvalidOperationException("No value given for one or more required parameters.")
                    ParamIndex += 1
                    Return If(Params(ParamIndex - 1), DBNull.Value)
                End If
                If t.StartsWith("'") Then Return t.Substring(1, t.Length - 2).Replace("''", "'")
                ' Unquoted numbers, double-quoted strings and #date# literals, which Jet accepts,
                ' fail here as syntax errors, so such values must come as ? parameters.
                Throw New InvalidOperationException("Syntax error near '" & t & "'.")
            End Function
        End Class
    End Class

End Namespace
