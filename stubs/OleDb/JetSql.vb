' Stands in for the Access (Jet/ACE) SQL dialect that System.Data.OleDb passed on: turns the Access SQL the
' program sends into SQLite SQL, and holds the SQLite functions it needs (Format, First, Last). Dates are
' stored as 'yyyy-MM-dd HH:mm:ss' text, so they sort and compare as dates.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Class JetSql
        Public ReadOnly Text As String
        ' What each "?" (by position) stands for: "date" for a Date/Time column's value, "day" for a value
        ' compared with Format(x, 'Short Date').
        Private ReadOnly kinds As New Dictionary(Of Integer, String)
        ' The "?" pairs that bound one BETWEEN; the smaller value goes first, as Access takes either order.
        Private ReadOnly pairs As New List(Of Integer())
        Private ReadOnly markers As Integer

        Private Shared ReadOnly Lexer As New Regex("\s+|'(?:[^']|'')*'|#[^#]*#|\[[^\]]*\]|[A-Za-z_]\w*|\d+(?:\.\d+)?|<=|>=|<>|!=|.", RegexOptions.Singleline)
        Private Shared ReadOnly Compare As String() = {"=", "<>", "!=", "<", ">", "<=", ">=", "between"}
        Private ReadOnly t As List(Of String)
        Private ReadOnly before As String()
        Private ReadOnly ordinal As Integer()

        Public Sub New(sql As String, tables As Dictionary(Of String, String()), dateColumns As HashSet(Of String))
            t = Lex(sql)
            before = New String(t.Count) {}
            ordinal = New Integer(t.Count - 1) {}
            For i = 0 To t.Count - 1
                If t(i) = "?" Then ordinal(i) = markers : markers += 1
            Next
            If Low(Nx(-1)) = "insert" Then MarkInsert(tables, dateColumns)
            For i = 0 To t.Count - 1
                Dim w = Low(i), n = Nx(i)
                If w = "top" AndAlso Regex.IsMatch(Low(n), "^\d+$") AndAlso {"select", "distinct"}.Contains(Low(Pv(i))) Then
                    ' TOP n becomes LIMIT n at the end of the same SELECT.
                    before(LevelEnd(n)) &= " limit " & t(n) & " "
                    t(i) = "" : t(n) = ""
                ElseIf (w = "first" OrElse w = "last") AndAlso Low(n) = "(" Then
                    ' The row order decides, as in Access: the value of the lowest or highest rowid.
                    before(Close(n)) &= ", rowid"
                ElseIf w = "lcase" AndAlso Low(n) = "(" Then
                    t(i) = "lower"
                ElseIf w = "format" AndAlso Low(n) = "(" Then
                    Dim f = Pv(Close(n))
                    Dim op = Nx(Close(n))
                    If Low(f) = "'short date'" AndAlso Low(Pv(f)) = "," AndAlso Compare.Contains(Low(op)) Then
                        ' A comparison with Format(x, 'Short Date') compares days: date(x) with the other
                        ' side turned into 'yyyy-MM-dd'.
                        t(i) = "date"
                        For k = Pv(f) To f
                            t(k) = ""
                        Next
                        MarkOperands(op, "day")
                    End If
                ElseIf dateColumns.Contains(w.Trim("["c, "]"c)) AndAlso Compare.Contains(Low(n)) AndAlso Low(Pv(i)) <> "as" Then
                    MarkOperands(n, "date")
                End If
            Next
            Dim sb As New StringBuilder()
            For i = 0 To t.Count - 1
                sb.Append(before(i)).Append(t(i))
            Next
            Text = sb.Append(before(t.Count)).ToString()
        End Sub

        ' Splits the text into tokens: blanks, 'text', #date# (turned into stored text), [name], words,
        ' numbers and operators. Access's derived table [select ... ;]. becomes (select ...), and a
        ' bracketed [t.column] becomes [t].[column].
        Private Shared Function Lex(sql As String) As List(Of String)
            Dim l As New List(Of String), derived = False
            For Each m As Match In Lexer.Matches(sql)
                Dim s = m.Value
                If derived AndAlso s = "." Then Continue For
                If s.Trim() <> "" Then derived = False
                If s.Length > 1 AndAlso s.StartsWith("#") Then
                    Dim d As Date
                    ' Jet reads a #date# month first where it can, whatever the machine's format.
                    If Not (Date.TryParse(s.Trim("#"c), CultureInfo.GetCultureInfo("en-US"), DateTimeStyles.NoCurrentDateDefault, d) OrElse ParseDate(s.Trim("#"c), d)) Then Throw New InvalidOperationException("Syntax error in date in query expression '" & s & "'.")
                    s = "'" & Stored(d, False) & "'"
                ElseIf Regex.IsMatch(s, "^\[\s*select\b", RegexOptions.IgnoreCase) Then
                    l.Add("(")
                    l.AddRange(Lex(s.Substring(1, s.Length - 2).Trim().TrimEnd(";"c)))
                    s = ")"
                    derived = True
                ElseIf s.StartsWith("[") Then
                    s = s.Replace(".", "].[")
                End If
                l.Add(s)
            Next
            Return l
        End Function

        ' insert into <table> [(<columns>)] values (<values>): marks the values given to Date/Time columns.
        Private Sub MarkInsert(tables As Dictionary(Of String, String()), dateColumns As HashSet(Of String))
            Dim i = Nx(Nx(Nx(-1))), columns As String() = Nothing
            tables.TryGetValue(t(i).Trim("["c, "]"c), columns)
            i = Nx(i)
            If t(i) = "(" Then
                columns = Enumerable.Range(i + 1, Close(i) - i - 1).Select(Function(k) t(k).Trim("["c, "]"c, " "c)).Where(Function(s) s <> "" AndAlso s <> ",").ToArray()
                i = Nx(Close(i))
            End If
            If columns Is Nothing OrElse Low(i) <> "values" Then Return
            Dim depth = 0, column = 0, count = 0, last = -1
            For k = Nx(i) To t.Count - 1
                If t(k) = "(" Then depth += 1
                If t(k) = ")" Then depth -= 1
                If depth = 0 OrElse (depth = 1 AndAlso t(k) = ",") Then
                    If count = 1 AndAlso column < columns.Length AndAlso dateColumns.Contains(columns(column)) Then Mark(last, "date")
                    column += 1 : count = 0
                    If depth = 0 Then Return
                ElseIf t(k).Trim() <> "" AndAlso Not (depth = 1 AndAlso t(k) = "(") Then
                    count += 1 : last = k
                End If
            Next
        End Sub

        ' The other side of a comparison: one value, or the two bounds of a BETWEEN.
        Private Sub MarkOperands(op As Integer, kind As String)
            Dim a = Nx(op)
            Mark(a, kind)
            If Low(op) <> "between" Then Return
            Dim b = Nx(Nx(a))
            Mark(b, kind)
            If Low(a) = "?" AndAlso Low(b) = "?" Then
                pairs.Add({ordinal(a), ordinal(b)})
            ElseIf Low(a).StartsWith("'") AndAlso Low(b).StartsWith("'") AndAlso String.CompareOrdinal(t(a), t(b)) > 0 Then
                Dim s = t(a) : t(a) = t(b) : t(b) = s
            End If
        End Sub

        Private Sub Mark(i As Integer, kind As String)
            Dim d As Date
            If Low(i) = "?" Then
                kinds(ordinal(i)) = kind
            ElseIf Low(i).StartsWith("'") AndAlso ParseDate(t(i).Substring(1, t(i).Length - 2).Replace("''", "'"), d) Then
                t(i) = "'" & Stored(d, kind = "day") & "'"
            End If
        End Sub

        ' The values for the "?" markers in order, dates in their stored form.
        Public Function Bind(parameters As List(Of OleDbParameter)) As Object()
            If parameters.Count < markers Then Throw New InvalidOperationException("No value given for one or more required parameters.")
            Dim v = parameters.Select(Function(p) If(p.Value, DBNull.Value)).ToArray()
            For i = 0 To v.Length - 1
                Dim kind As String = Nothing
                If Not kinds.TryGetValue(i, kind) AndAlso (TypeOf v(i) Is Date OrElse parameters(i).OleDbType = OleDbType.Date) Then kind = "date"
                Dim d As Date
                If TypeOf v(i) Is Date Then
                    v(i) = Stored(CDate(v(i)), kind = "day")
                ElseIf kind IsNot Nothing AndAlso TypeOf v(i) Is String AndAlso ParseDate(CStr(v(i)), d) Then
                    v(i) = Stored(d, kind = "day")
                End If
            Next
            For Each p In pairs
                If TypeOf v(p(0)) Is String AndAlso TypeOf v(p(1)) Is String AndAlso String.CompareOrdinal(CStr(v(p(0))), CStr(v(p(1)))) > 0 Then
                    Dim s = v(p(0)) : v(p(0)) = v(p(1)) : v(p(1)) = s
                End If
            Next
            Return v
        End Function

        ' Date text as the program writes it (current culture first) or as stored.
        Friend Shared Function ParseDate(s As String, ByRef d As Date) As Boolean
            If Date.TryParseExact(s.Trim(), {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return True
            For Each c In {CultureInfo.CurrentCulture, CultureInfo.GetCultureInfo("en-US"), CultureInfo.InvariantCulture}
                If Date.TryParse(s, c, DateTimeStyles.NoCurrentDateDefault, d) Then Return True
            Next
            Return False
        End Function

        ' A time alone is on 30/12/1899, as in Access.
        Friend Shared Function Stored(d As Date, day As Boolean) As String
            If d.Date = Date.MinValue Then d = New Date(1899, 12, 30).Add(d.TimeOfDay)
            Return d.ToString(If(day, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"), CultureInfo.InvariantCulture)
        End Function

        Private Function Low(i As Integer) As String
            Return If(i >= 0 AndAlso i < t.Count, t(i).ToLowerInvariant(), "")
        End Function

        ' The next and previous tokens that are not blank.
        Private Function Nx(i As Integer) As Integer
            Do
                i += 1
            Loop While i < t.Count AndAlso t(i).Trim() = ""
            Return i
        End Function

        Private Function Pv(i As Integer) As Integer
            Do
                i -= 1
            Loop While i >= 0 AndAlso t(i).Trim() = ""
            Return i
        End Function

        ' The ")" that closes the "(" at i.
        Private Function Close(i As Integer) As Integer
            Dim depth = 0
            For k = i To t.Count - 1
                If t(k) = "(" Then depth += 1
                If t(k) = ")" Then depth -= 1
                If depth = 0 Then Return k
            Next
            Return t.Count
        End Function

        ' Where the SELECT that i is in ends: its closing ")" or the end of the text.
        Private Function LevelEnd(i As Integer) As Integer
            Dim depth = 0
            For k = i To t.Count - 1
                If t(k) = "(" Then depth += 1
                If t(k) = ")" Then depth -= 1
                If depth < 0 OrElse (depth = 0 AndAlso t(k) = ";") Then Return k
            Next
            Return t.Count
        End Function
    End Class

    ' Format(value, 'Short Date') and the other VB named formats, for dates stored as text.
    <SqliteFunction(Name:="format", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetFormat
        Inherits SqliteFunction

        Public Overrides Function Invoke(args As Object()) As Object
            Dim d As Date
            If TypeOf args(0) Is String AndAlso JetSql.ParseDate(CStr(args(0)), d) Then Return Strings.Format(d, CStr(args(1)))
            Return args(0)
        End Function
    End Class

    ' First(x) and Last(x), given the rowid as a second argument: the value of the row with the lowest
    ' (First) or highest (Last) rowid in the group.
    <SqliteFunction(Name:="first", Arguments:=2, FuncType:=FunctionType.Aggregate)>
    Friend Class JetFirst
        Inherits SqliteFunction

        Protected Overridable Function Wins(rowid As Long, than As Long) As Boolean
            Return rowid < than
        End Function

        Public Overrides Sub [Step](args As Object(), stepNumber As Integer, ByRef contextData As Object)
            Dim kept = TryCast(contextData, Object())
            If kept Is Nothing OrElse Wins(CLng(args(1)), CLng(kept(1))) Then contextData = args.Clone()
        End Sub

        Public Overrides Function Final(contextData As Object) As Object
            Dim kept = TryCast(contextData, Object())
            Return If(kept Is Nothing, DBNull.Value, kept(0))
        End Function
    End Class

    <SqliteFunction(Name:="last", Arguments:=2, FuncType:=FunctionType.Aggregate)>
    Friend Class JetLast
        Inherits JetFirst

        Protected Overrides Function Wins(rowid As Long, than As Long) As Boolean
            Return rowid > than
        End Function
    End Class

End Namespace
