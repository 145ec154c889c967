' Stands in for the Jet 4.0 OLE DB text and dBASE IV drivers (and for the Visual FoxPro / dBase ODBC
' drivers GarvoTo names): it reads the tables of a folder and runs the SELECTs the program sends.
' Tables: each .dbf of the folder (dBASE); .csv files with a header row (Text); .txt files laid out by
' the folder's schema.ini. SQL: SELECT * | f[, g] | DISTINCT f FROM t [WHERE clauses joined by AND/OR
' with =, <, >, <=, >=, <>, LIKE, IN (...)]. Text compares ignore case, as Jet's do.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports NetTopologySuite.IO.Esri.Dbf

Public NotInheritable Class TableQuery

    Private Shared ReadOnly Ansi As Encoding = Encoding.GetEncoding(1252)

    ' Runs sql on the folder named by connectionString; values stand for the ? marks, in order.
    Public Shared Function Run(ByVal connectionString As String, ByVal sql As String, Optional ByVal values As IList = Nothing) As DataTable
        ' Only a one-table SELECT with an optional WHERE parses. ORDER BY, GROUP BY, joins, AS
        ' aliases and functions such as COUNT(*) all run in Jet, but here they fail with a syntax
        ' or missing-parameter error.
        Dim m = Regex.Match(sql, "^\s*SELECT\s+(DISTINCT\s+)?(.+?)\s+FROM\s+(\[[^\]]+\]|[^\s;]+)(?:\s+WHERE\s+(.*?))?\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not m.Success Then Throw New InvalidOperationException("Syntax error in query: " & sql)
        Dim table = ReadTable(Folder(connectionString), m.Groups(3).Value.Trim("["c, "]"c))
        Dim result = table.Clone()
        Dim where As List(Of List(Of Condition)) = Nothing
        If m.Groups(4).Success Then where = ParseWhere(m.Groups(4).Value, table, values)
        For Each row As DataRow In table.Rows
            If where Is Nothing OrElse where.Exists(Function(ands) ands.TrueForAll(Function(c) c.Holds(row))) Then result.ImportRow(row)
        Next
        If m.Groups(2).Value.Trim() <> "*" Then
            Dim names As New List(Of String)
            For Each name In m.Groups(2).Value.Split(","c)
                names.Add(Column(table, name).ColumnName)
            Next
            result = result.DefaultView.ToTable(False, names.ToArray())
        End If
        If m.Groups(1).Success Then result = Distinct(result)
        Return result
    End Function

    ' The folder from Data Source (Jet), SourceDB (FoxPro ODBC) or DBQ (dBase ODBC), in this machine's form.
    Public Shared Function Folder(ByVal connectionString As String) As String
        For Each m As Match In Regex.Matches(connectionString, "([^=;]+)=(""[^""]*""|[^;]*)")
            Dim key = m.Groups(1).Value.Trim().ToLowerInvariant()
            If key = "data source" OrElse key = "sourcedb" OrElse key = "dbq" Then
                Return m.Groups(2).Value.Trim().Trim(""""c).Replace("\"c, Path.DirectorySeparatorChar)
            End If
        Next
        Throw New ArgumentException("No Data Source in connection string: " & connectionString)
    End Function

    ' Reads a whole table: t, t.dbf, t.csv or t.txt, the file name matched without regard to case.
    Private Shared Function ReadTable(ByVal dir As String, ByVal name As String) As DataTable
        Dim file As String = Nothing
        For Each f In Directory.GetFiles(dir)
            Dim n = Path.GetFileName(f)
            If String.Equals(n, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(n, name & ".dbf", StringComparison.OrdinalIgnoreCase) Then file = f : Exit For
        Next
        If file Is Nothing Then Throw New FileNotFoundException("The Microsoft Jet database engine could not find the object '" & name & "'.", name)
        If Path.GetExtension(file).ToLowerInvariant() = ".dbf" Then Return ReadDbf(file)
        Return ReadText(file)
    End Function

    Private Shared Function ReadDbf(ByVal file As String) As DataTable
        Dim table As New DataTable(Path.GetFileNameWithoutExtension(file))
        Using reader As New DbfReader(file, Ansi)
            For Each f In reader.Fields
                Dim t As Type = GetType(String)
                Select Case f.FieldType
                    Case DbfType.Numeric, DbfType.Float : t = GetType(Double)
                    Case DbfType.Date : t = GetType(DateTime)
                    Case DbfType.Logical : t = GetType(Boolean)
                End Select
                table.Columns.Add(f.Name, t)
            Next
            Dim deleted As Boolean
            While reader.Read(deleted)
                If deleted Then Continue While
                Dim row = table.NewRow()
                For i = 0 To reader.Fields.Count - 1
                    Dim v = reader.Fields(i).Value
                    If TypeOf v Is String Then v = CStr(v).TrimEnd()
                    If v Is Nothing OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then v = DBNull.Value
                    row(i) = v
                Next
                table.Rows.Add(row)
            End While
        End Using
        Return table
    End Function

    ' A text table: comma-separated with a header row, unless the folder's schema.ini says otherwise
    ' (Format = TabDelimited | CSVDelimited | Delimited(c); ColNameHeader = True | False). Columns whose
    ' values are all whole numbers or all numbers are typed Integer or Double, as Jet guesses them.
    Private Shared Function ReadText(ByVal file As String) As DataTable
        Dim delimiter = ","c, header = True
        Dim schema = Path.Combine(Path.GetDirectoryName(file), "schema.ini")
        ' Only ColNameHeader and a tab or Delimited(c) Format are read. Col1= column definitions,
        ' FixedLength, CharacterSet and the other keys that Jet honours are ignored, so such a
        ' file is split on commas and its types are guessed.
        If IO.File.Exists(schema) Then
            Dim inSection = False
            For Each line In IO.File.ReadAllLines(schema, Ansi)
                Dim s = line.Trim()
                If s.StartsWith("[") Then
                    inSection = String.Equals(s, "[" & Path.GetFileName(file) & "]", StringComparison.OrdinalIgnoreCase)
                ElseIf inSection AndAlso s.Contains("=") Then
                    Dim key = s.Substring(0, s.IndexOf("=")).Trim().ToLowerInvariant()
                    Dim value = s.Substring(s.IndexOf("=") + 1).Trim()
                    If key = "colnameheader" Then header = value.ToLowerInvariant() <> "false"
                    If key = "format" AndAlso value.ToLowerInvariant() = "tabdelimited" Then delimiter = ControlChars.Tab
                    If key = "format" AndAlso value.ToLowerInvariant().StartsWith("delimited(") AndAlso value.Length > 10 Then delimiter = value(10)
                End If
            Next
        End If
        Dim rows As New List(Of List(Of String))
        For Each line In IO.File.ReadAllLines(file, Ansi)
            If line.Trim() <> "" Then rows.Add(SplitLine(line, delimiter))
        Next
        Dim table As New DataTable(Path.GetFileNameWithoutExtension(file))
        If rows.Count = 0 Then Return table
        Dim names = rows(0)
        If header Then rows.RemoveAt(0)
        For i = 0 To names.Count - 1
            Dim name = If(header, names(i).Trim(), "F" & (i + 1))
            Dim allInt = True, allNum = True
            For Each r In rows
                Dim v = If(i < r.Count, r(i).Trim(), "")
                If v = "" Then Continue For
                Dim d As Double
                ' Every row is scanned, and only Integer, Double and text are guessed, so a date
                ' column stays text here, whereas Jet types it as Date/Time.
                If Not Double.TryParse(v, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then allNum = False : allInt = False : Exit For
                If Not Integer.TryParse(v, NumberStyles.Integer, CultureInfo.InvariantCulture, 0) Then allInt = False
            Next
            table.Columns.Add(name, If(allInt, GetType(Integer), If(allNum, GetType(Double), GetType(String))))
        Next
        For Each r In rows
            Dim row = table.NewRow()
            For i = 0 To table.Columns.Count - 1
                Dim v = If(i < r.Count, r(i), "")
                If table.Columns(i).DataType IsNot GetType(String) Then v = v.Trim()
                If v = "" Then row(i) = DBNull.Value Else row(i) = Convert.ChangeType(v, table.Columns(i).DataType, CultureInfo.InvariantCulture)
            Next
            table.Rows.Add(row)
        Next
        Return table
    End Function

    ' Splits one line on the delimiter; a field in double quotes may hold the delimiter and "" for ".
    Private Shared Function SplitLine(ByVal line As String, ByVal delimiter As Char) As List(Of String)
        Dim fields As New List(Of String), sb As New StringBuilder, quoted = False
        For i = 0 To line.Length - 1
            Dim c = line(i)
            If quoted Then
                If c = """"c AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                    sb.Append(c) : i += 1
                ElseIf c = """"c Then
                    quoted = False
                Else
                    sb.Append(c)
                End If
            ElseIf c = """"c Then
                quoted = True
            ElseIf c = delimiter Then
                fields.Add(sb.ToString()) : sb.Clear()
            Else
                sb.Append(c)
            End If
        Next
        fields.Add(sb.ToString())
        Return fields
    End Function

    Private Shared Function Column(ByVal table As DataTable, ByVal name As String) As DataColumn
        name = name.Trim().Trim("["c, "]"c)
        If table.Columns.Contains(name) Then Return table.Columns(name)
        Throw New InvalidOperationException("No value given for one or more required parameters. (" & name & ")")
    End Function

    ' DISTINCT rows, compared as Jet compares them (text without regard to case), in sorted order.
    Private Shared Function Distinct(ByVal table As DataTable) As DataTable
        Dim result = table.Clone()
        Dim rows As New List(Of DataRow)
        For Each row As DataRow In table.Rows
            If Not rows.Exists(Function(r) SameRow(r, row)) Then rows.Add(row)
        Next
        rows.Sort(Function(a, b)
                      For i = 0 To table.Columns.Count - 1
                          Dim c = CompareValues(a(i), b(i))
                          If c <> 0 Then Return c
                      Next
                      Return 0
                  End Function)
        For Each row In rows
            result.ImportRow(row)
        Next
        Return result
    End Function

    Private Shared Function SameRow(ByVal a As DataRow, ByVal b As DataRow) As Boolean
        For i = 0 To a.Table.Columns.Count - 1
            If CompareValues(a(i), b(i)) <> 0 Then Return False
        Next
        Return True
    End Function

    ' Orders two values: Null first, numbers and dates by value, text without regard to case.
    Friend Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
        If IsDBNull(a) OrElse IsDBNull(b) Then Return If(IsDBNull(a), 0, 1) - If(IsDBNull(b), 0, 1)
        Dim x As Double, y As Double
        If (IsNumeric(a) AndAlso Not TypeOf a Is String OrElse IsNumeric(b) AndAlso Not TypeOf b Is String) AndAlso
            Double.TryParse(Convert.ToString(a, CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture, x) AndAlso
            Double.TryParse(Convert.ToString(b, CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture, y) Then Return x.CompareTo(y)
        If TypeOf a Is DateTime AndAlso IsDate(b) Then Return CDate(a).CompareTo(CDate(b))
        If TypeOf a Is Boolean Then Return CBool(a).CompareTo(CBool(b))
        Return String.Compare(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase)
    End Function

    ' One test of a WHERE clause: field op value(s).
    Private Class Condition
        Public Column As DataColumn, Op As String, Values As New List(Of Object)

        Public Function Holds(ByVal row As DataRow) As Boolean
            Dim v = row(Column)
            If IsDBNull(v) Then Return False
            Select Case Op
                Case "LIKE"
                    ' Only % and _ act as wildcards here, so a Jet character list such as [a-c] is
                    ' matched as literal text.
                    Dim pattern = "^" & Regex.Escape(CStr(Values(0))).Replace("%", ".*").Replace("_", ".") & "$"
                    Return Regex.IsMatch(Convert.ToString(v, CultureInfo.InvariantCulture), pattern, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                Case "IN" : Return Values.Exists(Function(x) Not IsDBNull(x) AndAlso CompareValues(v, x) = 0)
            End Select
            If IsDBNull(Values(0)) Then Return False
            Dim c = CompareValues(v, Values(0))
            Select Case Op
                Case "=" : Return c = 0
                Case "<>" : Return c <> 0
                Case "<" : Return c < 0
                Case ">" : Return c > 0
                Case "<=" : Return c <= 0
                Case Else : Return c >= 0
            End Select
        End Function
    End Class

    ' Parses "c1 [AND|OR c2]..." into OR-groups of AND-ed conditions (AND binds tighter, as in SQL).
    Private Shared Function ParseWhere(ByVal text As String, ByVal table As DataTable, ByVal values As IList) As List(Of List(Of Condition))
        Dim tokens As New List(Of String)
        For Each m As Match In Regex.Matches(text, "'(?:[^']|'')*'|\[[^\]]+\]|<>|<=|>=|[=<>(),?]|[^\s=<>(),']+")
            tokens.Add(m.Value)
        Next
        Dim groups As New List(Of List(Of Condition)) From {New List(Of Condition)}
        Dim pos = 0, nextValue = 0
        Dim take As Func(Of String) = Function()
                                          If pos >= tokens.Count Then Throw New InvalidOperationException("Syntax error in WHERE clause: " & text)
                                          pos += 1
                                          Return tokens(pos - 1)
                                      End Function
        Dim literal As Func(Of Object) = Function()
                                             Dim t = take()
                                             ' A ? without a matching value becomes Null, so its
                                             ' test fails and no row matches, whereas Jet raises a
                                             ' "No value given for one or more required
                                             ' parameters" error.
                                             If t = "?" Then nextValue += 1 : Return If(values Is Nothing OrElse nextValue > values.Count, DBNull.Value, If(values(nextValue - 1), DBNull.Value))
                                             If t.StartsWith("'") Then Return t.Substring(1, t.Length - 2).Replace("''", "'")
                                             If t.ToUpperInvariant() = "NULL" Then Return DBNull.Value
                                             Return t
                                         End Function
        ' Each test must read column, operator, value. Parentheses, NOT, NOT LIKE, IS NULL and
        ' BETWEEN are all accepted by Jet but throw here.
        Do
            Dim c As New Condition With {.Column = Column(table, take())}
            c.Op = take().ToUpperInvariant()
            If c.Op = "IN" Then
                If take() <> "(" Then Throw New InvalidOperationException("Syntax error in WHERE clause: " & text)
                Do
                    c.Values.Add(literal())
                Loop While take() = ","
            ElseIf {"=", "<>", "<", ">", "<=", ">=", "LIKE"}.Contains(c.Op) Then
                c.Values.Add(literal())
            Else
                Throw New InvalidOperationException("Syntax error in WHERE clause: " & text)
            End If
            groups(groups.Count - 1).Add(c)
            If pos >= tokens.Count Then Exit Do
            Select Case take().ToUpperInvariant()
                Case "AND"
                Case "OR" : groups.Add(New List(Of Condition))
                Case Else : Throw New InvalidOperationException("Syntax error in WHERE clause: " & text)
            End Select
        Loop
        Return groups
    End Function

End Class
