Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Web
Imports System.Web.HttpContext
Imports System.Xml.Linq
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Imports System.Data
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbConnection
Imports System.Data.OleDb.OleDbCommand
Imports System.Data.OleDb.OleDbDataAdapter
Imports System.Globalization

Partial Public Class MyData
    Inherits System.Web.Services.WebService

    ''' <summary>
    ''' Checks the login through get_dir, then builds a BRUNVA reply. The reply holds a SIA list of
    ''' today's orders for outlet key_rl and a GOODS_SIA list of their goods lines, both read from
    ''' the FoxPro database at the path get_dir returns. A zd_st of 1 narrows both lists to open
    ''' orders; any other value returns everything. The top STATUS is 10 on success, -10 on a query
    ''' failure or when there are no orders, -11 when key_rl is not positive, or get_dir's own code
    ''' when the login is refused.
    ''' </summary>
    <WebMethod()>
    Public Function Get_zedds(ByVal rs_us As String, ByVal rs_ps As String, ByVal key_rl As Integer, ByVal zd_st As Integer) As XmlNode
        Dim get_e As Boolean = True
        ' get_dir answers "code|text". A code of zero or more means the text is the database
        ' folder used as the connection's data source. A negative code is copied to STATUS, with
        ' the text as ERR_MSG.
        Dim sa() As String = get_dir(rs_us, rs_ps).Split("|"c)

        ' The empty namespace makes every element serialize without a prefix or namespace.
        Dim ms_spc As XNamespace = XNamespace.Get("")
        Dim root As XName = ms_spc.GetName("BRUNVA")
        Dim z_STATUS As XName = ms_spc.GetName("STATUS")
        Dim z_ERR_MSG As XName = ms_spc.GetName("ERR_MSG")
        Dim z_SIA As XName = ms_spc.GetName("SIA")
        Dim z_goods_sia As XName = ms_spc.GetName("GOODS_SIA")
        Dim z_all_seli As XName = ms_spc.GetName("MIMD")
        Dim z_date As XName = ms_spc.GetName("date")
        Dim z_key_zd As XName = ms_spc.GetName("key_zd")
        Dim z_key_dg As XName = ms_spc.GetName("key_dg")
        Dim z_promo As XName = ms_spc.GetName("promo")
        Dim z_key_rl As XName = ms_spc.GetName("key_rl")
        Dim z_key_m As XName = ms_spc.GetName("key_m")
        Dim z_tanxa_2 As XName = ms_spc.GetName("tanxa_2")
        Dim z_tanxa As XName = ms_spc.GetName("tanxa")
        Dim z_stat_rs As XName = ms_spc.GetName("stat_rs")
        Dim z_rsge As XName = ms_spc.GetName("rsge")
        Dim z_zd_tp1 As XName = ms_spc.GetName("zd_tp1")
        Dim z_key_kl As XName = ms_spc.GetName("key_kl")
        Dim z_name As XName = ms_spc.GetName("name")
        Dim z_misam As XName = ms_spc.GetName("misam")
        Dim z_city As XName = ms_spc.GetName("city")
        Dim z_kat2 As XName = ms_spc.GetName("kat2")
        Dim z_goods As XName = ms_spc.GetName("goods")
        Dim z_key_chq As XName = ms_spc.GetName("key_chq")
        Dim z_key_p As XName = ms_spc.GetName("key_p")
        Dim z_prise1 As XName = ms_spc.GetName("prise1")
        Dim z_prise2 As XName = ms_spc.GetName("prise2")
        Dim z_raod As XName = ms_spc.GetName("raod")

        Dim zz4, zz5, zz6 As XElement

        ' Skeleton of the reply. STATUS and ERR_MSG are filled at the end, and SIA and GOODS_SIA
        ' receive one child per result row.
        zz4 = New XElement(root)
        zz4.Add(New XElement(z_STATUS, ""))
        zz4.Add(New XElement(z_ERR_MSG, ""))
        zz4.Add(New XElement(z_SIA, ""))
        zz4.Add(New XElement(z_goods_sia, ""))

        zz5 = zz4
        ' Template for one order. Each row gets its own deep copy through New XElement(zz6), so
        ' the template stays blank; its STATUS starts at 1.
        zz4 = New XElement(z_all_seli)
        zz4.Add(New XElement(z_date, ""))
        zz4.Add(New XElement(z_key_zd, ""))
        zz4.Add(New XElement(z_key_dg, ""))
        zz4.Add(New XElement(z_promo, ""))
        zz4.Add(New XElement(z_key_rl, ""))
        zz4.Add(New XElement(z_key_m, ""))
        zz4.Add(New XElement(z_tanxa_2, ""))
        zz4.Add(New XElement(z_tanxa, ""))
        zz4.Add(New XElement(z_stat_rs, ""))
        zz4.Add(New XElement(z_rsge, ""))
        zz4.Add(New XElement(z_zd_tp1, ""))
        zz4.Add(New XElement(z_key_kl, ""))
        zz4.Add(New XElement(z_name, ""))
        zz4.Add(New XElement(z_misam, ""))
        zz4.Add(New XElement(z_city, ""))
        zz4.Add(New XElement(z_kat2, ""))
        zz4.Add(New XElement(z_STATUS, "1"))
        zz6 = zz4

        ' Template for one goods line, copied once per row of the second query.
        zz4 = New XElement(z_goods)
        zz4.Add(New XElement(z_key_chq, ""))
        zz4.Add(New XElement(z_key_zd, ""))
        zz4.Add(New XElement(z_key_p, ""))
        zz4.Add(New XElement(z_prise1, ""))
        zz4.Add(New XElement(z_prise2, ""))
        zz4.Add(New XElement(z_raod, ""))
        zz4.Add(New XElement(z_tanxa_2, ""))
        zz4.Add(New XElement(z_rsge, ""))
        zz4.Add(New XElement(z_STATUS, ""))
        Dim zz7 As XElement = zz4

        If CInt(sa(0)) >= 0 Then
            If key_rl > 0 Then
                vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & sa(1))
                Dim msg1 As String = ""
                vfp_con.Open()
                Dim add_s As String = ""
                ' These filters are appended to the inner WHERE of both queries, which use aliases
                ' a for synotec and b for qseli. They keep orders with rsge 0 and a non-negative
                ' stat_rs, and only lines with a positive raod.
                If zd_st = 1 Then
                    add_s = " AND a.rsge=0 AND a.stat_rs>=0 AND b.raod>0 "
                End If
                Try
                    ' This FoxPro setting makes queries skip rows marked as deleted. It must run
                    ' on the same connection before the queries.
                    dcD = New OleDbCommand("SET DELETED ON", vfp_con)
                    dcD.ExecuteNonQuery()

                    dt1m1 = New DataTable
                    ' The innermost select joins order headers to their lines for today, oper 1
                    ' and outlet key_gm. The middle level groups by header fields and sums raod,
                    ' tanxa_2 and tanxa per order. The outer level joins momcod on key_m, which
                    ' drops orders without a momcod row, and joins region optionally, with NVL
                    ' giving an empty city. The date is formatted as "yyyy,MM,dd" so it reads as
                    ' FoxPro date(year,month,day).
                    sql_txt = String.Format("SELECT a.date,a.key_zd,a.key_rl,a.key_dg,a.key_m,a.stat_rs,a.raod,a.tanxa_2,a.tanxa,a.rsge,a.zd_tp1,b.key_kl,b.name,b.misam,NVL(c.name,'') city,b.kat2 " &
                    "FROM (SELECT date,key_zd,key_rl,key_dg,key_m,stat_rs,rsge,zd_tp1,SUM(raod) raod,SUM(tanxa_2) tanxa_2,SUM(tanxa) tanxa " &
                    "FROM (SELECT a.date,a.key_zd,a.key_gm key_rl,a.key_dg,a.key_mk key_m,a.stat_rs,a.rsge,a.zd_tp1,b.raod,b.tanxa_2,b.tanxa " &
                    "FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd " &
                    "WHERE a.date=date({1}) AND a.oper=1 AND a.key_gm={0} {2}) x " &
                    "GROUP BY date,key_zd,key_rl,key_dg,key_m,stat_rs,rsge,zd_tp1 ORDER BY date,key_zd,key_rl,key_dg,key_m,stat_rs,rsge,zd_tp1 ) a " &
                   "INNER JOIN momcod b ON a.key_m=b.key_m LEFT JOIN region c ON b.key_rg=c.key_rg ORDER BY a.key_zd", key_rl, Date.Now.ToString("yyyy,MM,dd"), add_s)

                    daD = New OleDbDataAdapter(sql_txt, vfp_con)
                    daD.Fill(dt1m1)
                    If dt1m1.Rows.Count > 0 Then
                        For Each rowz As DataRow In dt1m1.Rows
                            Dim qq0 As New XElement(zz6)
                            zz5.Element("SIA").Add(qq0)
                            Try
                                Dim da0 As Date = CDate(rowz("date"))
                                ' VB's Value on an Elements sequence sets the first matching
                                ' child; each template holds exactly one child of each name.
                                qq0.Elements("date").Value = da0.ToString("dd.MM.yyyy")
                                qq0.Elements("key_zd").Value = CStr(rowz("key_zd"))
                                qq0.Elements("key_dg").Value = CStr(rowz("key_dg"))
                                qq0.Elements("key_rl").Value = CStr(rowz("key_rl"))
                                qq0.Elements("key_m").Value = CStr(rowz("key_m"))
                                ' An order with quantity but a zero tanxa_2 total is flagged as
                                ' promo. For example, raod 3 with tanxa_2 0 gives 1, and raod 3
                                ' with tanxa_2 4.5 gives 0.
                                If rowz("raod") > 0 And rowz("tanxa_2") = 0 Then
                                    qq0.Elements("promo").Value = CStr(1)
                                Else
                                    qq0.Elements("promo").Value = CStr(0)
                                End If

                                Dim vg As Decimal = CDec(rowz("tanxa_2"))
                                qq0.Elements("tanxa_2").Value = vg.ToString("G", culture1)
                                vg = CDec(rowz("tanxa"))
                                qq0.Elements("tanxa").Value = vg.ToString("G", culture1)
                                qq0.Elements("stat_rs").Value = CStr(rowz("stat_rs"))
                                qq0.Elements("rsge").Value = CStr(rowz("rsge"))
                                qq0.Elements("zd_tp1").Value = CStr(rowz("zd_tp1"))
                                qq0.Elements("kat2").Value = CStr(rowz("kat2"))

                                ' Character fields come back from FoxPro padded with spaces, which
                                ' Trim removes.
                                qq0.Elements("key_kl").Value = Trim(CStr(rowz("key_kl")))
                                qq0.Elements("name").Value = Trim(CStr(rowz("name")))
                                qq0.Elements("misam").Value = Trim(CStr(rowz("misam")))
                                qq0.Elements("city").Value = Trim(CStr(rowz("city")))
                                qq0.Elements("name").Value = Trim(CStr(rowz("name")))

                                qq0.Elements("STATUS").Value = CStr(1)
                            Catch
                                ' A conversion failure marks only this record. It stays in SIA
                                ' with whatever fields were set before the failure, and its
                                ' message is kept for ERR_MSG.
                                qq0.Elements("STATUS").Value = CStr(-1)
                                msg1 = "შეცდომა ჩანაწერში"
                                get_e = True
                            End Try

                        Next
                        ' Goods lines are read only when at least one order was found. They use
                        ' the same date, outlet and zd_st filters, always require a positive raod,
                        ' and are ordered by key_chq. Lines of orders dropped by the momcod join
                        ' can still appear here.
                        Dim sql_txt1 As String = String.Format("SELECT b.key_chq,a.key_zd,b.key_p,b.prise1,b.prise2,b.raod,b.tanxa_2,b.rsge " &
                                                               "FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd " &
                                                               "WHERE b.raod>0 AND a.date=date({1}) AND a.oper=1 AND a.key_gm={0} {2} " &
                                                                "ORDER BY b.key_chq", key_rl, Date.Now.ToString("yyyy,MM,dd"), add_s)
                        dt_t1 = New DataTable
                        daD = New OleDbDataAdapter(sql_txt1, vfp_con)
                        daD.Fill(dt_t1)

                        For Each rowz1 As DataRow In dt_t1.Rows
                            ' Each line is attached to GOODS_SIA before it is filled, so a line
                            ' that fails conversion part-way is still returned, with STATUS -1.
                            Dim qq0 As New XElement(zz7)
                            zz5.Element("GOODS_SIA").Add(qq0)
                            Try
                                qq0.Elements("key_chq").Value = CStr(rowz1("key_chq"))
                                qq0.Elements("key_zd").Value = CStr(rowz1("key_zd"))
                                qq0.Elements("key_p").Value = CStr(rowz1("key_p"))
                                Dim vg As Decimal = CDec(rowz1("prise1"))
                                qq0.Elements("prise1").Value = vg.ToString("G", culture1)
                                vg = CDec(rowz1("prise2"))
                                qq0.Elements("prise2").Value = vg.ToString("G", culture1)
                                vg = CDec(rowz1("raod"))
                                qq0.Elements("raod").Value = vg.ToString("G", culture1)
                                vg = CDec(rowz1("tanxa_2"))
                                qq0.Elements("tanxa_2").Value = vg.ToString("G", culture1)
                                qq0.Elements("rsge").Value = CStr(rowz1("rsge"))
                                qq0.Elements("STATUS").Value = CStr(1)
                            Catch
                                qq0.Elements("STATUS").Value = CStr(-1)
                                msg1 = "შეცდომა ჩანაწერში"
                                get_e = True
                            End Try

                        Next

                        ' Reached only when both queries and both loops completed without
                        ' throwing. A record that failed conversion keeps get_e True.
                        get_e = (msg1 <> "")
                    Else
                        ' With no orders, the reply reports -10 with the no-records message, and
                        ' the goods query is skipped.
                        get_e = True
                        msg1 = "ჩანაწერები არ არის"
                    End If
                Catch ex As Exception
                    ' A failure in a query or a fill leaves get_e at its initial True, so the
                    ' reply gets -10 with the exception text.
                    msg1 = ex.Message
                Finally
                    ' Closes the connection whether the queries succeeded or threw.
                    vfp_con.Close()
                End Try
                If get_e Then
                    ' Elements("STATUS") on zz5 matches only the root's direct child, not the
                    ' STATUS inside each SIA or GOODS_SIA entry.
                    zz5.Elements("STATUS").Value = CStr(-10)
                    zz5.Elements("ERR_MSG").Value = msg1
                Else
                    zz5.Elements("STATUS").Value = CStr(10)
                End If
            Else
                ' When key_rl is zero or negative, the database is never opened.
                zz5.Elements("STATUS").Value = CStr(-11)
                zz5.Elements("ERR_MSG").Value = "მიუთითე ობიექტის კოდი"

            End If
        Else
            zz5.Elements("STATUS").Value = CStr(CInt(sa(0)))
            zz5.Elements("ERR_MSG").Value = sa(1)
        End If
        ' Converts the LINQ to XML tree into the XmlNode that the web method returns.
        Dim xm As XmlNode = XElement_to_xmlNode1(zz5)
        Return xm
    End Function

End Class
