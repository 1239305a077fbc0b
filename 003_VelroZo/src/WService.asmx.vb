Imports System.Web.Services
Imports System.Data.OleDb
Imports System.Xml
Imports System.Globalization

Partial Public Class MyData
    Inherits System.Web.Services.WebService
    ''' <summary>
    ''' Outlet key_rl selects today's shifts. Their per-shift totals go under SIA and their item
    ''' lines under GOODS_SIA. Root STATUS ends as the negative code from get_tmp_dir, -11 when
    ''' key_rl is not positive, -10 on no rows or a query error, or 10 on success.
    ''' </summary>
    <WebMethod()> _
   Public Function Get_tmps_zedds(ByVal rs_us As String, ByVal rs_ps As String, ByVal key_rl As Integer) As XmlNode
        Dim ISOK As Boolean = True
        Dim XMLdoc As XmlNode, MSGroot As XElement, MSGtags As XElement, MSGtag As XElement, SIAtag As XElement, GOODS_SIAtag As XElement
        Dim mm As String(), dir As String, errMsg As String, sqlStr_goods As String
        Dim row As System.Data.DataRow, row_goods As System.Data.DataRow
        ' Empty namespace, so every element is written with a plain unqualified name.
        Dim XNamespace As XNamespace = XNamespace.Get("")
        Dim BRUNVA As XName = XNamespace.GetName("BRUNVA")
        Dim STATUS As XName = XNamespace.GetName("STATUS"), ERR_MSG As XName = XNamespace.GetName("ERR_MSG"), SIA As XName = XNamespace.GetName("SIA"), GOODS_SIA As XName = XNamespace.GetName("GOODS_SIA"), MIMD As XName = XNamespace.GetName("MIMD")
        Dim date_x As XName = XNamespace.GetName("date")
        Dim key_zd As XName = XNamespace.GetName("key_zd"), key_dg As XName = XNamespace.GetName("key_dg"), promo As XName = XNamespace.GetName("promo")
        Dim key_m As XName = XNamespace.GetName("key_m"), tanxa_2 As XName = XNamespace.GetName("tanxa_2"), tanxa As XName = XNamespace.GetName("tanxa"), stat_rs As XName = XNamespace.GetName("stat_rs"), rsge As XName = XNamespace.GetName("rsge"), goods As XName = XNamespace.GetName("goods"), key_chq As XName = XNamespace.GetName("key_chq"), key_p As XName = XNamespace.GetName("key_p"), prise1 As XName = XNamespace.GetName("prise1"), prise2 As XName = XNamespace.GetName("prise2"), raod As XName = XNamespace.GetName("raod")
        ' The root skeleton is built first, so every outcome, including login failure, returns the
        ' same STATUS and ERR_MSG layout.
        MSGroot = New XElement(BRUNVA)
        MSGroot.Add(New XElement(STATUS, ""))
        MSGroot.Add(New XElement(ERR_MSG, ""))
        MSGroot.Add(New XElement(SIA, ""))
        MSGroot.Add(New XElement(GOODS_SIA, ""))
        ' MIMD template for one shift. It is cloned per row, so its STATUS default of "1" is what
        ' every copy starts with.
        MSGtag = New XElement(MIMD)
        MSGtag.Add(New XElement(date_x, ""))
        MSGtag.Add(New XElement(key_zd, ""))
        MSGtag.Add(New XElement(key_dg, ""))
        MSGtag.Add(New XElement(promo, ""))
        MSGtag.Add(New XElement(key_m, ""))
        MSGtag.Add(New XElement(tanxa_2, ""))
        MSGtag.Add(New XElement(tanxa, ""))
        MSGtag.Add(New XElement(stat_rs, ""))
        MSGtag.Add(New XElement(rsge, ""))
        MSGtag.Add(New XElement(STATUS, "1"))
        ' The MIMD template is kept in MSGtags because MSGtag is reused just below for the goods
        ' template.
        MSGtags = MSGtag
        ' Template for one item line. Unlike MIMD, its STATUS starts empty until the row is
        ' filled.
        MSGtag = New XElement(goods)
        MSGtag.Add(New XElement(key_chq, ""))
        MSGtag.Add(New XElement(key_zd, ""))
        MSGtag.Add(New XElement(key_p, ""))
        MSGtag.Add(New XElement(prise1, ""))
        MSGtag.Add(New XElement(prise2, ""))
        MSGtag.Add(New XElement(raod, ""))
        MSGtag.Add(New XElement(tanxa_2, ""))
        MSGtag.Add(New XElement(rsge, ""))
        MSGtag.Add(New XElement(STATUS, ""))

        ' The result is split on "|": a negative first part is an error code with its message in
        ' the second part; otherwise the second part is the VFP data source path.
        dir = get_tmp_dir(rs_us, rs_ps)
        mm = dir.Split("|"c)
        If CInt(mm(0)) < 0 Then
            MSGroot.Elements("STATUS").Value = CInt(mm(0))
            MSGroot.Elements("ERR_MSG").Value = mm(1)
        ElseIf key_rl > 0 Then
            ' The provider opens whatever path get_tmp_dir returned as the Data Source.
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" + mm(1))
            errMsg = ""
            vfp_con.Open()
            Dim fillter As String = ""
            ' One filter is shared by both queries, so shift totals and item lines cover exactly
            ' the same joined rows: rsge 0, stat_rs not negative, positive quantity.
            fillter = " AND a.rsge=0 AND a.stat_rs>=0 AND b.raod>0 "
            Try
                ' SET DELETED ON makes VFP skip records marked deleted. It must run on this
                ' connection before the SELECTs or deleted rows would be summed.
                dcD = New OleDbCommand("SET DELETED ON", vfp_con) : dcD.ExecuteNonQuery()
                dt1m1 = New DataTable()
                ' The inner select joins shift headers to their lines for today, oper 1 and outlet
                ' key_rl. The outer one sums raod, tanxa_2 and tanxa per shift. "yyyy,MM,dd" turns
                ' today into the arguments of the VFP date() function. Because of the inner join
                ' and b.raod>0, a shift with no positive-quantity line is absent.
                sql_txt = String.Format("SELECT date,key_zd,key_dg,key_m,stat_rs,rsge,SUM(raod) raod,SUM(tanxa_2) tanxa_2,SUM(tanxa) tanxa FROM (SELECT a.date,a.key_zd,a.key_dg,a.key_mk key_m,a.stat_rs,a.rsge,b.raod,b.tanxa_2,b.tanxa FROM synotec_Sk a INNER JOIN qseli_sk b ON a.key_zd=b.key_zd WHERE a.date=date({1}) AND a.oper=1 AND a.key_gm={0} {2}) x GROUP BY key_zd,date,key_dg,key_m,stat_rs,rsge ORDER BY key_zd,date,key_dg,key_m,stat_rs,rsge", key_rl, DateTime.Now.ToString("yyyy,MM,dd"), fillter)
                daD = New OleDbDataAdapter(sql_txt, vfp_con) : daD.Fill(dt1m1)
                If dt1m1.Rows.Count > 0 Then
                    For Each row In dt1m1.Rows
                        ' The clone is attached before its fields are filled, so a row that fails
                        ' part-way still appears, marked STATUS -1.
                        SIAtag = New XElement(MSGtags) : MSGroot.Element("SIA").Add(SIAtag)
                        Try
                            ' The date column must convert to DateTime here; any other value jumps
                            ' to the row's Catch.
                            Dim mss_updt As DateTime = row.Item("date")
                            SIAtag.Elements("date").Value = mss_updt.ToString("dd.MM.yyyy")
                            SIAtag.Elements("key_zd").Value = row.Item("key_zd")
                            SIAtag.Elements("key_dg").Value = row.Item("key_dg")
                            SIAtag.Elements("key_m").Value = row.Item("key_m")
                            ' promo is 1 when the summed quantity is positive but the summed
                            ' tanxa_2 is zero. For example, raod 3 with tanxa_2 0 gives 1, and
                            ' raod 3 with tanxa_2 12.5 gives 0. With VB's And, both comparisons
                            ' are evaluated.
                            If row.Item("raod") > 0 And row.Item("tanxa_2") = 0 Then
                                SIAtag.Elements("promo").Value = 1
                            Else
                                SIAtag.Elements("promo").Value = 0
                            End If
                            SIAtag.Elements("tanxa_2").Value = CDec(row.Item("tanxa_2")).ToString("G", culture1)
                            SIAtag.Elements("tanxa").Value = CDec(row.Item("tanxa")).ToString("G", culture1)
                            SIAtag.Elements("stat_rs").Value = row.Item("stat_rs")
                            SIAtag.Elements("rsge").Value = row.Item("rsge")
                            SIAtag.Elements("STATUS").Value = 1
                        Catch
                            ' A failure only marks this one SIA entry with STATUS -1; the loop
                            ' goes on to the next row.
                            SIAtag.Elements("STATUS").Value = -1 : errMsg = "შეცდომა ჩანაწერში" : ISOK = True
                        End Try
                    Next

                    ' Item lines use the same join and filter but are not grouped. They are
                    ' ordered by key_chq, and each keeps key_zd so a client can match it to its
                    ' SIA shift.
                    sqlStr_goods = String.Format("SELECT b.key_chq,a.key_zd,b.key_p,b.prise1,b.prise2,b.raod,b.tanxa_2,b.rsge FROM synotec_sk a INNER JOIN qseli_sk b ON a.key_zd=b.key_zd WHERE b.raod>0 AND a.date=date({1}) AND a.oper=1 AND a.key_gm={0} {2} ORDER BY b.key_chq", key_rl, DateTime.Now.ToString("yyyy,MM,dd"), fillter)
                    dt_t1 = New DataTable()
                    daD = New OleDbDataAdapter(sqlStr_goods, vfp_con) : daD.Fill(dt_t1)
                    For Each row_goods In dt_t1.Rows
                        ' Each item line is a fresh copy of the goods template, attached before
                        ' filling like the SIA entries.
                        GOODS_SIAtag = New XElement(MSGtag) : MSGroot.Element("GOODS_SIA").Add(GOODS_SIAtag)
                        Try
                            GOODS_SIAtag.Elements("key_chq").Value = row_goods.Item("key_chq")
                            GOODS_SIAtag.Elements("key_zd").Value = row_goods.Item("key_zd")
                            GOODS_SIAtag.Elements("key_p").Value = row_goods.Item("key_p")
                            GOODS_SIAtag.Elements("prise1").Value = CDec(row_goods.Item("prise1")).ToString("G", culture1)
                            GOODS_SIAtag.Elements("prise2").Value = CDec(row_goods.Item("prise2")).ToString("G", culture1)
                            GOODS_SIAtag.Elements("raod").Value = CDec(row_goods.Item("raod")).ToString("G", culture1)
                            GOODS_SIAtag.Elements("tanxa_2").Value = CDec(row_goods.Item("tanxa_2")).ToString("G", culture1)
                            GOODS_SIAtag.Elements("rsge").Value = row_goods.Item("rsge")
                            GOODS_SIAtag.Elements("STATUS").Value = 1
                        Catch
                            GOODS_SIAtag.Elements("STATUS").Value = -1 : errMsg = "შეცდომა ჩანაწერში" : ISOK = True
                        End Try
                    Next


                    ' The overall status becomes 10 whenever the shift query returned rows, even
                    ' if individual entries carry STATUS -1.
                    ISOK = False
                Else : ISOK = True : errMsg = "ჩანაწერები არ არის"
                End If
            Catch err As Exception
                ' An exception here arrives with ISOK still True, so the status becomes -10 and
                ' ERR_MSG carries the exception text.
                errMsg = err.Message
            Finally
                ' The connection is closed in Finally on both the success and error paths.
                vfp_con.Close()
            End Try
            If ISOK Then
                MSGroot.Elements("STATUS").Value = -10 : MSGroot.Elements("ERR_MSG").Value = errMsg
            Else : MSGroot.Elements("STATUS").Value = 10
            End If
        Else : MSGroot.Elements("STATUS").Value = -11 : MSGroot.Elements("ERR_MSG").Value = "მიუთითე ობიექტის კოდი"
        End If
        ' The finished XElement tree is converted by XElement_to_xmlNode1 into the XmlNode the web
        ' method returns.
        XMLdoc = XElement_to_xmlNode1(MSGroot)
        Return XMLdoc
    End Function
    ''' <summary>
    ''' Client ID gets its key_kl and name from momcod, then one SIA entry per date and key_rl, with
    ''' net sales, payments and a running balance. Login uses get_dir; the status codes match
    ''' Get_tmps_zedds.
    ''' </summary>
    <WebMethod()> _
   Public Function Get_Brunva_mk(ByVal rs_us As String, ByVal rs_ps As String, ByVal ID As Integer) As XmlNode
        Dim ISOK As Boolean = True
        Dim XMLdoc As XmlNode, MSGroot As XElement, MSGtags As XElement, MSGtag As XElement, mm1 As XElement
        Dim mm As String(), dir As String, errMsg As String, SQLSTR As String, total As Decimal
        Dim row As System.Data.DataRow
        Dim XNamespace As XNamespace = XNamespace.Get("")
        Dim BRUNVA As XName = XNamespace.GetName("BRUNVA")
        Dim STATUS As XName = XNamespace.GetName("STATUS"), ERR_MSG As XName = XNamespace.GetName("ERR_MSG"), NAME As XName = XNamespace.GetName("NAME"), SN As XName = XNamespace.GetName("SN"), ID_T As XName = XNamespace.GetName("ID"), SIA As XName = XNamespace.GetName("SIA"), MIMD As XName = XNamespace.GetName("MIMD")
        Dim DATE_t As XName = XNamespace.GetName("DATE")
        Dim KEY_RL As XName = XNamespace.GetName("KEY_RL"), TANXA1 As XName = XNamespace.GetName("TANXA1"), TANXA As XName = XNamespace.GetName("TANXA"), VALI As XName = XNamespace.GetName("VALI")
        MSGroot = New XElement(BRUNVA)
        MSGroot.Add(New XElement(STATUS, ""))
        MSGroot.Add(New XElement(ERR_MSG, ""))
        MSGroot.Add(New XElement(NAME, ""))
        MSGroot.Add(New XElement(SN, ""))
        MSGroot.Add(New XElement(ID_T, ""))
        MSGroot.Add(New XElement(SIA, ""))
        ' Template for one day's entry, cloned per result row.
        MSGtags = New XElement(MIMD)
        MSGtags.Add(New XElement(DATE_t, ""))
        MSGtags.Add(New XElement(KEY_RL, ""))
        MSGtags.Add(New XElement(TANXA1, ""))
        MSGtags.Add(New XElement(TANXA, ""))
        MSGtags.Add(New XElement(VALI, ""))
        MSGtags.Add(New XElement(STATUS, "1"))
        MSGtag = MSGtags
        dir = get_dir(rs_us, rs_ps)
        mm = dir.Split("|"c)
        If CInt(mm(0)) < 0 Then
            MSGroot.Elements("STATUS").Value = CInt(mm(0))
            MSGroot.Elements("ERR_MSG").Value = mm(1)
        ElseIf ID > 0 Then
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" + mm(1))
            errMsg = ""
            vfp_con.Open()
            Try
                dcD = New OleDbCommand("SET DELETED ON", vfp_con) : dcD.ExecuteNonQuery()
                dt1m1 = New DataTable()
                ' The client header is read from the first momcod row with key_m = ID. If none
                ' exists, ElementAtOrDefault yields Nothing, .Item throws, and the outer Catch
                ' returns status -10.
                daD = New OleDbDataAdapter(String.Format("SELECT key_kl,name FROM momcod WHERE key_m={0}", ID), vfp_con) : daD.Fill(dt1m1)
                MSGroot.Element("ID").Value = ID
                MSGroot.Element("SN").Value = Trim(dt1m1.AsEnumerable.ElementAtOrDefault(0).Item("key_kl"))
                MSGroot.Element("NAME").Value = conv_geoTimes(dt1m1.AsEnumerable.ElementAtOrDefault(0).Item("name"))

                ' For each line, key_rl is key_gm when oper%10 is 1, otherwise key_mk; nsh1 is 1
                ' or -1 by the same test. For example, tanxa_2 100, fasd 2, raod 5 and tanxa 30
                ' give tanxa1 90 and tanxa 30 when oper is 11, and -90 and -30 when oper is 12.
                ' There is no date filter, so all history is summed.
                SQLSTR = String.Format("SELECT key_rl,date,SUM((tanxa_2-fasd*raod)*nsh1) tanxa1,SUM(tanxa*nsh1) tanxa FROM (SELECT IIF(a.oper%10=1,a.key_gm,a.key_mk) key_rl,a.date,IIF(INLIST(a.oper%10,1),01,-1) nsh1,b.Tanxa_2,b.raod,b.fasd,tanxa FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE a.stat_rs>=0 AND (a.key_gm={0} OR a.key_mk={0})) m1 GROUP BY date,key_rl ORDER BY date,key_rl", ID)
                dt_t1 = New DataTable()
                daD = New OleDbDataAdapter(SQLSTR, vfp_con) : daD.Fill(dt_t1)

                ' The running balance starts at zero and builds up in the query's date order.
                total = 0
                If dt_t1.Rows.Count > 0 Then
                    For Each row In dt_t1.Rows : mm1 = New XElement(MSGtag) : MSGroot.Element("SIA").Add(mm1)
                        Try
                            Dim mss_updt As DateTime = row.Item("date")
                            mm1.Elements("KEY_RL").Value = row.Item("key_rl")
                            mm1.Elements("DATE").Value = mss_updt.ToString("dd.MM.yyyy")
                            ' Only the displayed amounts are rounded to 2 places; the running
                            ' total below adds the unrounded values.
                            mm1.Elements("TANXA1").Value = CDec(Math.Round(row.Item("tanxa1"), 2)).ToString("G", culture1)
                            mm1.Elements("TANXA").Value = CDec(Math.Round(row.Item("tanxa"), 2)).ToString("G", culture1)
                            ' Each row adds tanxa1 minus tanxa. For example, a row of 90 and 30
                            ' gives VALI 60, and a next row of 50 and 80 brings VALI to 30.
                            total = total + (row.Item("tanxa1") - row.Item("tanxa"))
                            mm1.Elements("VALI").Value = CDec(Math.Round(total, 2)).ToString("G", culture1)
                        Catch
                            ' The row is marked -1. Its amounts are in the running total only if
                            ' the failure came after the addition above.
                            mm1.Elements("STATUS").Value = -1 : errMsg = "შეცდომა ჩანაწერში" : ISOK = True
                        End Try
                    Next
                    ' Reaching here with rows present gives overall status 10, regardless of
                    ' per-row failures.
                    ISOK = False
                Else : ISOK = True : errMsg = "ჩანაწერები არ არის"
                End If
            Catch err As Exception
                ' The momcod lookup, the balance query and a missing client all end here with ISOK
                ' True, so the status is -10.
                errMsg = err.Message
            Finally
                vfp_con.Close()
            End Try
            If ISOK Then
                MSGroot.Elements("STATUS").Value = -10 : MSGroot.Elements("ERR_MSG").Value = errMsg
            Else : MSGroot.Elements("STATUS").Value = 10
            End If
        Else : MSGroot.Elements("STATUS").Value = -11 : MSGroot.Elements("ERR_MSG").Value = "მიუთითე ობიექტის კოდი"
        End If
        ' Same conversion as in Get_tmps_zedds; every path returns the BRUNVA tree.
        XMLdoc = XElement_to_xmlNode1(MSGroot)
        Return XMLdoc
    End Function
End Class
