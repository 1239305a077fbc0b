' Stand-in helper for System.Data.OleDb (see OleDbConnection.vb): turns the Visual FoxPro and Jet SQL
' that the parts send into SQLite SQL, and holds the SQLite functions that play FoxPro's. Own code,
' written from the callers' statements; it covers what they use, nothing more.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Enum SqlTokKind
        Ident
        Num
        Str
        Param
        Op
    End Enum

    Friend Class SqlTok
        Public Kind As SqlTokKind
        Public Text As String
        Public Index As Integer      ' number of a ? parameter, from 1
        Public Tag As Char           ' "L" for .T./.F., "D" for a {^date} literal
        Sub New(k As SqlTokKind, t As String, Optional idx As Integer = 0, Optional tg As Char = Nothing)
            Kind = k : Text = t : Index = idx : Tag = tg
        End Sub
    End Class

    Friend NotInheritable Class VfpSql
        Private Shared ReadOnly DotLit As New Regex("^\.(T|F|Y|N|NULL|AND|OR|NOT)\.", RegexOptions.IgnoreCase)
        Private Shared ReadOnly DateLit As New Regex("^\^?\s*(\d{4})[-/.](\d{1,2})[-/.](\d{1,2})(?:[ T,]+(\d{1,2}):(\d{1,2})(?::(\d{1,2}))?)?")
        Private Shared ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "ON", "WHEN", "THEN", "ELSE", "CASE", "HAVING", "BY", "IN",
            "IS", "LIKE", "BETWEEN", "AS", "DISTINCT", "JOIN", "INNER", "LEFT", "RIGHT", "OUTER", "FULL", "CROSS", "SET",
            "VALUES", "UNION", "ALL", "EXISTS", "TOP", "ORDER", "GROUP", "INTO", "UPDATE", "DELETE", "INSERT", "LIMIT"}

        ' ---- tokens ----

        Friend Shared Function Tokenize(sql As String) As List(Of SqlTok)
            Dim r As New List(Of SqlTok), i = 0, n = sql.Length, np = 0
            While i < n
                Dim c = sql(i)
                If Char.IsWhiteSpace(c) Then
                    i += 1
                ElseIf c = "'"c OrElse c = """"c Then
                    Dim sb As New StringBuilder, j = i + 1
                    While j < n
                        If sql(j) = c Then
                            If c = "'"c AndAlso j + 1 < n AndAlso sql(j + 1) = "'"c Then sb.Append("'"c) : j += 2 : Continue While
                            Exit While
                        End If
                        sb.Append(sql(j)) : j += 1
                    End While
                    r.Add(New SqlTok(SqlTokKind.Str, "'" & sb.ToString().Replace("'", "''") & "'"))
                    i = j + 1
                ElseIf c = "{"c Then
                    Dim j = sql.IndexOf("}"c, i)
                    If j < 0 Then j = n
                    Dim m = DateLit.Match(sql.Substring(i + 1, j - i - 1).Trim())
                    If Not m.Success Then
                        ' {} and any braced text that does not match DateLit become NULL. FoxPro
                        ' reads {} as an empty date, which is not null.
                        r.Add(New SqlTok(SqlTokKind.Ident, "NULL"))
                    ElseIf m.Groups(4).Success Then
                        r.Add(New SqlTok(SqlTokKind.Str, String.Format("'{0}-{1:00}-{2:00} {3:00}:{4:00}:{5:00}'", m.Groups(1).Value, CInt(m.Groups(2).Value), CInt(m.Groups(3).Value),
                            CInt(m.Groups(4).Value), CInt(m.Groups(5).Value), If(m.Groups(6).Success, CInt(m.Groups(6).Value), 0)), 0, "T"c))
                    Else
                        r.Add(New SqlTok(SqlTokKind.Str, String.Format("'{0}-{1:00}-{2:00}'", m.Groups(1).Value, CInt(m.Groups(2).Value), CInt(m.Groups(3).Value)), 0, "D"c))
                    End If
                    i = j + 1
                ElseIf c = "?"c Then
                    np += 1 : r.Add(New SqlTok(SqlTokKind.Param, "?", np)) : i += 1
                ElseIf c = "."c AndAlso DotLit.IsMatch(sql.Substring(i, Math.Min(7, n - i))) Then
                    Dim m = DotLit.Match(sql.Substring(i, Math.Min(7, n - i)))
                    Select Case m.Groups(1).Value.ToUpperInvariant()
                        Case "T", "Y" : r.Add(New SqlTok(SqlTokKind.Num, "1", 0, "L"c))
                        Case "F", "N" : r.Add(New SqlTok(SqlTokKind.Num, "0", 0, "L"c))
                        Case Else : r.Add(New SqlTok(SqlTokKind.Ident, m.Groups(1).Value.ToUpperInvariant()))
                    End Select
                    i += m.Length
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                    Dim j = i
                    While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c) : j += 1 : End While
                    If j + 1 < n AndAlso (sql(j) = "E"c OrElse sql(j) = "e"c) AndAlso (Char.IsDigit(sql(j + 1)) OrElse ((sql(j + 1) = "-"c OrElse sql(j + 1) = "+"c) AndAlso j + 2 < n AndAlso Char.IsDigit(sql(j + 2)))) Then
                        j += 2
                        While j < n AndAlso Char.IsDigit(sql(j)) : j += 1 : End While
                    End If
                    r.Add(New SqlTok(SqlTokKind.Num, sql.Substring(i, j - i))) : i = j
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim j = i
                    While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c) : j += 1 : End While
                    r.Add(New SqlTok(SqlTokKind.Ident, sql.Substring(i, j - i))) : i = j
                Else
                    Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                    If two = "==" OrElse two = "<>" OrElse two = "!=" OrElse two = ">=" OrElse two = "<=" OrElse two = "||" Then
                        r.Add(New SqlTok(SqlTokKind.Op, If(two = "==", "=", two))) : i += 2
                    ElseIf c = "#"c Then
                        r.Add(New SqlTok(SqlTokKind.Op, "<>")) : i += 1
                    ElseIf c = "!"c Then
                        r.Add(New SqlTok(SqlTokKind.Ident, "NOT")) : i += 1
                    Else
                        r.Add(New SqlTok(SqlTokKind.Op, c.ToString())) : i += 1
                    End If
                End If
            End While
            Return r
        End Function

        Friend Shared Function Join(t As List(Of SqlTok)) As String
            Dim sb As New StringBuilder
            For i = 0 To t.Count - 1
                If i > 0 AndAlso t(i).Text <> "." AndAlso t(i - 1).Text <> "." Then sb.Append(" "c)
                sb.Append(t(i).Text)
            Next
            Return sb.ToString()
        End Function

        Private Shared Function CloseOf(t As List(Of SqlTok), open As Integer) As Integer
            Dim d = 0
            For i = open To t.Count - 1
                If t(i).Kind = SqlTokKind.Op AndAlso t(i).Text = "(" Then d += 1
                If t(i).Kind = SqlTokKind.Op AndAlso t(i).Text = ")" Then d -= 1 : If d = 0 Then Return i
            Next
            Return t.Count - 1
        End Function

        Private Shared Function OpenOf(t As List(Of SqlTok), close As Integer) As Integer
            Dim d = 0
            For i = close To 0 Step -1
                If t(i).Kind = SqlTokKind.Op AndAlso t(i).Text = ")" Then d += 1
                If t(i).Kind = SqlTokKind.Op AndAlso t(i).Text = "(" Then d -= 1 : If d = 0 Then Return i
            Next
            Return 0
        End Function

        ' Ranges (start, end exclusive) of the comma-separated items between s and e.
        Private Shared Function Split(t As List(Of SqlTok), s As Integer, e As Integer) As List(Of Integer())
            Dim r As New List(Of Integer()), d = 0, st = s
            If s >= e Then Return r
            For i = s To e - 1
                If t(i).Text = "(" AndAlso t(i).Kind = SqlTokKind.Op Then d += 1
                If t(i).Text = ")" AndAlso t(i).Kind = SqlTokKind.Op Then d -= 1
                If d = 0 AndAlso t(i).Kind = SqlTokKind.Op AndAlso t(i).Text = "," Then r.Add({st, i}) : st = i + 1
            Next
            r.Add({st, e})
            Return r
        End Function

        Private Shared Function IsOperandEnd(k As SqlTok) As Boolean
            Select Case k.Kind
                Case SqlTokKind.Num, SqlTokKind.Str, SqlTokKind.Param : Return True
                Case SqlTokKind.Op : Return k.Text = ")"
                Case Else : Return Not Keywords.Contains(k.Text)
            End Select
        End Function

        Private Shared Function Id(s As String) As SqlTok
            Return New SqlTok(SqlTokKind.Ident, s)
        End Function

        Private Shared Function Op(s As String) As SqlTok
            Return New SqlTok(SqlTokKind.Op, s)
        End Function

        ' ---- what a statement names ----

        ' Identifiers that may name a table: those not after a dot.
        Friend Shared Function Names(t As List(Of SqlTok)) As List(Of String)
            Dim r As New List(Of String)
            For i = 0 To t.Count - 1
                If t(i).Kind <> SqlTokKind.Ident Then Continue For
                If i > 0 AndAlso t(i - 1).Text = "." Then Continue For
                Dim s = t(i).Text.ToLowerInvariant()
                If Not r.Contains(s) Then r.Add(s)
            Next
            Return r
        End Function

        ' Declared types for items of the outermost select list whose type FoxPro knows from the
        ' expression alone: .T., .F. and DELETED() are logical, CAST(x AS type) is that type.
        Friend Shared Function Hints(t As List(Of SqlTok)) As Dictionary(Of String, String)
            Dim r As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim s = t.FindIndex(Function(k) k.Kind = SqlTokKind.Ident AndAlso k.Text.Equals("SELECT", StringComparison.OrdinalIgnoreCase))
            If s < 0 Then Return r
            Dim e = s + 1, d = 0
            While e < t.Count
                If t(e).Text = "(" Then d += 1
                If t(e).Text = ")" Then d -= 1
                If d = 0 AndAlso t(e).Kind = SqlTokKind.Ident AndAlso t(e).Text.Equals("FROM", StringComparison.OrdinalIgnoreCase) Then Exit While
                e += 1
            End While
            For Each it In Split(t, s + 1, e)
                Dim a = it(0), b = it(1)
                If b - a < 2 OrElse t(b - 1).Kind <> SqlTokKind.Ident Then Continue For
                Dim x = b - 1
                If t(x - 1).Kind = SqlTokKind.Ident AndAlso t(x - 1).Text.Equals("AS", StringComparison.OrdinalIgnoreCase) Then x -= 1
                Dim f = t(a).Text.ToUpperInvariant()
                If (x - a = 1 AndAlso t(a).Tag = "L"c) OrElse (x - a = 3 AndAlso f = "DELETED" AndAlso t(a + 1).Text = "(") Then
                    r(t(b - 1).Text) = "VFP_BOOL"
                ElseIf f = "CAST" AndAlso x - a > 4 AndAlso t(a + 1).Text = "(" AndAlso CloseOf(t, a + 1) = x - 1 Then
                    Dim asAt = x - 2
                    While asAt > a AndAlso Not t(asAt).Text.Equals("AS", StringComparison.OrdinalIgnoreCase) : asAt -= 1 : End While
                    Dim typ = t(asAt + 1).Text.ToUpperInvariant(), n = If(asAt + 3 < x, Join(t.GetRange(asAt + 2, x - 1 - asAt - 2)), "")
                    Select Case typ
                        Case "B", "DOUBLE", "F", "FLOAT" : r(t(b - 1).Text) = "VFP_DOUBLE"
                        Case "N", "NUMERIC", "DECIMAL" : r(t(b - 1).Text) = "VFP_REAL" & n.Replace(" ", "")
                        Case "I", "INT", "INTEGER" : r(t(b - 1).Text) = "VFP_INT"
                        Case "L", "LOGICAL" : r(t(b - 1).Text) = "VFP_BOOL"
                        Case "D", "DATE", "T", "DATETIME" : r(t(b - 1).Text) = "VFP_DATETIME"
                        Case Else : r(t(b - 1).Text) = "VFP_CHAR"
                    End Select
                End If
            Next
            Return r
        End Function

        ' ---- statements ----

        ' CREATE TABLE name [FREE] (col type[(p[,s])] [constraints], ...) with FoxPro and Jet types.
        ' Columns get FoxPro's blank value as default when blanks is set (FoxPro never leaves them null).
        Friend Shared Function CreateTable(t As List(Of SqlTok), schema As String, blanks As Boolean) As String
            Dim name = t(2).Text
            Dim p = t.FindIndex(3, Function(k) k.Text = "(")
            Dim sb As New StringBuilder("CREATE TABLE ")
            If schema IsNot Nothing Then sb.Append("""" & schema & """.")
            sb.Append("""" & name & """ (")
            Dim first = True
            For Each def In Split(t, p + 1, CloseOf(t, p))
                Dim s = def(0), e = def(1)
                If Not first Then sb.Append(", ")
                first = False
                Dim w = t(s).Text.ToUpperInvariant()
                If w = "PRIMARY" OrElse w = "UNIQUE" OrElse w = "CHECK" OrElse w = "FOREIGN" OrElse w = "CONSTRAINT" Then
                    sb.Append(Join(t.GetRange(s, e - s))) : Continue For
                End If
                Dim typ = If(s + 1 < e, t(s + 1).Text.ToUpperInvariant(), "")
                Dim j = s + 2, p1 = "10", p2 = "0"
                If j < e AndAlso t(j).Text = "(" Then
                    Dim c = CloseOf(t, j), nums = Split(t, j + 1, c)
                    p1 = t(nums(0)(0)).Text
                    If nums.Count > 1 Then p2 = t(nums(1)(0)).Text
                    j = c + 1
                End If
                Dim blank As String = Nothing, decl As String
                Select Case typ
                    Case "C", "CHAR", "CHARACTER", "NCHAR" : decl = "VFP_CHAR(" & p1 & ")" : blank = "''"
                    Case "V", "VARCHAR", "NVARCHAR" : decl = "VFP_VARCHAR(" & p1 & ")" : blank = "''"
                    Case "M", "MEMO", "TEXT", "NTEXT" : decl = "VFP_TEXT" : blank = "''"
                    Case "N", "NUMERIC", "F", "FLOAT", "DECIMAL" : decl = "VFP_REAL(" & p1 & "," & p2 & ")" : blank = "0"
                    Case "B", "DOUBLE" : decl = "VFP_DOUBLE" : blank = "0"
                    Case "Y", "CURRENCY", "MONEY" : decl = "VFP_REAL(19,4)" : blank = "0"
                    Case "I", "INT", "INTEGER", "LONG", "SMALLINT", "SHORT", "COUNTER" : decl = "VFP_INT" : blank = "0"
                    Case "L", "LOGICAL", "BIT", "YESNO", "BOOLEAN" : decl = "VFP_BOOL" : blank = "0"
                    Case "D", "DATE" : decl = "VFP_DATE"
                    Case "T", "DATETIME" : decl = "VFP_DATETIME"
                    Case Else : decl = typ
                End Select
                Dim rest As New List(Of SqlTok), auto = False, hasDefault = False
                While j < e
                    Dim u = t(j).Text.ToUpperInvariant()
                    If u = "AUTOINC" Then
                        auto = True : j += 1
                        ' NEXTVALUE and STEP are skipped together with the value after each. The
                        ' column then counts as SQLite's AUTOINCREMENT does, from 1 in steps of
                        ' one, whatever start and step the statement asks for.
                        While j < e AndAlso (t(j).Text.ToUpperInvariant() = "NEXTVALUE" OrElse t(j).Text.ToUpperInvariant() = "STEP") : j += 2 : End While
                        Continue While
                    End If
                    If u = "NULL" AndAlso Not (j > s AndAlso t(j - 1).Text.ToUpperInvariant() = "NOT") Then j += 1 : Continue While
                    If u = "DEFAULT" Then hasDefault = True
                    rest.Add(t(j)) : j += 1
                End While
                sb.Append("""" & t(s).Text & """ ")
                If auto Then
                    sb.Append("INTEGER PRIMARY KEY AUTOINCREMENT")
                    rest.RemoveAll(Function(k) k.Text.ToUpperInvariant() = "PRIMARY" OrElse k.Text.ToUpperInvariant() = "KEY")
                Else
                    sb.Append(decl)
                End If
                If rest.Count > 0 Then sb.Append(" " & Join(Rewrite(rest, 0, rest.Count)))
                If blanks AndAlso Not hasDefault AndAlso Not auto AndAlso blank IsNot Nothing Then sb.Append(" DEFAULT " & blank)
            Next
            Return sb.Append(")").ToString()
        End Function

        ' Any other statement. decl: column name -> declared type of the tables it names; vals: the ? values.
        Friend Shared Function ToSqlite(t As List(Of SqlTok), decl As Dictionary(Of String, String), vals As IList(Of Object)) As String
            Dim o = Rewrite(t, 0, t.Count)
            PlusOps(o, decl, vals)
            WhereFirst(o)
            Top(o)
            For Each k In o
                If k.Kind = SqlTokKind.Param Then k.Text = "@p" & k.Index
            Next
            Return Join(o)
        End Function

        ' Function calls: FoxPro names and forms become SQLite ones (or the functions registered below).
        Private Shared Function Rewrite(t As List(Of SqlTok), s As Integer, e As Integer) As List(Of SqlTok)
            Dim o As New List(Of SqlTok), i = s
            While i < e
                Dim k = t(i)
                Dim isCall = k.Kind = SqlTokKind.Ident AndAlso i + 1 < e AndAlso t(i + 1).Text = "(" AndAlso Not (i > s AndAlso t(i - 1).Text = ".")
                Dim nm = k.Text.ToLowerInvariant()
                If isCall AndAlso (nm = "like" OrElse nm = "between") AndAlso i > s AndAlso IsOperandEnd(t(i - 1)) Then isCall = False
                If Not isCall Then o.Add(k) : i += 1 : Continue While
                Dim cl = CloseOf(t, i + 1)
                Dim args As New List(Of List(Of SqlTok))
                If nm <> "cast" Then
                    For Each a In Split(t, i + 2, cl) : args.Add(Rewrite(t, a(0), a(1))) : Next
                End If
                Select Case nm
                    Case "deleted"
                        ' DELETED() becomes a constant false, so a filter on it never sees a
                        ' record as deleted. In FoxPro it reports each record's deletion mark.
                        o.Add(New SqlTok(SqlTokKind.Num, "0", 0, "L"c))
                    Case "inlist"
                        o.Add(Op("(")) : o.AddRange(args(0)) : o.Add(Id("IN")) : o.Add(Op("("))
                        For a = 1 To args.Count - 1
                            If a > 1 Then o.Add(Op(","))
                            o.AddRange(args(a))
                        Next
                        o.Add(Op(")")) : o.Add(Op(")"))
                    Case "betw", "between"
                        o.Add(Op("(")) : o.AddRange(args(0)) : o.Add(Id("BETWEEN")) : o.AddRange(args(1)) : o.Add(Id("AND")) : o.AddRange(args(2)) : o.Add(Op(")"))
                    Case "cast"
                        Dim asAt = i + 2
                        For x = i + 2 To cl - 1
                            If t(x).Kind = SqlTokKind.Ident AndAlso t(x).Text.Equals("AS", StringComparison.OrdinalIgnoreCase) Then asAt = x
                        Next
                        Dim typ As String
                        Select Case t(asAt + 1).Text.ToUpperInvariant()
                            Case "C", "CHAR", "CHARACTER", "V", "VARCHAR", "M", "MEMO", "D", "DATE", "T", "DATETIME" : typ = "TEXT"
                            Case "I", "INT", "INTEGER", "L", "LOGICAL" : typ = "INTEGER"
                            Case "N", "NUMERIC", "F", "FLOAT", "B", "DOUBLE", "Y", "CURRENCY", "DECIMAL" : typ = "REAL"
                            Case Else : typ = t(asAt + 1).Text
                        End Select
                        o.Add(Id("CAST")) : o.Add(Op("(")) : o.AddRange(Rewrite(t, i + 2, asAt)) : o.Add(Id("AS")) : o.Add(Id(typ)) : o.Add(Op(")"))
                    Case Else
                        Select Case nm
                            Case "allt", "alltrim" : nm = "trim"
                            Case "trim" : nm = "rtrim"
                            Case "nvl" : nm = "ifnull"
                            Case "chr" : nm = "char"
                            Case "date", "datetime", "lower", "upper", "padr", "like" : nm = "vfp_" & nm
                            Case Else : nm = k.Text
                        End Select
                        o.Add(Id(nm)) : o.Add(Op("("))
                        For a = 0 To args.Count - 1
                            If a > 0 Then o.Add(Op(","))
                            o.AddRange(args(a))
                        Next
                        o.Add(Op(")"))
                End Select
                i = cl + 1
            End While
            Return o
        End Function

        ' FoxPro's + joins strings and adds days to dates; SQLite needs || and vfp_dateadd for those.
        Private Shared Sub PlusOps(o As List(Of SqlTok), decl As Dictionary(Of String, String), vals As IList(Of Object))
            Dim i = 1
            While i < o.Count - 1
                Dim k = o(i)
                If k.Kind = SqlTokKind.Op AndAlso (k.Text = "+" OrElse k.Text = "-") AndAlso IsOperandEnd(o(i - 1)) Then
                    Dim ls = PrimaryStart(o, i - 1), re = PrimaryEnd(o, i + 1)
                    Dim lt = TypeOf_(o, ls, i - 1, decl, vals), rt = TypeOf_(o, i + 1, re, decl, vals)
                    If ls > 0 AndAlso o(ls - 1).Text = "||" Then lt = "C"c
                    ' Only + between text becomes ||. A - between text stays SQLite subtraction,
                    ' while FoxPro's - joins the strings and moves trailing blanks to the end.
                    ' Date minus date is also left as subtraction of the ISO text, not FoxPro's
                    ' count of days between them.
                    If k.Text = "+" AndAlso (lt = "C"c OrElse rt = "C"c) Then
                        k.Text = "||"
                    ElseIf (lt = "D"c OrElse lt = "T"c) AndAlso rt = "N"c Then
                        Dim l = o.GetRange(ls, i - ls), r = o.GetRange(i + 1, re - i)
                        Dim n As New List(Of SqlTok) From {Id("vfp_dateadd"), Op("(")}
                        n.AddRange(l) : n.Add(Op(","))
                        If k.Text = "-" Then n.Add(Op("-")) : n.Add(Op("("))
                        n.AddRange(r)
                        If k.Text = "-" Then n.Add(Op(")"))
                        n.Add(Op(")"))
                        o.RemoveRange(ls, re - ls + 1) : o.InsertRange(ls, n)
                        i = ls + n.Count - 1
                    End If
                End If
                i += 1
            End While
        End Sub

        Private Shared Function PrimaryStart(o As List(Of SqlTok), j As Integer) As Integer
            If o(j).Kind = SqlTokKind.Op AndAlso o(j).Text = ")" Then
                Dim k = OpenOf(o, j)
                If k > 0 AndAlso o(k - 1).Kind = SqlTokKind.Ident AndAlso Not Keywords.Contains(o(k - 1).Text) Then Return k - 1
                Return k
            End If
            If j >= 2 AndAlso o(j - 1).Text = "." Then Return j - 2
            Return j
        End Function

        Private Shared Function PrimaryEnd(o As List(Of SqlTok), j As Integer) As Integer
            If j >= o.Count Then Return o.Count - 1
            If o(j).Kind = SqlTokKind.Op AndAlso (o(j).Text = "-" OrElse o(j).Text = "+") Then Return PrimaryEnd(o, j + 1)
            If o(j).Kind = SqlTokKind.Op AndAlso o(j).Text = "(" Then Return CloseOf(o, j)
            If o(j).Kind = SqlTokKind.Ident AndAlso j + 1 < o.Count AndAlso o(j + 1).Text = "(" Then Return CloseOf(o, j + 1)
            If o(j).Kind = SqlTokKind.Ident AndAlso j + 2 < o.Count AndAlso o(j + 1).Text = "." Then Return j + 2
            Return j
        End Function

        ' Rough FoxPro type of the tokens s..e: C text, D date, T datetime, N number, L logical, ? unknown.
        Private Shared Function TypeOf_(o As List(Of SqlTok), s As Integer, e As Integer, decl As Dictionary(Of String, String), vals As IList(Of Object)) As Char
            If s > e Then Return "?"c
            Dim k = o(s)
            If s = e OrElse (e = s + 2 AndAlso o(s + 1).Text = ".") Then
                k = o(e)
                Select Case k.Kind
                    Case SqlTokKind.Str : Return If(k.Tag = Nothing, "C"c, k.Tag)
                    Case SqlTokKind.Num : Return If(k.Tag = Nothing, "N"c, k.Tag)
                    Case SqlTokKind.Param
                        Dim v = If(k.Index <= vals.Count, vals(k.Index - 1), Nothing)
                        If TypeOf v Is String OrElse TypeOf v Is Char Then Return "C"c
                        If TypeOf v Is Date Then Return "D"c
                        If v Is Nothing OrElse TypeOf v Is DBNull Then Return "?"c
                        Return "N"c
                    Case SqlTokKind.Ident
                        Dim d As String = Nothing
                        If decl IsNot Nothing AndAlso decl.TryGetValue(k.Text.ToLowerInvariant(), d) Then Return Kind(d)
                        Return "?"c
                End Select
                Return "?"c
            End If
            If k.Kind = SqlTokKind.Op AndAlso (k.Text = "-" OrElse k.Text = "+") Then Return "N"c
            If k.Kind = SqlTokKind.Op AndAlso k.Text = "(" Then Return TypeOfExpr(o, s + 1, e - 1, decl, vals)
            If k.Kind = SqlTokKind.Ident AndAlso o(s + 1).Text = "(" Then
                Select Case k.Text.ToLowerInvariant()
                    Case "trim", "rtrim", "ltrim", "vfp_padr", "char", "vfp_lower", "vfp_upper", "substr", "str" : Return "C"c
                    Case "vfp_date" : Return "D"c
                    Case "vfp_datetime" : Return "T"c
                    Case "cast" : Return If(o(e - 1).Text = "TEXT", "C"c, "N"c)
                    Case "iif", "ifnull", "max", "min"
                        Dim args = Split(o, s + 2, e)
                        For a = If(k.Text.ToLowerInvariant() = "iif", 1, 0) To args.Count - 1
                            Dim r = TypeOfExpr(o, args(a)(0), args(a)(1) - 1, decl, vals)
                            If r <> "?"c Then Return r
                        Next
                End Select
            End If
            Return "?"c
        End Function

        Private Shared Function TypeOfExpr(o As List(Of SqlTok), s As Integer, e As Integer, decl As Dictionary(Of String, String), vals As IList(Of Object)) As Char
            Dim r = "?"c, j = s
            While j <= e
                If o(j).Kind = SqlTokKind.Op AndAlso o(j).Text <> "(" Then j += 1 : Continue While
                Dim pe = PrimaryEnd(o, j)
                Dim x = TypeOf_(o, j, pe, decl, vals)
                If x = "C"c Then Return x
                If r = "?"c OrElse x = "D"c OrElse x = "T"c Then r = x
                j = pe + 1
            End While
            Return r
        End Function

        Friend Shared Function Kind(decl As String) As Char
            Dim d = decl.ToUpperInvariant()
            If d.Contains("CHAR") OrElse d.Contains("TEXT") OrElse d.Contains("CLOB") Then Return "C"c
            If d.Contains("DATETIME") Then Return "T"c
            If d.Contains("DATE") Then Return "D"c
            If d.Contains("BOOL") Then Return "L"c
            Return "N"c
        End Function

        ' FoxPro takes the clauses of a select in any order: a WHERE after ORDER BY moves before it.
        Private Shared Sub WhereFirst(o As List(Of SqlTok))
            For i = 0 To o.Count - 1
                If Not (o(i).Kind = SqlTokKind.Ident AndAlso o(i).Text.Equals("ORDER", StringComparison.OrdinalIgnoreCase)) Then Continue For
                Dim d = 0, w = -1, e = o.Count
                For j = i + 1 To o.Count - 1
                    If o(j).Text = "(" Then d += 1
                    If o(j).Text = ")" Then
                        If d = 0 Then e = j : Exit For
                        d -= 1
                    End If
                    If d <> 0 OrElse o(j).Kind <> SqlTokKind.Ident Then Continue For
                    Dim u = o(j).Text.ToUpperInvariant()
                    If u = "UNION" OrElse (w >= 0 AndAlso (u = "ORDER" OrElse u = "GROUP" OrElse u = "HAVING" OrElse u = "LIMIT")) Then e = j : Exit For
                    If u = "WHERE" AndAlso w < 0 Then w = j
                Next
                If w < 0 Then Continue For
                Dim seg = o.GetRange(w, e - w)
                o.RemoveRange(w, e - w)
                o.InsertRange(i, seg)
            Next
        End Sub

        ' SELECT TOP n ... -> SELECT ... LIMIT n at the end of that select.
        Private Shared Sub Top(o As List(Of SqlTok))
            For i = 1 To o.Count - 2
                If Not (o(i).Kind = SqlTokKind.Ident AndAlso o(i).Text.Equals("TOP", StringComparison.OrdinalIgnoreCase) AndAlso o(i + 1).Kind = SqlTokKind.Num) Then Continue For
                Dim n = o(i + 1).Text
                o.RemoveRange(i, 2)
                Dim j = i, d = 0
                While j < o.Count
                    If o(j).Text = "(" Then d += 1
                    If o(j).Text = ")" Then
                        If d = 0 Then Exit While
                        d -= 1
                    End If
                    j += 1
                End While
                ' LIMIT returns at most n rows. FoxPro's TOP n also keeps rows that tie with the
                ' n-th row in the ORDER BY, so it can return more than n.
                o.InsertRange(j, {Id("LIMIT"), New SqlTok(SqlTokKind.Num, n)})
            Next
        End Sub

        ' ---- values ----

        Friend Shared Function DateText(d As Date) As String
            Return If(d.TimeOfDay = TimeSpan.Zero, d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture), d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
        End Function

        Private Shared ReadOnly Registered As Boolean = Register()

        Private Shared Function Register() As Boolean
            For Each f In {GetType(VfpDateFn), GetType(VfpDateTimeFn), GetType(VfpDateAddFn), GetType(VfpPadrFn), GetType(VfpLikeFn), GetType(VfpLowerFn), GetType(VfpUpperFn)}
                SqliteFunction.RegisterFunction(f)
            Next
            Return True
        End Function

        ' Makes sure the functions are registered before a connection opens.
        Friend Shared Sub Init()
            If Not Registered Then Register()
        End Sub
    End Class

    ' DATE() and DATE(y, m, d): dates are ISO text, yyyy-MM-dd.
    <SqliteFunction(Name:="vfp_date", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class VfpDateFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            Try
                If a.Length = 0 Then Return Date.Today.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
                Return New Date(CInt(a(0)), CInt(a(1)), CInt(a(2))).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
            Catch
                Return DBNull.Value
            End Try
        End Function
    End Class

    ' DATETIME() and DATETIME(y, m, d[, h, n, s]): yyyy-MM-dd HH:mm:ss.
    <SqliteFunction(Name:="vfp_datetime", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class VfpDateTimeFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            Try
                Dim d = Date.Now
                If a.Length > 0 Then d = New Date(CInt(a(0)), CInt(a(1)), CInt(a(2)), If(a.Length > 3, CInt(a(3)), 0), If(a.Length > 4, CInt(a(4)), 0), If(a.Length > 5, CInt(a(5)), 0))
                Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Catch
                Return DBNull.Value
            End Try
        End Function
    End Class

    ' date + n (days), datetime + n (seconds).
    <SqliteFunction(Name:="vfp_dateadd", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class VfpDateAddFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            Try
                Dim s = a(0).ToString(), n = Convert.ToDouble(a(1), CultureInfo.InvariantCulture)
                Dim d = Date.Parse(s, CultureInfo.InvariantCulture)
                If s.Length <= 10 Then Return d.AddDays(n).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
                Return d.AddSeconds(n).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Catch
                Return DBNull.Value
            End Try
        End Function
    End Class

    ' PADR(text, n[, char]).
    <SqliteFunction(Name:="vfp_padr", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class VfpPadrFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            Try
                Dim s = Convert.ToString(a(0), CultureInfo.InvariantCulture), n = CInt(a(1))
                Dim c = If(a.Length > 2 AndAlso Convert.ToString(a(2)).Length > 0, Convert.ToString(a(2))(0), " "c)
                Return If(s.Length >= n, s.Substring(0, n), s.PadRight(n, c))
            Catch
                Return DBNull.Value
            End Try
        End Function
    End Class

    ' LIKE(pattern, text): * any run, ? one character; trailing blanks do not count.
    <SqliteFunction(Name:="vfp_like", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class VfpLikeFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            If a(0) Is Nothing OrElse TypeOf a(0) Is DBNull OrElse a(1) Is Nothing OrElse TypeOf a(1) Is DBNull Then Return 0
            Dim p = "^" & Regex.Escape(a(0).ToString().TrimEnd()).Replace("\*", ".*").Replace("\?", ".") & "$"
            Return If(Regex.IsMatch(a(1).ToString().TrimEnd(), p, RegexOptions.Singleline), 1, 0)
        End Function
    End Class

    ' LOWER/UPPER for any letters, not only ASCII ones.
    <SqliteFunction(Name:="vfp_lower", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class VfpLowerFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            If a(0) Is Nothing OrElse TypeOf a(0) Is DBNull Then Return DBNull.Value
            Return a(0).ToString().ToLowerInvariant()
        End Function
    End Class

    <SqliteFunction(Name:="vfp_upper", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class VfpUpperFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            If a(0) Is Nothing OrElse TypeOf a(0) Is DBNull Then Return DBNull.Value
            Return a(0).ToString().ToUpperInvariant()
        End Function
    End Class

End Namespace
