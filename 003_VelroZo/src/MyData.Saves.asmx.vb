' SOAP methods read or write Visual FoxPro tables through the VFPOLEDB provider, in the directory
' that get_dir resolves from su and sp. Each builds an rt_Objects envelope and overwrites its
' Status and Err_msg with get_dir's negative code and message when that call refuses. Otherwise
' each opens vfp_con, runs FoxPro SET commands and does its work. The Save methods run their
' inserts inside an OleDbTransaction, roll back on any exception and report -12 with the message.
' Get_SQL_dl follows Get_SQL but sees deleted records, and every result returns through
' XElement_to_xmlNode1.
Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports System.Xml
Imports System.Xml.Linq
Imports IniReader
Imports System.Globalization.CultureInfo
Imports System.Data
Imports System.Threading.Thread
Imports System.Web
Imports System.Web.Mail
Imports MySql.Data.MySqlClient


Partial Public Class MyData
    Inherits System.Web.Services.WebService

#Region "GET Data"

    ''' <summary>
    ''' Runs Sql_txt and returns each row as an Object with one child per column plus Status. Unlike
    ''' Get_SQL, records marked for deletion are included, dates lose their time part and a failed
    ''' row leaves the envelope Status alone. Blank Sql_txt gives -9 and a query failure -12.
    ''' </summary>
    <WebMethod()> _
    Public Function Get_SQL_dl(ByVal su As String, ByVal sp As String, Sql_txt As String) As XmlNode
        ' Names are made in the empty namespace, giving the same unqualified element names the XML
        ' literals in Get_SQL produce.
        Dim ns As XNamespace = XNamespace.Get("")

        Dim xObj As XName = ns.GetName("Object")
        Dim xStatus As XName = ns.GetName("Status")
        Dim xrt_Objects As XName = ns.GetName("rt_Objects")
        Dim xErr_msg As XName = ns.GetName("Err_msg")
        Dim xObjects As XName = ns.GetName("Objects")

        Dim xmlNode As XmlNode = Nothing 'New XmlDocument
        Dim xTemp, xObject, xrt_objects_p As XElement
        ' xObject is the per-row template: it holds Status now and gets one child per column once
        ' the result's columns are known.
        xObject = New XElement(xObj)
        xTemp = xObject
        xTemp.Add(New XElement(xStatus, ""))
        xrt_objects_p = New XElement(xrt_Objects)
        xTemp = xrt_objects_p
        xTemp.Add(New XElement(xStatus, "0"))
        xTemp.Add(New XElement(xErr_msg, ""))
        xTemp.Add(New XElement(xObjects, ""))
        xTemp = xrt_objects_p

        Dim tmp_dir = get_dir(su, sp)
        Dim str_array() As String = tmp_dir.Split("|")
        If CInt(str_array(0)) < 0 Then
            xrt_objects_p.Elements("Status").Value = CInt(str_array(0))
            xrt_objects_p.Elements("Err_msg").Value = str_array(1)
        Else

            Dim run_table As Boolean = IIf(Sql_txt.Trim.Length > 0, True, False)
            Dim err_message = ""

            If run_table Then
                Dim SDT As New DataTable
                vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & str_array(1))
                vfp_con.Open()
                Try
                    ' SET DELETED OFF keeps records marked for deletion visible, so they come back
                    ' like any other row.
                    dcD = New OleDbCommand("SET DELETED OFF", vfp_con)
                    dcD.ExecuteNonQuery()
                    daD = New OleDbDataAdapter(Sql_txt, vfp_con)
                    daD.Fill(SDT)
                    Dim num_cols As Integer = SDT.Columns.Count - 1
                    ' col_names holds num_cols+1 entries; with no columns num_cols is -1 and the
                    ' array is empty.
                    Dim col_names(num_cols) As String
                    Dim i As Integer = 0
                    Dim ObjRow As XElement
                    For Each col As DataColumn In SDT.Columns
                        xObject.Add(New XElement(col.ColumnName))
                        col_names(i) = col.ColumnName
                        i = i + 1
                    Next

                    For Each Row As DataRow In SDT.Rows
                        ' Each row is a deep copy of the template, so filling one row's children
                        ' leaves the template and the other rows untouched.
                        ObjRow = New XElement(xObject)
                        xrt_objects_p.Element("Objects").Add(ObjRow)
                        Try
                            Dim k As Integer
                            For k = 0 To num_cols
                                ' Conversion follows Get_SQL except that dates are written as
                                ' day.month.year only; DBNull falls to ToString and gives an empty
                                ' string.
                                If TypeOf (Row(col_names(k))) Is Date Then
                                    Dim m_date As Date = Row(col_names(k))
                                    ObjRow.Elements(col_names(k)).Value = m_date.ToString("dd.MM.yyyy")

                                ElseIf TypeOf (Row(col_names(k))) Is String Then
                                    ObjRow.Elements(col_names(k)).Value = Trim(Row(col_names(k)))
                                ElseIf TypeOf (Row(col_names(k))) Is Decimal Then
                                    ObjRow.Elements(col_names(k)).Value = CDec(Row(col_names(k))).ToString("G", culture1)
                                ElseIf TypeOf (Row(col_names(k))) Is Double Then
                                    ObjRow.Elements(col_names(k)).Value = CDbl(Row(col_names(k))).ToString("G", culture1)
                                Else
                                    ObjRow.Elements(col_names(k)).Value = Row(col_names(k)).ToString
                                End If

                            Next
                            ObjRow.Elements("Status").Value = 1
                        Catch ex As Exception
                            ' A conversion failure marks only this row -1; earlier columns keep
                            ' their values and the loop goes on with the next row.
                            ObjRow.Elements("Status").Value = -1
                        End Try
                    Next


                Catch e2 As Exception
                    xrt_objects_p.Elements("Status").Value = -12
                    xrt_objects_p.Elements("Err_msg").Value = e2.Message
                Finally
                    vfp_con.Close()
                End Try

            Else
                xrt_objects_p.Elements("Status").Value = -9
                xrt_objects_p.Elements("Err_msg").Value = "მოთხოვნა ცარიელია"
            End If
        End If
        xmlNode = XElement_to_xmlNode1(xrt_objects_p)
        Return xmlNode
    End Function
#End Region

#Region "Save Data"

    ''' <summary>
    ''' rt_values chooses between two modes. When it is blank, txt_in_sql is split on ';' and each
    ''' piece runs in one transaction, so all statements commit or, at the first exception, all are
    ''' rolled back with Status -12. When rt_values has text, svl_knt must be "table|column" and
    ''' that column's maximum is read instead. Envelope Status 1 means success.
    ''' </summary>
    <WebMethod()> _
    Public Function Save_SQL(ByVal su As String, ByVal sp As String, txt_in_sql As String, rt_values As String, svl_knt As String) As XmlNode
        Dim ns As XNamespace = XNamespace.Get("")

        Dim xrt_Objects As XName = ns.GetName("rt_Objects")
        Dim xStatus As XName = ns.GetName("Status")
        Dim xErr_msg As XName = ns.GetName("Err_msg")

        Dim xmlNode As XmlNode = Nothing 'New XmlDocument
        Dim xrt_objects_p, xTemp As XElement
        xrt_objects_p = New XElement(xrt_Objects)
        xTemp = xrt_objects_p
        xTemp.Add(New XElement(xStatus, "1"))
        xTemp.Add(New XElement(xErr_msg, ""))
        xTemp = xrt_objects_p

        Dim tmp_dir = get_dir(su, sp)
        Dim str_array() As String = tmp_dir.Split("|")
        If CInt(str_array(0)) < 0 Then
            xrt_objects_p.Elements("Status").Value = CInt(str_array(0))
            xrt_objects_p.Elements("Err_msg").Value = str_array(1)
        Else
            Dim trD As OleDbTransaction = Nothing
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & str_array(1))
            vfp_con.Open()

            Try
                ' SET NULL OFF makes FoxPro give blank values, not null, to columns an INSERT
                ' leaves out; SET DELETED OFF keeps deleted records visible to the statements.
                dcD = New OleDbCommand("SET NULL OFF", vfp_con)
                dcD.ExecuteNonQuery()
                dcD = New OleDbCommand("SET DELETED OFF", vfp_con)
                dcD.ExecuteNonQuery()

                If rt_values.Trim.Length > 0 Then
                    Dim s_k_tmp = svl_knt.Split("|")
                    ' Exactly one '|' is needed: "qseli|key_chq" passes, while "qseli" or "a|b|c"
                    ' end with -9 before any query runs.
                    If s_k_tmp.Length <> 2 Then
                        xrt_objects_p.Elements("Status").Value = -9
                        xrt_objects_p.Elements("Err_msg").Value = "არასწორი პარამეტრი: svl_knt"
                        Exit Try
                    End If
                    ' With svl_knt "qseli|key_chq" this becomes SELECT MAX(key_chq) key_chq FROM
                    ' qseli; both parts go into the text unchanged.
                    sql_txt = String.Format("SELECT MAX({1}) {1} FROM {0}", s_k_tmp(0), s_k_tmp(1))
                    dcD = New OleDbCommand(sql_txt, vfp_con)
                    ' Assigning the scalar to Integer needs a numeric result; a null maximum from
                    ' an empty table fails the conversion and ends in the Catch with -12.
                    Dim next_key_zd As Integer = dcD.ExecuteScalar
                Else
                    trD = vfp_con.BeginTransaction
                    If rt_values.Trim.Length = 0 Then
                        ' Statements are separated only by ';', so none may contain a ';' of its
                        ' own, for example inside a string literal.
                        Dim sql_cmd() As String = txt_in_sql.Split(";")
                        For Each sql_cmd_txt In sql_cmd
                            dcD = New OleDbCommand(sql_cmd_txt, vfp_con, trD)
                            dcD.ExecuteNonQuery()
                        Next
                    End If
                    trD.Commit()
                End If
            Catch e1 As Exception
                ' In the rt_values mode no transaction was begun and trD is still Nothing, so
                ' Rollback throws; the empty Catch absorbs that or any rollback failure so the -12
                ' status is still reported.
                Try
                    trD.Rollback()
                Catch
                    'ცდა
                End Try
                xrt_objects_p.Elements("Status").Value = -12
                xrt_objects_p.Elements("Err_msg").Value = "შეცდომა მონაცემის შენახვისას: " & e1.Message
            Finally
                vfp_con.Close()
            End Try
        End If
        xmlNode = XElement_to_xmlNode1(xrt_objects_p)
        Return xmlNode
    End Function
    ''' <summary>
    ''' Records a change from prc_old to prc_new for quantity rd_af1 between the keys key_sq and
    ''' key_sk read from data_in. Both keys must have an oper 22 header in synotec dated today; a
    ''' mirrored pair is created if needed. One qseli line then goes under each header, and every
    ''' insert shares one transaction.
    ''' </summary>
    <WebMethod()> _
    Public Function Save_Afaseba(ByVal su As String, ByVal sp As String, data_in As XmlNode) As XmlNode
        Dim ns As XNamespace = XNamespace.Get("")

        Dim xrt_Objects As XName = ns.GetName("rt_Objects")
        Dim xStatus As XName = ns.GetName("Status")
        Dim xErr_msg As XName = ns.GetName("Err_msg")

        Dim xmlNode As XmlNode = Nothing 'New XmlDocument
        Dim xrt_objects_p, xTemp As XElement
        xrt_objects_p = New XElement(xrt_Objects)
        xTemp = xrt_objects_p
        xTemp.Add(New XElement(xStatus, "1"))
        xTemp.Add(New XElement(xErr_msg, ""))
        xTemp = xrt_objects_p

        Dim tmp_dir = get_dir(su, sp)
        Dim str_array() As String = tmp_dir.Split("|")
        If CInt(str_array(0)) < 0 Then
            xrt_objects_p.Elements("Status").Value = CInt(str_array(0))
            xrt_objects_p.Elements("Err_msg").Value = str_array(1)
        Else
            Dim trD As OleDbTransaction = Nothing
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & str_array(1))
            vfp_con.Open()

            Try
                dcD = New OleDbCommand("SET NULL OFF", vfp_con)
                dcD.ExecuteNonQuery()
                dcD = New OleDbCommand("SET DELETED OFF", vfp_con)
                dcD.ExecuteNonQuery()

                ' Keys are read while SET DELETED is OFF, so deleted records' keys count and new
                ' keys do not reuse them; NVL turns an empty table's maximum into 0.
                dcD = New OleDbCommand("SELECT NVL(max(key_zd),0) key_zd FROM synotec", vfp_con)
                Dim next_key_zd As Integer = dcD.ExecuteScalar
                dcD = New OleDbCommand("SELECT NVL(max(key_zd),0) key_zd FROM qseli", vfp_con)
                Dim next_key_sk As Integer = dcD.ExecuteScalar
                dcD = New OleDbCommand("SELECT NVL(max(key_chq),0) key_chq FROM qseli", vfp_con)
                Dim next_key_chq As Integer = dcD.ExecuteScalar + 1

                ' synotec and qseli key_zd values share one sequence: maxima 120 and 118 give
                ' next_key_zd 121 and next_key_sk 122, the second header key for when both headers
                ' are created.
                next_key_zd = IIf(next_key_zd < next_key_sk, next_key_sk, next_key_zd) + 1
                next_key_sk = next_key_zd + 1

                ' From here deleted records are hidden again, so a deleted oper 22 header from
                ' today is not picked up by the lookups.
                dcD = New OleDbCommand("SET DELETED ON", vfp_con)
                dcD.ExecuteNonQuery()

                ' data_in values are converted from text by VB's implicit rules, with the current
                ' culture for the Double values; a missing child makes Item return Nothing and the
                ' access throw, ending with -12.
                Dim key_gm As Integer = data_in.Item("key_sq").InnerText
                Dim key_mk As Integer = data_in.Item("key_sk").InnerText
                Dim prc_old As Double = data_in.Item("prc_old").InnerText
                Dim prc_new As Double = data_in.Item("prc_new").InnerText
                Dim rd_af As Double = data_in.Item("rd_af1").InnerText
                Dim key_p As Integer = data_in.Item("key_p").InnerText
                ' f_Date gives the date text used in the lookups and headers, and with True the
                ' time text written into the time columns.
                Dim date_ As String = f_Date(Date.Now, False)
                Dim time_d As String = f_Date(Date.Now, True)

                dcD = New OleDbCommand(String.Format("SELECT TOP 1 key_zd FROM synotec WHERE key_gm={0} AND oper=22 AND date={1} ORDER BY key_zd", key_gm, date_), vfp_con)
                ' ExecuteScalar returns Nothing when no row matches, which is how a missing header
                ' is detected.
                Dim y As Object = dcD.ExecuteScalar()
                dcD = New OleDbCommand(String.Format("SELECT TOP 1 key_zd FROM synotec WHERE key_mk={0} AND oper=22 AND date={1} ORDER BY key_zd", key_gm, date_), vfp_con)
                Dim sk As Object = dcD.ExecuteScalar()

                trD = vfp_con.BeginTransaction
                ' If either header is missing, a new pair is inserted, the second with key_gm and
                ' key_mk swapped. y and sk then point at the new keys even when one old header
                ' existed.
                If y Is Nothing Or sk Is Nothing Then
                    sql_txt = "INSERT INTO synotec (key_zd,date,oper,synotec_nom,key_gm,key_mk,time,stat_nt) VALUES ({0},{1},{2},'{3}',{4},{5},{6},1)"
                    sql_txt = String.Format(sql_txt, next_key_zd, date_, 22, conv_geo_times_b("აფასება"), key_gm, key_mk, time_d)
                    dcD = New OleDbCommand(sql_txt, vfp_con, trD)
                    dcD.ExecuteNonQuery()

                    sql_txt = "INSERT INTO synotec (key_zd,date,oper,synotec_nom,key_gm,key_mk,time,stat_nt) VALUES ({0},{1},{2},'{3}',{4},{5},{6},1)"
                    sql_txt = String.Format(sql_txt, next_key_sk, date_, 22, conv_geo_times_b("აფასება"), key_mk, key_gm, time_d)
                    dcD = New OleDbCommand(sql_txt, vfp_con, trD)
                    dcD.ExecuteNonQuery()
                    y = next_key_zd : sk = next_key_sk
                End If

                sql_txt = "INSERT INTO qseli (key_chq,key_zd,key_p,prise1,prise2,raod,time,tanxa_2) VALUES ({0},{1},{2},{3},{4},{5},{6},{7})"
                ' With prc_old 12, prc_new 15 and rd_af1 2, prise1 is 10 on both lines and prise2
                ' is 12 and 15. tanxa_2 is 24 under y and 30 under sk, and the lines take key_chq
                ' max+1 and max+2.
                sql_txt = String.Format(sql_txt, next_key_chq, y, key_p, prc_old / 1.2, prc_old, rd_af, time_d, prc_old * rd_af)
                dcD = New OleDbCommand(sql_txt, vfp_con, trD)
                dcD.ExecuteNonQuery()

                sql_txt = "INSERT INTO qseli (key_chq,key_zd,key_p,prise1,prise2,raod,time,tanxa_2) VALUES ({0},{1},{2},{3},{4},{5},{6},{7})"
                sql_txt = String.Format(sql_txt, next_key_chq + 1, sk, key_p, prc_old / 1.2, prc_new, rd_af, time_d, prc_new * rd_af)
                dcD = New OleDbCommand(sql_txt, vfp_con, trD)
                dcD.ExecuteNonQuery()

                trD.Commit()
            Catch e1 As Exception
                Try
                    ' An exception before BeginTransaction leaves trD Nothing; the empty Catch
                    ' swallows the failed Rollback so -12 and the message are still returned.
                    trD.Rollback()
                Catch
                    'ცდა
                End Try
                xrt_objects_p.Elements("Status").Value = -12
                xrt_objects_p.Elements("Err_msg").Value = "შეცდომა მონაცემის შენახვისას: " & e1.Message
            Finally
                vfp_con.Close()
            End Try
        End If
        xmlNode = XElement_to_xmlNode1(xrt_objects_p)
        Return xmlNode
    End Function
    ''' <summary>
    ''' Writes one synotec header and one qseli amount line for each child of data_in, all in one
    ''' transaction. Each child must hold key_dg, date, key_m and tanxa, while key_rl, key_sl and
    ''' oper1 apply to every child. oper1 is stored as oper and also decides which columns key_rl
    ''' and key_m fill.
    ''' </summary>
    <WebMethod()> _
     Public Function Save_Pays(ByVal su As String, ByVal sp As String, data_in As XmlNode, key_rl As Integer, key_sl As Integer, oper1 As Integer) As XmlNode

        Dim ns As XNamespace = XNamespace.Get("")

        Dim xrt_Objects As XName = ns.GetName("rt_Objects")
        Dim xStatus As XName = ns.GetName("Status")
        Dim xErr_msg As XName = ns.GetName("Err_msg")

        Dim xmlNode As XmlNode = Nothing 'New XmlDocument
        Dim xrt_objects_p, xTemp As XElement
        xrt_objects_p = New XElement(xrt_Objects)
        xTemp = xrt_objects_p
        xTemp.Add(New XElement(xStatus, "1"))
        xTemp.Add(New XElement(xErr_msg, ""))
        xTemp = xrt_objects_p

        Dim tmp_dir = get_dir(su, sp)
        Dim str_array() As String = tmp_dir.Split("|")
        If CInt(str_array(0)) < 0 Then
            xrt_objects_p.Elements("Status").Value = CInt(str_array(0))
            xrt_objects_p.Elements("Err_msg").Value = str_array(1)
        Else
            Dim trD As OleDbTransaction = Nothing
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & str_array(1))
            vfp_con.Open()

            Try
                dcD = New OleDbCommand("SET NULL OFF", vfp_con)
                dcD.ExecuteNonQuery()
                dcD = New OleDbCommand("SET DELETED OFF", vfp_con)
                dcD.ExecuteNonQuery()

                dcD = New OleDbCommand("SELECT NVL(max(key_zd),0) key_zd FROM synotec", vfp_con)
                Dim next_key_zd As Integer = dcD.ExecuteScalar
                dcD = New OleDbCommand("SELECT NVL(max(key_zd),0) key_zd FROM qseli", vfp_con)
                Dim next_key_sk As Integer = dcD.ExecuteScalar
                dcD = New OleDbCommand("SELECT NVL(max(key_chq),0) key_chq FROM qseli", vfp_con)
                Dim next_key_chq As Integer = dcD.ExecuteScalar + 1

                next_key_zd = IIf(next_key_zd < next_key_sk, next_key_sk, next_key_zd) + 1
                trD = vfp_con.BeginTransaction
                Dim sql_part As String
                ' With oper1 = 1, key_rl fills key_gm, key_m fills key_mk and key_sl fills key_s1.
                ' Any other value puts key_rl in key_mk, key_m in key_gm and key_sl in key_s2.
                If oper1 = 1 Then
                    sql_part = "INSERT INTO synotec (key_zd,key_dg,date,oper,synotec_nom,key_gm,key_mk,key_s1,time,stat_nt) VALUES "
                Else
                    sql_part = "INSERT INTO synotec (key_zd,key_dg,date,oper,synotec_nom,key_mk,key_gm,key_s2,time,stat_nt) VALUES "
                End If

                For Each xmlElem As XmlNode In data_in.ChildNodes
                    ' Slots {1} and {6} are not used, so key_dg and key_m reach FoxPro through the
                    ' two ? parameters added next, in that order, since OleDb binds by position.
                    ' The date text goes in as is and must be a FoxPro date expression, while
                    ' FoxPro's DATETIME() fills the time column.
                    sql_txt = String.Format(sql_part & "({0},?,{2},{3},'{4}',{5},?,{7},DATETIME(),1)", next_key_zd, xmlElem.Item("key_dg").InnerText, xmlElem.Item("date").InnerText, _
                            oper1, conv_geo_times_b("გადახდა"), key_rl, xmlElem.Item("key_m").InnerText, key_sl)
                    dcD = New OleDbCommand(sql_txt, vfp_con, trD)
                    dcD.Parameters.AddWithValue("key_dg", CInt(xmlElem.Item("key_dg").InnerText))
                    dcD.Parameters.AddWithValue("key_m", CInt(xmlElem.Item("key_m").InnerText))
                    dcD.ExecuteNonQuery()

                    ' tanxa is parsed and written back with the invariant culture, so the SQL uses
                    ' '.' as decimal separator: "12.50" stays 12.50. Text that is not an invariant
                    ' number fails to parse and rolls back every child.
                    sql_txt = String.Format("INSERT INTO qseli (key_chq,key_zd,tanxa,time) VALUES ({0},{1},{2},DATETIME())", next_key_chq, next_key_zd, Decimal.Parse(xmlElem.Item("tanxa").InnerText, InvariantCulture).ToString(InvariantCulture))
                    dcD = New OleDbCommand(sql_txt, vfp_con, trD)
                    dcD.ExecuteNonQuery()
                    next_key_zd += 1 : next_key_chq += 1
                Next

                trD.Commit()
            Catch e1 As Exception
                Try
                    trD.Rollback()
                Catch
                    'ცდა
                End Try
                xrt_objects_p.Elements("Status").Value = -12
                xrt_objects_p.Elements("Err_msg").Value = "შეცდომა მონაცემის შენახვისას: " & e1.Message
            Finally
                vfp_con.Close()
            End Try
        End If
        xmlNode = XElement_to_xmlNode1(xrt_objects_p)
        Return xmlNode
    End Function
#End Region

End Class
