' Both web methods return a WAYBILL_LIST document. Each checks the login through get_dir, opens
' the FoxPro folder that get_dir names over OLE DB, runs one aggregate query and copies each
' result row into a fresh WAYBILL element. get_waybills filters by an optional day range and buyer
' TIN. get_waybills2 adds an outlet key, a stat_rs filter and a text condition on the joined
' lines, and it merges waybills that share rsge, date and parties. Both share the class fields
' vfp_con, dcD, daD, dt_t1 and sql_txt, run SET DELETED ON before the query and close the
' connection in Finally.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Data.OleDb
Imports System.Globalization
Partial Public Class MyData
    Inherits System.Web.Services.WebService

    ''' <summary>
    ''' Returns one WAYBILL per key_zd, seller and buyer. Rows of synotec with oper mod 10 equal to
    ''' 1 are taken as they are, and rows with oper mod 10 equal to 4 have key_gm and key_mk
    ''' swapped, so SELLER and BUYER read the same way for both kinds.
    ''' </summary>
    <WebMethod()> _
    Public Function get_waybills(ByVal su As String, ByVal sp As String, ByVal buyer_tin As String, ByVal begin_date_s As Date?, ByVal begin_date_e As Date?) As XmlNode
        Dim ns_Data As XNamespace = XNamespace.Get("")

        Dim Data_ As XName = ns_Data.GetName("WAYBILL")
        Dim Data_ID As XName = ns_Data.GetName("ID")
        Dim Data_END_ADDRESS As XName = ns_Data.GetName("END_ADDRESS")
        Dim Data_SELLER_KEY As XName = ns_Data.GetName("SELLER_KEY")
        Dim Data_SELLER_NAME As XName = ns_Data.GetName("SELLER_NAME")
        Dim Data_BUYER_KEY As XName = ns_Data.GetName("BUYER_KEY")
        Dim Data_BUYER_TIN As XName = ns_Data.GetName("BUYER_TIN")
        Dim Data_BUYER_NAME As XName = ns_Data.GetName("BUYER_NAME")
        Dim Data_STATUS As XName = ns_Data.GetName("STATUS")
        Dim Data_FULL_AMOUNT As XName = ns_Data.GetName("FULL_AMOUNT")
        Dim Data_PAY As XName = ns_Data.GetName("PAY")
        Dim Data_CAR_NUMBER As XName = ns_Data.GetName("CAR_NUMBER")
        Dim Data_WAYBILL_NUMBER As XName = ns_Data.GetName("WAYBILL_NUMBER")
        Dim Data_BEGIN_DATE As XName = ns_Data.GetName("BEGIN_DATE")
        Dim Data_RSGE As XName = ns_Data.GetName("RSGE")
        Dim Data_STAT_RS As XName = ns_Data.GetName("STAT_RS")
        Dim Data_WAYBILL_LIST As XName = ns_Data.GetName("WAYBILL_LIST")

        Dim Data_row As XElement
        Dim XML_File As XElement

        ' This is the per-row template. New XElement makes a deep copy of it for each row, so
        ' every WAYBILL starts blank and the template itself is never filled.
        Dim Data_rowt As XElement = _
            <WAYBILL>
                <ID></ID>
                <END_ADDRESS></END_ADDRESS>
                <SELLER_KEY></SELLER_KEY>
                <SELLER_NAME></SELLER_NAME>
                <BUYER_KEY></BUYER_KEY>
                <BUYER_TIN></BUYER_TIN>
                <BUYER_NAME></BUYER_NAME>
                <STATUS></STATUS>
                <FULL_AMOUNT></FULL_AMOUNT>
                <PAY></PAY>
                <CAR_NUMBER></CAR_NUMBER>
                <WAYBILL_NUMBER></WAYBILL_NUMBER>
                <BEGIN_DATE></BEGIN_DATE>
                <RSGE></RSGE>
                <STAT_RS></STAT_RS>
            </WAYBILL>

        XML_File = _
            <WAYBILL_LIST><STATUS></STATUS><ERR_MSG></ERR_MSG></WAYBILL_LIST>

        ' err_status starts True and is cleared only after the loop finishes, so it stays True
        ' only when an exception reaches the outer Catch. A row that fails conversion is marked by
        ' its own STATUS of -1 instead.
        Dim err_status As Boolean = True
        ' get_dir answers "code|text". A negative code is a refused login, and its text goes to
        ' ERR_MSG; otherwise the text is the database folder used as the Data Source.
        Dim Params() As String = get_dir(su, sp).Split("|")
        If CInt(Params(0)) < 0 Then 'ავტორიზაციის შეცდომა
            XML_File.Elements("STATUS").Value = CType(CInt(Params(0)), String)
            XML_File.Elements("ERR_MSG").Value = Params(1)
            Return XElement_to_xmlNode1(XML_File)
        End If

        Dim strCom As Boolean = True
        Dim sql_add_where As String = ""
        ' With only a start day, both BETWEEN bounds are that day, so a single day matches. With
        ' no start day, sql_add_where stays empty and all dates are kept. The parts are written as
        ' FoxPro date(year,month,day), so the server culture's date format plays no part.
        If begin_date_s.HasValue Then
            Dim Begin_Date_1 As Date = CType(begin_date_s, Date)

            If begin_date_e.HasValue Then
                Dim Begin_Date_2 As Date = CType(begin_date_e, Date)
                sql_add_where = String.Format(" AND BETWEEN(date,date({0},{1},{2}),date({3},{4},{5})) ", Begin_Date_1.Year, Begin_Date_1.Month, Begin_Date_1.Day, Begin_Date_2.Year, Begin_Date_2.Month, Begin_Date_2.Day)
            Else
                sql_add_where = String.Format(" AND BETWEEN(date,date({0},{1},{2}),date({3},{4},{5})) ", Begin_Date_1.Year, Begin_Date_1.Month, Begin_Date_1.Day, Begin_Date_1.Year, Begin_Date_1.Month, Begin_Date_1.Day)
            End If

        End If
        If strCom Then
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & Params(1))
            Dim err_message As String = ""
            vfp_con.Open()
            Try
                dcD = New OleDbCommand("SET DELETED ON", vfp_con)
                dcD.ExecuteNonQuery()
                ' The inner union keeps waybills whose stat_rs is not negative and applies the day
                ' filter in both halves. Lines with raod of zero are dropped, and amounts are
                ' summed per key_zd, key_gm and key_mk. The sums are joined back to synotec for
                ' header fields, to momcod g for the seller name, and to momcod m plus region for
                ' the buyer. The buyer address becomes the region name, a dot and the trimmed
                ' misam, padded to 250. manq is joined optionally, so a missing car number gives
                ' an empty string.
                sql_txt = String.Format("SELECT z.*,g.name name_gm,m.name name_mk,m.key_kl,nvl(mn.nomeri,'') nomeri,m.misam FROM (SELECT x.*,y.key_mn,y.rsge,y.stat_rs,y.synotec_nom,y.date FROM (SELECT key_zd,key_gm,key_mk,SUM(tanxa_2) tanxa_2,SUM(tanxa) tanxa FROM (SELECT a.key_zd,a.key_gm,a.key_mk,b.tanxa_2*a.nsh1 tanxa_2,b.tanxa*a.nsh1 tanxa FROM (SELECT key_zd,key_gm,key_mk,01 nsh1 FROM synotec WHERE stat_rs>=0 AND INLIST(oper%10,1) {0} UNION ALL SELECT key_zd,key_mk key_gm,key_gm key_mk,01 nsh1 FROM synotec WHERE stat_rs>=0 AND INLIST(oper%10,4) {0}) a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE b.raod<>0) c GROUP BY key_zd,key_gm,key_mk ORDER BY key_zd,key_gm,key_mk) x INNER JOIN synotec y ON x.key_zd=y.key_zd) z INNER JOIN momcod g ON z.key_gm=g.key_m INNER JOIN (SELECT a.key_m,a.key_kl,a.name,PADR(IIF(NVL(b.key_rg,0)>0,ALLTRIM(b.name)+'. ','')+ALLT(a.misam),250,' ') misam FROM momcod a LEFT JOIN region b ON a.key_rg=b.key_rg) m ON z.key_mk=m.key_m LEFT JOIN manq mn ON z.key_mn=mn.key_mn", sql_add_where)
                ' The TIN clause is appended to the outer query and compares the trimmed key_kl
                ' exactly with ==. It is bound by position to the single ? added below. A blank
                ' buyer_tin adds neither the clause nor the parameter.
                If Trim(buyer_tin).Length > 0 Then sql_txt &= " WHERE ALLT(m.key_kl)==?"
                dt_t1 = New DataTable()
                daD = New OleDbDataAdapter(sql_txt, vfp_con)
                If Trim(buyer_tin).Length > 0 Then daD.SelectCommand.Parameters.AddWithValue("tin", Trim(buyer_tin))
                daD.Fill(dt_t1)
                Dim now_date As Date
                Dim full_amount As Decimal = 0
                For Each row As DataRow In dt_t1.Rows
                    Data_row = New XElement(Data_rowt)
                    ' Each WAYBILL is attached before it is filled, so a row that throws part-way
                    ' stays in the list with the fields set so far and STATUS -1.
                    XML_File.Add(Data_row)
                    Try
                        Data_row.Elements("ID").Value = CType(row("key_zd"), String)
                        Data_row.Elements("END_ADDRESS").Value = Trim(CType(row("misam"), String))
                        Data_row.Elements("SELLER_KEY").Value = CType(row("key_gm"), String)
                        Data_row.Elements("SELLER_NAME").Value = Trim(CType(row("name_gm"), String))
                        Data_row.Elements("BUYER_KEY").Value = CType(row("key_mk"), String)
                        Data_row.Elements("BUYER_TIN").Value = Trim(CType(row("key_kl"), String))
                        Data_row.Elements("BUYER_NAME").Value = Trim(CType(row("name_mk"), String))
                        ' STATUS 0 marks a row copied in full. The list's own STATUS is set
                        ' separately after the loop.
                        Data_row.Elements("STATUS").Value = CType(0, String)
                        ' Amounts are written with the "G" format and culture1, and BEGIN_DATE
                        ' uses yyyy-MM-dd rather than the dd.MM.yyyy of the class's other methods.
                        Data_row.Elements("FULL_AMOUNT").Value = CType(row("tanxa_2"), Decimal).ToString("G", culture1)
                        Data_row.Elements("PAY").Value = CType(row("tanxa"), Decimal).ToString("G", culture1)
                        Data_row.Elements("CAR_NUMBER").Value = Trim(CType(row("nomeri"), String))
                        Data_row.Elements("WAYBILL_NUMBER").Value = Trim(CType(row("synotec_nom"), String))
                        ' A DBNull or non-date value throws here, which leaves BEGIN_DATE, RSGE
                        ' and STAT_RS blank for this row.
                        now_date = CType(row("date"), Date)
                        Data_row.Elements("BEGIN_DATE").Value = now_date.ToString("yyyy-MM-dd")
                        Data_row.Elements("RSGE").Value = CType(row("rsge"), String)
                        Data_row.Elements("STAT_RS").Value = CType(row("stat_rs"), String)
                    Catch
                        Data_row.Elements("STATUS").Value = CType(-1, String)
                        err_message = "შეცდომა ჩანაწერში"
                        err_status = True
                    End Try
                Next
                err_status = False
            Catch ex As Exception
                err_message = ex.Message
                err_status = True
            Finally
                vfp_con.Close()
            End Try
            ' Elements("STATUS") on XML_File matches only the list's direct child, not the STATUS
            ' inside each WAYBILL.
            If err_status Then
                XML_File.Elements("STATUS").Value = CType(-10, String)
                XML_File.Elements("ERR_MSG").Value = err_message
            Else
                XML_File.Elements("STATUS").Value = CType(10, String)
            End If
        Else
            XML_File.Elements("STATUS").Value = CType(-11, String)
            XML_File.Elements("ERR_MSG").Value = "მიუთითე ობიექტის კოდი"
        End If

        Dim xmlNode As XmlNode
        xmlNode = XElement_to_xmlNode1(XML_File)
        Return xmlNode
    End Function

    ''' <summary>
    ''' Works like get_waybills, but each line's tanxa_2 has fasd times raod subtracted. Rows are
    ''' grouped by rsge, date, seller and buyer, so several waybills sharing these collapse into one
    ''' row whose ID and header fields come from the lowest key_zd.
    ''' </summary>
    <WebMethod()> _
    Public Function get_waybills2(ByVal su As String, ByVal sp As String, ByVal key_rl As Integer, ByVal zd_stat As String, ByVal dm_pir As String, ByVal buyer_tin As String, ByVal begin_date_s As Date?, ByVal begin_date_e As Date?) As XmlNode 'ზედნადებები
        Dim ns_Data As XNamespace = XNamespace.Get("")

        Dim Data_ As XName = ns_Data.GetName("WAYBILL")
        Dim Data_ID As XName = ns_Data.GetName("ID")
        Dim Data_END_ADDRESS As XName = ns_Data.GetName("END_ADDRESS")
        Dim Data_SELLER_KEY As XName = ns_Data.GetName("SELLER_KEY")
        Dim Data_SELLER_NAME As XName = ns_Data.GetName("SELLER_NAME")
        Dim Data_BUYER_KEY As XName = ns_Data.GetName("BUYER_KEY")
        Dim Data_BUYER_TIN As XName = ns_Data.GetName("BUYER_TIN")
        Dim Data_BUYER_NAME As XName = ns_Data.GetName("BUYER_NAME")
        Dim Data_STATUS As XName = ns_Data.GetName("STATUS")
        Dim Data_FULL_AMOUNT As XName = ns_Data.GetName("FULL_AMOUNT")
        Dim Data_PAY As XName = ns_Data.GetName("PAY")
        Dim Data_CAR_NUMBER As XName = ns_Data.GetName("CAR_NUMBER")
        Dim Data_WAYBILL_NUMBER As XName = ns_Data.GetName("WAYBILL_NUMBER")
        Dim Data_BEGIN_DATE As XName = ns_Data.GetName("BEGIN_DATE")
        Dim Data_RSGE As XName = ns_Data.GetName("RSGE")
        Dim Data_STAT_RS As XName = ns_Data.GetName("STAT_RS")
        Dim Data_WAYBILL_LIST As XName = ns_Data.GetName("WAYBILL_LIST")

        Dim Data_row As XElement
        Dim XML_File As XElement

        Dim sql0_p1 As String = ""
        Dim sql0_p2 As String = ""
        Dim sql0_p3 As String = ""
        Dim st_vals() As String
        ' A zd_stat holding a comparison becomes one parameter. For ">=2", TrimStart strips the
        ' leading comparison characters and spaces, leaving "2", and the removed prefix ">=" gives
        ' " stat_rs>=? AND ". Any other text is read as a comma list, so "1,4" gives values 1 and
        ' 4 and " INLIST(stat_rs%10,?,?) AND ".
        If zd_stat.Contains("<") Or zd_stat.Contains("=") Or zd_stat.Contains(">") Then
            st_vals = {zd_stat.TrimStart("<=> ".ToCharArray)}
            sql0_p3 = String.Format(" stat_rs{0}? AND ", zd_stat.Substring(0, zd_stat.Length - st_vals(0).Length))
        Else
            st_vals = zd_stat.Split(",")
            sql0_p3 = String.Format(" INLIST(stat_rs%10,{0}) AND ", String.Join(",", st_vals.Select(Function(x) "?")))
        End If
        ' With key_rl 5, the first union half gets " key_gm=5 AND " and the swapped second half
        ' gets " key_mk=5 AND ", so after the swap the outlet is the seller in both halves. A
        ' key_rl of zero or less leaves both empty and keeps every outlet.
        If key_rl > 0 Then
            sql0_p1 = String.Format(" key_gm={0} AND ", CType(key_rl, String))
            sql0_p2 = String.Format(" key_mk={0} AND ", CType(key_rl, String))
        End If

        Dim Data_rowt As XElement = _
            <WAYBILL>
                <ID></ID>
                <END_ADDRESS></END_ADDRESS>
                <SELLER_KEY></SELLER_KEY>
                <SELLER_NAME></SELLER_NAME>
                <BUYER_KEY></BUYER_KEY>
                <BUYER_TIN></BUYER_TIN>
                <BUYER_NAME></BUYER_NAME>
                <STATUS></STATUS>
                <FULL_AMOUNT></FULL_AMOUNT>
                <PAY></PAY>
                <CAR_NUMBER></CAR_NUMBER>
                <WAYBILL_NUMBER></WAYBILL_NUMBER>
                <BEGIN_DATE></BEGIN_DATE>
                <RSGE></RSGE>
                <STAT_RS></STAT_RS>
            </WAYBILL>

        XML_File = _
            <WAYBILL_LIST><STATUS></STATUS><ERR_MSG></ERR_MSG></WAYBILL_LIST>

        Dim err_status As Boolean = True
        Dim Params() As String = get_dir(su, sp).Split("|")
        If CInt(Params(0)) < 0 Then
            XML_File.Elements("STATUS").Value = CType(CInt(Params(0)), String)
            XML_File.Elements("ERR_MSG").Value = Params(1)
            Return XElement_to_xmlNode1(XML_File)
        End If

        Dim strCom As Boolean = True
        Dim sql_add_where As String = ""

        If begin_date_s.HasValue Then
            Dim Begin_Date_1 As Date = CType(begin_date_s, Date)

            If begin_date_e.HasValue Then
                Dim Begin_Date_2 As Date = CType(begin_date_e, Date)
                sql_add_where = String.Format(" AND BETWEEN(date,date({0},{1},{2}),date({3},{4},{5})) ", Begin_Date_1.Year, Begin_Date_1.Month, Begin_Date_1.Day, Begin_Date_2.Year, Begin_Date_2.Month, Begin_Date_2.Day)
            Else
                sql_add_where = String.Format(" AND BETWEEN(date,date({0},{1},{2}),date({3},{4},{5})) ", Begin_Date_1.Year, Begin_Date_1.Month, Begin_Date_1.Day, Begin_Date_1.Year, Begin_Date_1.Month, Begin_Date_1.Day)
            End If

        End If

        ' A non-blank dm_pir becomes a WHERE on the join of the union with qseli, so it can use
        ' the columns of aliases a and b there. It is inserted as text and does not add to the
        ' bound parameters.
        If dm_pir.Trim.Length > 0 Then
            dm_pir = String.Format(" WHERE {0}", dm_pir)
        End If

        If strCom Then 'შემოწმდეს ობიექტის კოდი
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & Params(1))
            Dim err_message As String = ""
            vfp_con.Open()
            Try
                dcD = New OleDbCommand("SET DELETED ON", vfp_con)
                dcD.ExecuteNonQuery()
                ' In each union half, the pieces appear in this order: sql0_p3, the outlet
                ' condition, the oper test, then the day filter. Unlike get_waybills, lines with
                ' raod of zero are kept unless dm_pir excludes them.
                sql_txt = String.Format("SELECT z.*,g.name name_gm,m.name name_mk,m.key_kl,NVL(mn.nomeri,'') nomeri,m.misam FROM (SELECT x.*,y.key_mn,y.rsge,y.stat_rs,y.synotec_nom,y.date FROM (SELECT MIN(key_zd) key_zd,rsge,date,key_gm,key_mk,SUM(tanxa_2) tanxa_2,SUM(tanxa) tanxa FROM (SELECT a.key_zd,a.date,a.rsge,a.key_gm,a.key_mk,(b.tanxa_2-b.fasd*b.raod)*a.nsh1 tanxa_2,b.tanxa*a.nsh1 tanxa FROM (SELECT key_zd,date,rsge,key_gm,key_mk,01 nsh1 FROM synotec WHERE {1}{2} INLIST(oper%10,1) {0} UNION ALL SELECT key_zd,date,rsge,key_mk key_gm,key_gm key_mk,01 nsh1 FROM synotec WHERE {1}{3} INLIST(oper%10,4) {0}) a INNER JOIN qseli b ON a.key_zd=b.key_zd {4}) c GROUP BY rsge,date,key_gm,key_mk ORDER BY rsge,date,key_gm,key_mk) x INNER JOIN synotec y ON x.key_zd=y.key_zd) z INNER JOIN momcod g ON z.key_gm=g.key_m INNER JOIN (SELECT a.key_m,a.key_kl,a.name,PADR(IIF(NVL(b.key_rg,0)>0,ALLTRIM(b.name)+'. ','')+ALLT(a.misam),250,' ') misam FROM momcod a LEFT JOIN region b ON a.key_rg=b.key_rg) m ON z.key_mk=m.key_m LEFT JOIN manq mn ON z.key_mn=mn.key_mn", sql_add_where, sql0_p3, sql0_p1, sql0_p2, dm_pir)
                If Trim(buyer_tin).Length > 0 Then sql_txt &= " WHERE ALLT(m.key_kl)==?"
                dt_t1 = New DataTable()
                daD = New OleDbDataAdapter(sql_txt, vfp_con)
                ' OLE DB binds ? by position. The status placeholders appear once in each union
                ' half, so the values are added twice in order, and the TIN comes last because its
                ' clause ends the query. For example, "1,4" with a TIN binds 1, 4, 1, 4 and then
                ' the TIN. CDec throws on a non-numeric or empty value, and the outer Catch turns
                ' that into STATUS -10.
                For Each st_v In st_vals.Concat(st_vals)
                    daD.SelectCommand.Parameters.AddWithValue("st", CDec(st_v))
                Next
                If Trim(buyer_tin).Length > 0 Then daD.SelectCommand.Parameters.AddWithValue("tin", Trim(buyer_tin))
                daD.Fill(dt_t1)

                Dim now_date As Date
                Dim full_amount As Decimal = 0
                For Each row As DataRow In dt_t1.Rows
                    Data_row = New XElement(Data_rowt)
                    XML_File.Add(Data_row)
                    Try
                        Data_row.Elements("ID").Value = CType(row("key_zd"), String)
                        Data_row.Elements("END_ADDRESS").Value = Trim(CType(row("misam"), String))
                        Data_row.Elements("SELLER_KEY").Value = CType(row("key_gm"), String)
                        Data_row.Elements("SELLER_NAME").Value = Trim(CType(row("name_gm"), String))
                        Data_row.Elements("BUYER_KEY").Value = CType(row("key_mk"), String)
                        Data_row.Elements("BUYER_TIN").Value = Trim(CType(row("key_kl"), String))
                        Data_row.Elements("BUYER_NAME").Value = Trim(CType(row("name_mk"), String))
                        Data_row.Elements("STATUS").Value = CType(0, String)
                        Data_row.Elements("FULL_AMOUNT").Value = CType(row("tanxa_2"), Decimal).ToString("G", culture1)
                        Data_row.Elements("PAY").Value = CType(row("tanxa"), Decimal).ToString("G", culture1)
                        Data_row.Elements("CAR_NUMBER").Value = Trim(CType(row("nomeri"), String))
                        Data_row.Elements("WAYBILL_NUMBER").Value = Trim(CType(row("synotec_nom"), String))
                        now_date = CType(row("date"), Date)
                        Data_row.Elements("BEGIN_DATE").Value = now_date.ToString("yyyy-MM-dd")
                        Data_row.Elements("RSGE").Value = CType(row("rsge"), String)
                        Data_row.Elements("STAT_RS").Value = CType(row("stat_rs"), String)
                    Catch
                        Data_row.Elements("STATUS").Value = CType(-1, String)
                        err_message = "შეცდომა ჩანაწერში"
                        err_status = True
                    End Try
                Next
                err_status = False
            Catch ex As Exception
                err_message = ex.Message
                err_status = True
            Finally
                vfp_con.Close()
            End Try
            ' The reply gets -10 with the exception text only when the setup, the query or the
            ' fill threw; otherwise it gets 10.
            If err_status Then
                XML_File.Elements("STATUS").Value = CType(-10, String)
                XML_File.Elements("ERR_MSG").Value = err_message
            Else
                XML_File.Elements("STATUS").Value = CType(10, String)
            End If
        Else
            XML_File.Elements("STATUS").Value = CType(-11, String)
            XML_File.Elements("ERR_MSG").Value = "მიუთითე ობიექტის კოდი"
        End If

        Dim xmlNode As XmlNode
        xmlNode = XElement_to_xmlNode1(XML_File)
        Return xmlNode
    End Function
End Class
