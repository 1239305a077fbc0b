' Three SOAP methods read Visual FoxPro tables through the VFPOLEDB provider and return the rows
' as XML. Each builds an Object template and an rt_Objects envelope holding Status, Err_msg and
' Objects. It then copies the template once for each result row into Objects and converts the
' envelope with XElement_to_xmlNode1. Get_SQL and Get_Vali first call get_dir, whose "code|text"
' reply gives either a negative code with a message, or the data directory to open. Get_Us_My
' instead checks a fixed credential pair and reads the users table under us_dir1. The connection,
' command, adapter and sql_txt are not locals, so each call reassigns them before use.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Xml.Linq
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports IniReader.Org.Mentalis.Files

Partial Public Class MyData
    Inherits System.Web.Services.WebService

    ''' <summary>
    ''' Returns one Object for each row of the users table, with its user, pass and ini_fl values
    ''' copied into su, sp and ini. For any other credential pair, the envelope goes back untouched,
    ''' with Status 0 and no Objects. Envelope Status is -3 for an empty table, -4 when the query
    ''' fails and -1 when the connection cannot be built or opened.
    ''' </summary>
    <WebMethod()> _
    Public Function Get_Us_My(ByVal su As String, ByVal sp As String) As XmlNode

        Dim xw As XmlNode = Nothing
        Dim dT As New DataTable
        Dim xre, xro, xr As XElement
        xre = <Object>
                  <su></su>
                  <sp></sp>
                  <ini></ini>
                  <Status></Status>
              </Object>

        ' xr keeps the Object template while xre is reused for the envelope; later code only
        ' copies xr and never changes it.
        xr = xre
        xro = <rt_Objects>
                  <Status>0</Status>
                  <Err_msg></Err_msg>
                  <Objects></Objects>
              </rt_Objects>
        xre = xro
        If su = "YOUR_SERVICE_USER" And sp = "YOUR_SERVICE_PASSWORD" Then
            Try
                dT.Clear()
            Catch : End Try
            Try
                ' vfp_mcon is a separate connection from the vfp_con the other methods use, opened
                ' on the directory held in us_dir1.
                vfp_mcon = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & us_dir1)
                vfp_mcon.Open()
                Try
                    daD = New OleDbDataAdapter("SELECT user,ini_fl,pass FROM users", vfp_mcon)
                    daD.Fill(dT)
                    ' Exit Try jumps to the Finally block, so the connection is still closed and
                    ' the envelope keeps -3 with an empty Objects.
                    If dT.Rows.Count = 0 Then
                        xre.Elements("Status").Value = -3
                        xre.Elements("Err_msg").Value = "ჩანაწერები მთავარ ცხრილში არ არის" : Exit Try
                    End If
                    For Each dR As DataRow In dT.Rows
                        ' New XElement(xr) makes a deep copy, so each row gets its own su, sp, ini
                        ' and Status children while the template stays empty for the next row.
                        Dim xreL As XElement = New XElement(xr)
                        xre.Element("Objects").Add(xreL)
                        xreL.Elements("su").Value = dR("user")
                        xreL.Elements("sp").Value = dR("pass")
                        xreL.Elements("ini").Value = dR("ini_fl")
                    Next

                Catch exp As System.Exception
                    ' A failing query or fill lands here; rows appended before the failure stay in
                    ' Objects alongside the -4 status.
                    xre.Elements("Status").Value = -4
                    xre.Elements("Err_msg").Value = "შეცდომა მთავარ ბაზასთან დაკავშირებისას: " & exp.Message
                Finally
                    vfp_mcon.Close()
                End Try
            Catch exp As System.Exception
                ' Only failures outside the inner Try, chiefly building or opening the connection,
                ' reach this -1 branch.
                xre.Elements("Status").Value = -1
                xre.Elements("Err_msg").Value = exp.Message
            End Try
        End If
        xw = XElement_to_xmlNode1(xre)
        Return xw
    End Function


    ''' <summary>
    ''' Runs the caller's SELECT text against the directory from get_dir and returns every column of
    ''' every row as text. Envelope Status -9 means the text was blank and -12 that running or
    ''' filling failed. -10 means at least one row failed to convert; that row carries Status -1,
    ''' and later rows are still processed.
    ''' </summary>
    <WebMethod()> _
    Public Function Get_SQL(ByVal su As String, ByVal sp As String, ByVal Sql_txt As String) As XmlNode

        Dim xw As XmlNode = Nothing

        Dim xre, xro, xr As XElement
        xre = <Object>
                  <Status></Status>
              </Object>

        xr = xre
        xro = <rt_Objects>
                  <Status>0</Status>
                  <Err_msg></Err_msg>
                  <Objects></Objects>
              </rt_Objects>
        xre = xro

        Dim qwert() As String
        ' A negative code from get_dir means its text is an error message copied into the
        ' envelope; otherwise the text is the FoxPro directory used as Data Source.
        qwert = get_dir(su, sp).Split("|")
        If CInt(qwert(0)) < 0 Then
            xre.Elements("Status").Value = CInt(qwert(0))
            xre.Elements("Err_msg").Value = qwert(1)
        Else
            ' A whitespace-only Sql_txt never touches the database and ends in Status -9.
            Dim flg_va As Boolean = IIf(Sql_txt.Trim.Length > 0, True, False)

            Dim com_txt As String = ""

            If flg_va Then
                Dim dT As New DataTable
                vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & qwert(1))
                vfp_con.Open()
                Try
                    ' SET DELETED ON makes FoxPro hide records marked for deletion, so they are
                    ' left out of the result.
                    dcD = New OleDbCommand("SET DELETED ON", vfp_con)
                    dcD.ExecuteNonQuery()
                    daD = New OleDbDataAdapter(Sql_txt, vfp_con)
                    daD.Fill(dT)

                    ' k_col is the last column index; with no columns it is -1, col_name is an
                    ' empty array and each row gets only its Status child.
                    Dim k_col As Integer = dT.Columns.Count - 1

                    Dim col_name() As String
                    ReDim col_name(k_col)
                    Dim j_c As Integer = 0
                    For Each col As DataColumn In dT.Columns
                        ' Columns are added to the template before any row is copied, so every row
                        ' element has the same children, named after the result columns.
                        xr.Add(New XElement(col.ColumnName))
                        col_name(j_c) = col.ColumnName
                        j_c = j_c + 1
                    Next

                    For Each dR As DataRow In dT.Rows
                        Dim xreL As XElement = New XElement(xr)
                        xre.Element("Objects").Add(xreL)
                        Try
                            For k As Integer = 0 To k_col
                                ' Values become text by runtime type. Dates become day.month.year
                                ' with 24-hour time, and strings are trimmed of the padding FoxPro
                                ' character fields carry. Decimal and Double use general format
                                ' through culture1 instead of the thread culture, and anything
                                ' else, DBNull included, goes through ToString.
                                If TypeOf (dR(col_name(k))) Is Date Then
                                    Dim dt1 As Date = dR(col_name(k))
                                    xreL.Elements(col_name(k)).Value = dt1.ToString("dd.MM.yyyy HH:mm:ss")
                                ElseIf TypeOf (dR(col_name(k))) Is String Then
                                    xreL.Elements(col_name(k)).Value = Trim(dR(col_name(k)))
                                ElseIf TypeOf (dR(col_name(k))) Is Decimal Then
                                    Dim dec1 As Decimal = dR(col_name(k))
                                    xreL.Elements(col_name(k)).Value = dec1.ToString("G", culture1)
                                ElseIf TypeOf (dR(col_name(k))) Is Double Then
                                    Dim db1 As Double = dR(col_name(k))
                                    xreL.Elements(col_name(k)).Value = db1.ToString("G", culture1)
                                Else
                                    xreL.Elements(col_name(k)).Value = dR(col_name(k)).ToString
                                End If
                            Next
                            ' Row Status 1 is set only after every column converted; a failure
                            ' part way through leaves the earlier columns filled.
                            xreL.Elements("Status").Value = 1
                        Catch exp As System.Exception
                            xreL.Elements("Status").Value = -1
                            ' The -10 goes only into the envelope and the remaining rows still
                            ' run; a later exception reaching the outer Catch replaces it with
                            ' -12.
                            xre.Elements("Status").Value = -10
                        End Try
                    Next
                Catch exp As System.Exception
                    xre.Elements("Status").Value = -12
                    xre.Elements("Err_msg").Value = exp.Message
                Finally
                    vfp_con.Close()
                End Try
            Else
                xre.Elements("Status").Value = -9
                xre.Elements("Err_msg").Value = "მოთხოვნა ცარიელია"
            End If
        End If
        xw = XElement_to_xmlNode1(xre)
        Return xw
    End Function


    ''' <summary>
    ''' Builds a report with one row per key_m for the day in date1 from synotec, qseli and momcod,
    ''' optionally narrowed by sn1 and flg_vali. Status codes follow Get_SQL, except that a failed
    ''' row only marks itself -1 and leaves the envelope unchanged.
    ''' </summary>
    <WebMethod()> _
    Public Function Get_Vali(ByVal su As String, ByVal sp As String, ByVal date1 As String, ByVal flg_vali As Integer, ByVal sn1 As String) As XmlNode

        Dim xw As XmlNode = Nothing

        Dim xre, xro, xr As XElement
        xre = <Object>
                  <Status></Status>
              </Object>

        xr = xre
        xro = <rt_Objects>
                  <Status>0</Status>
                  <Err_msg></Err_msg>
                  <Objects></Objects>
              </rt_Objects>
        xre = xro

        Dim qwert() As String
        qwert = get_dir(su, sp).Split("|")
        If CInt(qwert(0)) < 0 Then
            xre.Elements("Status").Value = CInt(qwert(0))
            xre.Elements("Err_msg").Value = qwert(1)
        Else
            Dim dT As New DataTable
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & qwert(1))
            vfp_con.Open()
            Try
                dcD = New OleDbCommand("SET DELETED ON", vfp_con)
                dcD.ExecuteNonQuery()

                Dim com_txt1 As String = ""
                ' A non-blank sn1 adds a condition on key_kl or name using FoxPro's LIKE with the
                ' pattern '*' followed by sn1; sn1 itself is passed as parameters, not written
                ' into the text.
                If sn1.Trim.Length > 0 Then
                    com_txt1 = " WHERE LIKE('*'+?,b.key_kl) OR LIKE('*'+?,b.name) "
                End If
                ' For each key_m, the part dated date1 sums prise1*raod as mimd and tanxa as
                ' gadax: oper ending in 3 credits key_gm, oper ending in 6 subtracts from key_mk.
                ' The part before date1 sums prise1*raod-tanxa the same way as vali. Both are
                ' summed per key_m and joined to momcod for name and key_kl. dlg1 is 0 when the
                ' day has any mimd or gadax and 1 otherwise, so keys with movement on date1 sort
                ' first, then by name. date1 goes into the text as is and must be a FoxPro date
                ' expression.
                sql_txt = String.Format("SELECT * FROM (SELECT a.*,b.name,b.key_kl,IIF(a.mimd#0 OR a.gadax#0,0,1) dlg1 FROM (SELECT key_m,SUM(vali) vali,SUM(mimd) mimd,SUM(gadax) gadax FROM (SELECT key_m,tanxa*0 vali,tanxa1 mimd,tanxa gadax FROM (SELECT key_m,SUM(tanxa1) tanxa1,SUM(tanxa) tanxa FROM (SELECT a.key_gm key_m,b.prise1*b.raod tanxa1,b.tanxa FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE a.oper%10=3 AND a.stat_rs>=0 AND date=" & date1 & " UNION ALL SELECT a.key_mk key_m,-b.prise1*b.raod tanxa1,-b.tanxa tanxa FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE a.oper%10=6 AND a.stat_rs>=0 AND date=" & date1 & ") a GROUP BY key_m ORDER BY key_m) a UNION ALL SELECT key_m,tanxa vali,tanxa*0 mimd,tanxa*0 gadax FROM (SELECT key_m,SUM(tanxa) tanxa FROM (SELECT a.key_gm key_m,b.prise1*b.raod-b.tanxa tanxa FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE a.oper%10=3 AND a.stat_rs>=0 AND date<" & date1 & " UNION ALL SELECT a.key_mk key_m,b.tanxa-b.prise1*b.raod tanxa FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE a.oper%10=6 AND a.stat_rs>=0 AND date<" & date1 & ") a GROUP BY key_m ORDER BY key_m) b) a GROUP BY key_m ORDER BY key_m) a INNER JOIN momcod b ON a.key_m=b.key_m {1}) a ORDER BY dlg1,name {0}", IIf(flg_vali = 1, "WHERE ABS(vali)>=0.05 OR mimd#0 OR gadax#0", ""), com_txt1)
                ' With flg_vali = 1, the {0} slot received a condition on ABS(vali) >= 0.05 or any
                ' nonzero mimd or gadax. A row with vali 0.04 and no movement fails it; any other
                ' flg_vali leaves the slot empty.
                daD = New OleDbDataAdapter(Me.sql_txt, vfp_con)
                If sn1.Trim.Length > 0 Then
                    ' OleDb binds ? placeholders by position, so the same value is added twice,
                    ' first for key_kl and then for name; the names sn1a and sn1b play no part in
                    ' matching.
                    daD.SelectCommand.Parameters.AddWithValue("sn1a", sn1)
                    daD.SelectCommand.Parameters.AddWithValue("sn1b", sn1)
                End If
                daD.Fill(dT)

                Dim k_col As Integer = dT.Columns.Count - 1

                Dim col_name() As String
                ReDim col_name(k_col)
                Dim j_c As Integer = 0
                For Each col As DataColumn In dT.Columns
                    xr.Add(New XElement(col.ColumnName))
                    col_name(j_c) = col.ColumnName
                    j_c = j_c + 1
                Next

                For Each dR As DataRow In dT.Rows
                    Dim xreL As XElement = New XElement(xr)
                    xre.Element("Objects").Add(xreL)

                    Try
                        For k As Integer = 0 To k_col
                            If TypeOf (dR(col_name(k))) Is Date Then
                                Dim dt1 As Date = dR(col_name(k))
                                ' Unlike Get_SQL, dates here are written without the time of day.
                                xreL.Elements(col_name(k)).Value = dt1.ToString("dd.MM.yyyy")
                            ElseIf TypeOf (dR(col_name(k))) Is String Then
                                xreL.Elements(col_name(k)).Value = Trim(dR(col_name(k)))
                            ElseIf TypeOf (dR(col_name(k))) Is Decimal Then
                                Dim dec1 As Decimal = dR(col_name(k))
                                xreL.Elements(col_name(k)).Value = dec1.ToString("G", culture1)
                            ElseIf TypeOf (dR(col_name(k))) Is Double Then
                                Dim db1 As Double = dR(col_name(k))
                                xreL.Elements(col_name(k)).Value = db1.ToString("G", culture1)
                            Else
                                ' Other types are assigned directly, relying on VB's implicit
                                ' conversion to String rather than ToString.
                                xreL.Elements(col_name(k)).Value = dR(col_name(k))
                            End If
                        Next
                        xreL.Elements("Status").Value = 1
                    Catch exp As System.Exception
                        ' A row failure marks only that row; the envelope Status stays 0 in this
                        ' method.
                        xreL.Elements("Status").Value = -1
                    End Try
                Next

            Catch exp As System.Exception
                ' Failures in SET DELETED, the query or the fill give -12 with the provider's
                ' message; rows added before the failure remain in Objects.
                xre.Elements("Status").Value = -12
                xre.Elements("Err_msg").Value = exp.Message : Exit Try
            Finally
                vfp_con.Close()
            End Try
        End If

        xw = XElement_to_xmlNode1(xre)

        Return xw
    End Function

End Class
