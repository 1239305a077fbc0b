' Stand-in support shared by WayBillService.asmx and NtosService.asmx (the revenue service's
' WayBills and the finance ministry's NtosService): seed data from App_Data/data.xml (service
' users, taxpayers, reference lists) and the SQLite file services.db that keeps waybills and
' invoices. Own code, written from the callers in the parts.
Imports System.Globalization
Imports System.IO
Imports Mono.Data.Sqlite

Public Class SvcUser
    Public Su As String, Sp As String, UserId As Integer, UnId As Integer
End Class

Public Class Taxpayer
    Public UnId As Integer, Tin As String, Name As String
End Class

Public Module Store
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    ''' <summary>Held while reading or writing; a caller may hold it across several statements.</summary>
    Public ReadOnly Gate As New Object
    Private _seed As XElement
    Private _db As String

    ''' <summary>App_Data/data.xml beside the application, read once.</summary>
    Public ReadOnly Property Seed As XElement
        Get
            SyncLock Gate
                If _seed Is Nothing Then _seed = XElement.Load(Path.Combine(AppRoot, "App_Data", "data.xml"))
                Return _seed
            End SyncLock
        End Get
    End Property

    Private ReadOnly Property AppRoot As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    ''' <summary>SERVICES_DATA, else the DataFolder setting ("~/" = application folder).</summary>
    Public ReadOnly Property DataFolder As String
        Get
            Dim f = Environment.GetEnvironmentVariable("SERVICES_DATA")
            If String.IsNullOrEmpty(f) Then f = System.Configuration.ConfigurationManager.AppSettings("DataFolder")
            If String.IsNullOrEmpty(f) Then f = "~/App_Data"
            If f.StartsWith("~") Then f = Path.Combine(AppRoot, f.TrimStart("~"c, "/"c, "\"c))
            Return f
        End Get
    End Property

    Public Function FindUser(su As String, sp As String) As SvcUser
        Dim e = Seed.Element("users").Elements("user").FirstOrDefault(Function(x) x.@su = su AndAlso x.@sp = sp AndAlso su <> "")
        If e Is Nothing Then Return Nothing
        Return New SvcUser With {.Su = e.@su, .Sp = e.@sp, .UserId = CInt(e.@s_user_id), .UnId = CInt(e.@un_id)}
    End Function

    Private Function Tp(e As XElement) As Taxpayer
        If e Is Nothing Then Return Nothing
        Return New Taxpayer With {.UnId = CInt(e.@un_id), .Tin = e.@tin, .Name = e.@name}
    End Function

    Public Function TaxpayerByTin(tin As String) As Taxpayer
        tin = If(tin, "").Trim
        Return Tp(Seed.Element("taxpayers").Elements().FirstOrDefault(Function(x) x.@tin = tin))
    End Function

    Public Function TaxpayerByUnId(unId As Integer) As Taxpayer
        Return Tp(Seed.Element("taxpayers").Elements().FirstOrDefault(Function(x) CInt(x.@un_id) = unId))
    End Function

    ''' <summary>The id/name pairs of one reference list of data.xml.</summary>
    Public Function RefList(list As String) As IEnumerable(Of XElement)
        Return Seed.Element(list).Elements()
    End Function

    ' ---- SQLite ------------------------------------------------------------------------------

    Private Function Open() As SqliteConnection
        If _db Is Nothing Then
            Directory.CreateDirectory(DataFolder)
            _db = Path.Combine(DataFolder, "services.db")
            Using c As New SqliteConnection("Data Source=" & _db)
                c.Open()
                Using cmd As New SqliteCommand(Schema, c)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End If
        Dim cn As New SqliteConnection("Data Source=" & _db)
        cn.Open()
        ' Another server process may share the file: wait for its lock instead of failing.
        Using c As New SqliteCommand("PRAGMA busy_timeout=10000", cn)
            c.ExecuteNonQuery()
        End Using
        Return cn
    End Function

    Private Const Schema As String =
        "CREATE TABLE IF NOT EXISTS waybill (ID INTEGER PRIMARY KEY AUTOINCREMENT, TYPE INT, STATUS INT, PAR_ID INT," &
        " SELER_UN_ID INT, SELLER_TIN TEXT, SELLER_NAME TEXT, BUYER_UN_ID INT, BUYER_TIN TEXT, BUYER_NAME TEXT," &
        " CHEK_BUYER_TIN INT, S_USER_ID INT, START_ADDRESS TEXT, END_ADDRESS TEXT, DRIVER_TIN TEXT, DRIVER_NAME TEXT," &
        " CHEK_DRIVER_TIN INT, TRANS_ID INT, CAR_NUMBER TEXT, TRAN_COST_PAYER INT, TRANSPORT_COAST REAL, COMMENT TEXT," &
        " BEGIN_DATE TEXT, DELIVERY_DATE TEXT, CREATE_DATE TEXT, ACTIVATE_DATE TEXT, CLOSE_DATE TEXT," &
        " FULL_AMOUNT REAL, WAYBILL_NUMBER TEXT, IS_CONFIRMED INT DEFAULT 0);" &
        "CREATE TABLE IF NOT EXISTS goods (ID INTEGER PRIMARY KEY AUTOINCREMENT, WAYBILL_ID INT, W_NAME TEXT, UNIT_ID INT," &
        " UNIT_TXT TEXT, QUANTITY REAL, PRICE REAL, AMOUNT REAL, BAR_CODE TEXT, A_ID INT, VAT_TYPE INT, STATUS INT DEFAULT 1);" &
        "CREATE TABLE IF NOT EXISTS invoice (id INTEGER PRIMARY KEY AUTOINCREMENT, f_series TEXT, f_number INT," &
        " operation_dt TEXT, reg_dt TEXT, seller_un_id INT, buyer_un_id INT, overhead_no TEXT, overhead_dt TEXT," &
        " status INT, seq_num_s TEXT, seq_num_b TEXT, k_id INT DEFAULT 0, r_un_id INT DEFAULT 0, k_type INT DEFAULT 0," &
        " b_s_user_id INT, dec_status INT DEFAULT 0, user_id INT);" &
        "CREATE TABLE IF NOT EXISTS invoice_desc (id INTEGER PRIMARY KEY AUTOINCREMENT, inv_id INT, goods TEXT," &
        " g_unit TEXT, g_number REAL, full_amount REAL, drg_amount REAL, aqcizi_amount REAL, akciz_id INT);" &
        "CREATE TABLE IF NOT EXISTS invoice_inv_nos (id INTEGER PRIMARY KEY AUTOINCREMENT, inv_id INT," &
        " overhead_no TEXT, overhead_dt TEXT);"

    Private Function Cmd(cn As SqliteConnection, sql As String, args As Object()) As SqliteCommand
        ' Each ? becomes @pN, bound in order.
        Dim sb As New System.Text.StringBuilder, n = 0
        For Each ch In sql
            If ch = "?"c Then sb.Append("@p" & n) : n += 1 Else sb.Append(ch)
        Next
        Dim c As New SqliteCommand(sb.ToString, cn)
        For i = 0 To args.Length - 1
            c.Parameters.AddWithValue("@p" & i, If(args(i), DBNull.Value))
        Next
        Return c
    End Function

    ''' <summary>Runs a statement; returns the new row id for an INSERT, else the rows changed.</summary>
    Public Function Exec(sql As String, ParamArray args As Object()) As Long
        SyncLock Gate
            Using cn = Open(), c = Cmd(cn, sql, args)
                Dim n = c.ExecuteNonQuery()
                If sql.TrimStart.StartsWith("INSERT", StringComparison.OrdinalIgnoreCase) Then
                    Using c2 As New SqliteCommand("SELECT last_insert_rowid()", cn)
                        Return CLng(c2.ExecuteScalar())
                    End Using
                End If
                Return n
            End Using
        End SyncLock
    End Function

    Public Function Rows(sql As String, ParamArray args As Object()) As List(Of Dictionary(Of String, Object))
        SyncLock Gate
            Dim l As New List(Of Dictionary(Of String, Object))
            Using cn = Open(), c = Cmd(cn, sql, args), r = c.ExecuteReader()
                While r.Read()
                    Dim d As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    For i = 0 To r.FieldCount - 1
                        d(r.GetName(i)) = If(r.IsDBNull(i), Nothing, r.GetValue(i))
                    Next
                    l.Add(d)
                End While
            End Using
            Return l
        End SyncLock
    End Function

    Public Function Row(sql As String, ParamArray args As Object()) As Dictionary(Of String, Object)
        Return Rows(sql, args).FirstOrDefault()
    End Function

    ' ---- values ------------------------------------------------------------------------------

    ''' <summary>Dates travel and are stored as yyyy-MM-ddTHH:mm:ss.</summary>
    Public Function D(v As Date) As String
        Return v.ToString("yyyy-MM-ddTHH:mm:ss", Inv)
    End Function

    Public Function D(v As Date?) As String
        Return If(v.HasValue, D(v.Value), Nothing)
    End Function

    ''' <summary>A date text as sent by a caller, normalised; Nothing when empty or unreadable.</summary>
    Public Function ParseD(s As String) As String
        Dim v As Date
        If String.IsNullOrWhiteSpace(s) Then Return Nothing
        If Date.TryParse(s.Trim, Inv, DateTimeStyles.AllowWhiteSpaces, v) Then Return D(v)
        Return Nothing
    End Function

    Public Function ToDate(v As Object) As Date
        If v Is Nothing OrElse TypeOf v Is DBNull OrElse CStr(v) = "" Then Return Date.MinValue
        Return Date.Parse(CStr(v), Inv)
    End Function

    ''' <summary>XML text of a stored value: numbers in invariant form, Nothing as empty.</summary>
    Public Function T(v As Object) As String
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
        If TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then
            Return CDec(v).ToString("0.############", Inv)
        End If
        Return Convert.ToString(v, Inv)
    End Function

    Public Function NumOf(s As String) As Decimal?
        Dim v As Decimal
        If s IsNot Nothing AndAlso Decimal.TryParse(s.Trim, NumberStyles.Float, Inv, v) Then Return v
        Return Nothing
    End Function

    Public Function IntOf(s As String) As Integer?
        Dim v = NumOf(s)
        If v.HasValue Then Return CInt(Math.Truncate(v.Value))
        Return Nothing
    End Function

    ''' <summary>"2,3,6" as a checked list of whole numbers; empty when none.</summary>
    Public Function IntList(s As String) As List(Of Integer)
        Dim l As New List(Of Integer), v As Integer
        For Each p In If(s, "").Split(","c, ";"c, " "c)
            If Integer.TryParse(p.Trim, v) Then l.Add(v)
        Next
        Return l
    End Function

    ''' <summary>An XElement as the XmlNode that the SOAP reply carries.</summary>
    Public Function Node(x As XElement) As System.Xml.XmlNode
        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml(x.ToString(SaveOptions.DisableFormatting))
        Return doc.DocumentElement
    End Function
End Module
