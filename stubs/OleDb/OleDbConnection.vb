' Stand-in for System.Data.OleDb.OleDbConnection, OleDbTransaction and OleDbException: Mono has no OleDb
' (its classes throw "OleDb is not implemented"). Own code, written from the callers, with only what they
' use. The provider named in the connection string decides where the work goes:
'   Provider=VFPOLEDB[.1];Data Source=<folder>   a FoxPro free-table folder: table x is <folder>/x.dbf
'       (name lower-cased), a SQLite database holding that one table. A statement attaches the files
'       it names (at most 10 at once) to an in-memory database; FoxPro SQL is translated (VfpSql.vb).
'   Provider=Microsoft.Jet.OLEDB.4.0;Data Source=<file>.mdb   that file is one SQLite database.
'   Provider=sqloledb;Data Source=<host>,<port>;Initial Catalog=..;User Id=..;Password=..   MariaDB
'       through MySql.Data ("?" parameters become @p1, @p2, ...).
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite
Imports MySql.Data.MySqlClient

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Inherits DbConnection

        Private Enum Kinds
            Vfp
            Jet
            MySql
        End Enum

        Private connStr As String = ""
        Private kind As Kinds
        Private folder As String
        Private lite As SqliteConnection
        Private my As MySqlConnection
        Private myTx As MySqlTransaction
        Private ReadOnly attached As New List(Of String)          ' most recently used last
        Private ReadOnly columns As New Dictionary(Of String, Dictionary(Of String, String))
        Friend Tx As OleDbTransaction

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Friend Shared Function Keys(cs As String) As Dictionary(Of String, String)
            Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each part In If(cs, "").Split(";"c)
                Dim i = part.IndexOf("="c)
                If i > 0 Then d(part.Substring(0, i).Trim()) = part.Substring(i + 1).Trim()
            Next
            Return d
        End Function

        Private Shared Function Key(d As Dictionary(Of String, String), ParamArray names() As String) As String
            For Each n In names
                If d.ContainsKey(n) Then Return d(n)
            Next
            Return ""
        End Function

        ' Data Source as a path here: backslashes become slashes, a trailing one goes.
        Friend Shared Function PathOf(cs As String) As String
            Dim p = Key(Keys(cs), "Data Source").Replace("\"c, "/"c)
            If p.Length > 1 Then p = p.TrimEnd("/"c)
            Return p
        End Function

        Public Overrides Property ConnectionString As String
            Get
                Return connStr
            End Get
            Set(value As String)
                ' Changing the string takes effect at the next Open and is allowed while open; the
                ' real OleDbConnection throws InvalidOperationException then.
                connStr = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Key(Keys(connStr), "Initial Catalog")
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Key(Keys(connStr), "Data Source")
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' Without MariaDB a fixed version string is returned, even when closed; the real
                ' property reports the provider's version and throws on a closed connection.
                Return If(my IsNot Nothing, my.ServerVersion, "09.00.0000")
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(lite IsNot Nothing OrElse my IsNot Nothing, ConnectionState.Open, ConnectionState.Closed)
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            ' Switching databases is not supported here; the real method changes the current
            ' database of an open connection.
            Throw New NotSupportedException()
        End Sub

        Public Overrides Sub Open()
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Dim d = Keys(connStr), prov = Key(d, "Provider").ToUpperInvariant()
            Try
                If prov.StartsWith("VFPOLEDB") Then
                    kind = Kinds.Vfp
                    folder = PathOf(connStr)
                    If Not Directory.Exists(folder) Then Throw New OleDbException("Invalid path or file name: " & folder)
                    VfpSql.Init()
                    lite = New SqliteConnection("Data Source=:memory:")
                    lite.Open()
                ElseIf prov.StartsWith("MICROSOFT.JET.OLEDB") Then
                    kind = Kinds.Jet
                    Dim f = PathOf(connStr)
                    If Not File.Exists(f) Then Throw New OleDbException("Could not find file '" & f & "'.")
                    VfpSql.Init()
                    lite = New SqliteConnection("Data Source=" & f)
                    lite.Open()
                ElseIf prov.StartsWith("SQLOLEDB") Then
                    kind = Kinds.MySql
                    Dim hp = Key(d, "Data Source").Split(","c)
                    Dim b As New MySqlConnectionStringBuilder()
                    b.Server = hp(0).Trim()
                    ' A Data Source without a port gets MariaDB's default 3306, not SQL Server's
                    ' 1433 that the real sqloledb provider would use.
                    b.Port = If(hp.Length > 1 AndAlso hp(1).Trim() <> "", CUInt(hp(1).Trim()), 3306UI)
                    b.Database = Key(d, "Initial Catalog")
                    b.UserID = Key(d, "User Id", "User ID", "UID")
                    b.Password = Key(d, "Password", "PWD")
                    b.SslMode = MySqlSslMode.Disabled
                    b.Pooling = False
                    my = New MySqlConnection(b.ConnectionString)
                    my.Open()
                Else
                    ' Only these three providers are known; any other, registered or not, gives
                    ' the real message for an unregistered provider.
                    Throw New OleDbException("The '" & Key(d, "Provider") & "' provider is not registered on the local machine.")
                End If
                If lite IsNot Nothing Then Run("PRAGMA busy_timeout=10000")
            Catch ex As Exception When Not TypeOf ex Is OleDbException
                Close()
                Throw New OleDbException(ex.Message, ex)
            Catch
                Close()
                Throw
            End Try
        End Sub

        Public Overrides Sub Close()
            If Tx IsNot Nothing Then
                Try : Tx.Rollback() : Catch : End Try
            End If
            If lite IsNot Nothing Then lite.Close() : lite.Dispose()
            If my IsNot Nothing Then my.Close() : my.Dispose()
            lite = Nothing : my = Nothing : myTx = Nothing : Tx = Nothing
            attached.Clear() : columns.Clear()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return DirectCast(BeginDbTransaction(IsolationLevel.ReadCommitted), OleDbTransaction)
        End Function

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is closed.")
            If Tx IsNot Nothing Then Throw New InvalidOperationException("The connection already has a transaction.")
            ' The isolation level is only recorded in the OleDbTransaction; SQLite's plain BEGIN
            ' and MariaDB's default level apply whatever was asked.
            If my IsNot Nothing Then myTx = my.BeginTransaction() Else Run("BEGIN")
            Tx = New OleDbTransaction(Me, isolationLevel)
            Return Tx
        End Function

        Friend Sub EndTransaction(commit As Boolean)
            If Tx Is Nothing Then Throw New InvalidOperationException("This transaction has completed; it is no longer usable.")
            Try
                If myTx IsNot Nothing Then
                    If commit Then myTx.Commit() Else myTx.Rollback()
                ElseIf lite IsNot Nothing Then
                    Run(If(commit, "COMMIT", "ROLLBACK"))
                End If
            Finally
                Tx = Nothing : myTx = Nothing
            End Try
        End Sub

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Private Sub Run(sql As String, ParamArray args() As Object)
            Using c = lite.CreateCommand()
                c.CommandText = sql
                For i = 0 To args.Length - 1
                    c.Parameters.Add(New SqliteParameter("@a" & i) With {.Value = args(i)})
                Next
                c.ExecuteNonQuery()
            End Using
        End Sub

        ' ---- running a command ----

        ' Runs text with the ? values; returns the rows affected, or a reader when asked for rows.
        Friend Function Execute(sqlText As String, vals As List(Of Object), wantRows As Boolean) As Object
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("ExecuteReader requires an open and available Connection. The connection's current state is closed.")
            Try
                ' A pending transaction covers every command on this connection, whether or not
                ' its Transaction is set; the real OleDbCommand refuses to run without it then.
                If my IsNot Nothing Then Return ExecuteMySql(sqlText, vals, wantRows)
                Return ExecuteLite(sqlText, vals, wantRows)
            Catch ex As Exception When TypeOf ex Is SqliteException OrElse TypeOf ex Is MySqlException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Private Function NoRows(wantRows As Boolean) As Object
            If wantRows Then Return New OleDbDataReader({}, {}, New List(Of Object()), 0)
            Return 0
        End Function

        Private Function ExecuteLite(sqlText As String, vals As List(Of Object), wantRows As Boolean) As Object
            Dim sql = sqlText.Trim().TrimEnd(";"c).Trim()
            If sql = "" Then Return NoRows(wantRows)
            Dim t = VfpSql.Tokenize(sql)
            Dim verb = t(0).Text.ToUpperInvariant()
            ' FoxPro SET and RECALL commands succeed and change nothing here, where the real
            ' FoxPro provider carries them out.
            If kind = Kinds.Vfp AndAlso (verb = "SET" OrElse verb.StartsWith("RECAL")) Then Return NoRows(wantRows)
            Dim nParams = t.FindAll(Function(k) k.Kind = SqlTokKind.Param).Count
            If nParams > vals.Count Then Throw New OleDbException("No value given for one or more required parameters.")
            Dim liteSql As String, byName As New Dictionary(Of String, String)
            If verb = "CREATE" AndAlso t.Count > 2 AndAlso t(1).Text.ToUpperInvariant() = "TABLE" Then
                Dim name = t(2).Text.ToLowerInvariant()
                If kind = Kinds.Vfp Then Attach(New List(Of String) From {name}, Path.Combine(folder, name & ".dbf"))
                columns.Remove(name)
                liteSql = VfpSql.CreateTable(t, If(kind = Kinds.Vfp, name, Nothing), kind = Kinds.Vfp)
            Else
                Dim tables = TablesNamed(VfpSql.Names(t))
                If kind = Kinds.Vfp Then Attach(tables, Nothing)
                For Each tb In tables
                    For Each kv In ColumnsOf(tb)
                        If Not byName.ContainsKey(kv.Key) Then byName.Add(kv.Key, kv.Value)
                    Next
                Next
                liteSql = VfpSql.ToSqlite(t, byName, vals)
            End If
            Using c = lite.CreateCommand()
                c.CommandText = liteSql
                For i = 1 To nParams
                    c.Parameters.Add(New SqliteParameter("@p" & i) With {.Value = LiteValue(vals(i - 1))})
                Next
                If Not wantRows Then Return c.ExecuteNonQuery()
                Using r = c.ExecuteReader()
                    Dim n = r.FieldCount, names(n - 1) As String, decl(n - 1) As String, rows As New List(Of Object())
                    For i = 0 To n - 1
                        names(i) = r.GetName(i)
                        decl(i) = r.GetDataTypeName(i)
                        If kind = Kinds.Vfp Then names(i) = VfpName(names(i), i)
                    Next
                    ' All rows are read into memory before the reader is returned, unlike a real
                    ' OleDbDataReader, which reads from the provider as the caller advances.
                    While r.Read()
                        Dim row(n - 1) As Object
                        For i = 0 To n - 1
                            Try
                                row(i) = r.GetValue(i)
                            Catch
                                row(i) = DBNull.Value
                            End Try
                        Next
                        rows.Add(row)
                    End While
                    Return OleDbDataReader.Typed(names, decl, rows, byName, VfpSql.Hints(t), r.RecordsAffected)
                End Using
            End Using
        End Function

        ' FoxPro names result columns in lower case; an expression without a name gets fn_column or exp_n.
        Private Shared Function VfpName(n As String, i As Integer) As String
            If Regex.IsMatch(n, "^\w+$") Then Return n.ToLowerInvariant()
            Dim m = Regex.Match(n, "^\s*(\w+)\s*\(\s*(?:\w+\.)?(\w+)\s*\)\s*$")
            If m.Success Then Return (m.Groups(1).Value & "_" & m.Groups(2).Value).ToLowerInvariant()
            Return "exp_" & (i + 1)
        End Function

        Private Shared Function LiteValue(v As Object) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If TypeOf v Is Date Then Return VfpSql.DateText(CDate(v))
            If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
            If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return Convert.ToDouble(v)
            If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return Convert.ToInt64(v)
            If TypeOf v Is Char Then Return v.ToString()
            Return v
        End Function

        ' Those of names that are tables here: .dbf files of the folder, or tables of the .mdb.
        Private Function TablesNamed(names As List(Of String)) As List(Of String)
            Dim have As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            If kind = Kinds.Vfp Then
                For Each f In Directory.GetFiles(folder, "*.dbf")
                    have.Add(Path.GetFileNameWithoutExtension(f).ToLowerInvariant())
                Next
            Else
                Using c = lite.CreateCommand()
                    c.CommandText = "SELECT name FROM sqlite_master WHERE type='table'"
                    Using r = c.ExecuteReader()
                        While r.Read() : have.Add(r.GetString(0).ToLowerInvariant()) : End While
                    End Using
                End Using
            End If
            Return names.FindAll(Function(n) have.Contains(n))
        End Function

        ' Attaches the tables' files (or the one new file for CREATE TABLE), dropping the least recently
        ' used ones beyond SQLite's limit of 10.
        Private Sub Attach(tables As List(Of String), newFile As String)
            For Each tb In tables
                If attached.Remove(tb) Then attached.Add(tb)
            Next
            Dim need = tables.FindAll(Function(x) Not attached.Contains(x))
            Dim i = 0
            While attached.Count + need.Count > 10 AndAlso i < attached.Count
                Dim old = attached(i)
                If tables.Contains(old) Then i += 1 : Continue While
                Try
                    Run("DETACH DATABASE """ & old & """")
                    attached.RemoveAt(i)
                Catch ex As SqliteException
                    i += 1
                End Try
            End While
            For Each tb In need
                Dim f = If(newFile, FileOf(tb))
                Run("ATTACH DATABASE @a0 AS """ & tb & """", f)
                attached.Add(tb)
            Next
        End Sub

        Private Function FileOf(table As String) As String
            For Each f In Directory.GetFiles(folder, "*.dbf")
                If Path.GetFileNameWithoutExtension(f).Equals(table, StringComparison.OrdinalIgnoreCase) Then Return f
            Next
            Return Path.Combine(folder, table & ".dbf")
        End Function

        ' Column name -> declared type of a table.
        Private Function ColumnsOf(table As String) As Dictionary(Of String, String)
            Dim d As Dictionary(Of String, String) = Nothing
            If columns.TryGetValue(table, d) Then Return d
            d = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Using c = lite.CreateCommand()
                c.CommandText = If(kind = Kinds.Vfp, "PRAGMA """ & table & """.table_info(""" & table & """)", "PRAGMA table_info(""" & table & """)")
                Using r = c.ExecuteReader()
                    While r.Read()
                        d(Convert.ToString(r("name")).ToLowerInvariant()) = Convert.ToString(r("type"))
                    End While
                End Using
            End Using
            columns(table) = d
            Return d
        End Function

        Private Function ExecuteMySql(sqlText As String, vals As List(Of Object), wantRows As Boolean) As Object
            ' ? outside quotes -> @p1, @p2, ...
            Dim sb As New StringBuilder, q As Char = Nothing, n = 0
            ' Apart from this ? rewrite the text reaches MariaDB unchanged, so SQL Server syntax
            ' the real provider accepts, such as TOP or bracketed names, is not translated.
            For Each ch In sqlText
                If q <> Nothing Then
                    If ch = q Then q = Nothing
                ElseIf ch = "'"c OrElse ch = """"c OrElse ch = "`"c Then
                    q = ch
                ElseIf ch = "?"c Then
                    n += 1 : sb.Append("@p" & n) : Continue For
                End If
                sb.Append(ch)
            Next
            If n > vals.Count Then Throw New OleDbException("No value given for one or more required parameters.")
            Using c As New MySqlCommand(sb.ToString(), my, myTx)
                For i = 1 To n : c.Parameters.AddWithValue("@p" & i, If(vals(i - 1), DBNull.Value)) : Next
                If Not wantRows Then Return c.ExecuteNonQuery()
                Using r = c.ExecuteReader()
                    Dim cnt = r.FieldCount, names(cnt - 1) As String, types(cnt - 1) As Type, rows As New List(Of Object())
                    For i = 0 To cnt - 1 : names(i) = r.GetName(i) : types(i) = r.GetFieldType(i) : Next
                    While r.Read()
                        Dim row(cnt - 1) As Object
                        r.GetValues(row)
                        rows.Add(row)
                    End While
                    Return New OleDbDataReader(names, types, rows, r.RecordsAffected)
                End Using
            End Using
        End Function
    End Class

    Public Class OleDbTransaction
        Inherits DbTransaction

        Private ReadOnly conn As OleDbConnection, level As IsolationLevel

        Friend Sub New(conn As OleDbConnection, level As IsolationLevel)
            Me.conn = conn : Me.level = level
        End Sub

        Public Shadows ReadOnly Property Connection As OleDbConnection
            Get
                Return conn
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return conn
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return level
            End Get
        End Property

        Public Overrides Sub Commit()
            If conn.Tx IsNot Me Then Throw New InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.")
            conn.EndTransaction(True)
        End Sub

        Public Overrides Sub Rollback()
            If conn.Tx IsNot Me Then Throw New InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.")
            conn.EndTransaction(False)
        End Sub
    End Class

    ' Carries the message of the engine behind (SQLite or MariaDB).
    Public Class OleDbException
        Inherits DbException

        ''' <summary>
        ''' Only a message and inner exception are kept; the real OleDbException also lists the
        ''' provider's errors in its Errors collection.
        ''' </summary>
        Public Sub New(message As String, Optional inner As Exception = Nothing)
            MyBase.New(message, inner)
        End Sub
    End Class

End Namespace
