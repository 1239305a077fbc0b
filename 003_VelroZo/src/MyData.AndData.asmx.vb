' Answers a web-service call with one XML document for a single distributor, chosen by key_rl,
' read from a Visual FoxPro data source over OleDb. The credentials passed in first pick the data
' folder through get_dir; then one query loads the distributor row. Optional sections follow, each
' chosen by a bit of flg_cham1: client balances, two stock lists, products, and three reference
' lists. Each section runs one query into its own table in a DataSet and copies an XML template
' per row into a fixed container element. vfp_con, dcD, daD, sql_txt and culture1 are not locals
' here, so their state lives beyond one call.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Xml.XPath
Imports System.Xml
Imports System.Xml.Linq
Imports System.Linq
Imports MySql.Data.MySqlClient.MySqlConnection
Imports IniReader
Imports VelroZo.Util
Imports VelroZo.BasicMethods
Imports VelroZo.ConnectionModule
Imports MySql.Data.Types


Partial Public Class MyData
    Inherits System.Web.Services.WebService

#Region "Cursors Data"

    ''' <summary>
    ''' Builds the BRUNVA reply, whose STATUS is 1 on success or a negative code with ERR_MSG. The
    ''' codes are the negative value returned by get_dir, -11 for a key_rl that is not positive, -15
    ''' for an unknown key_rl, -16 when the distributor query does not return exactly one row, and
    ''' -10 for any exception. The section queries all read fields of the distributor row, so that
    ''' row must load before any section runs.
    ''' </summary>
    <WebMethod()>
    Function Get_And_Data(rs_us As String, rs_ps As String, key_rl As Integer, flg_cham1 As Integer) As XmlNode

        Dim userdata() As String

        Dim dattaS As New DataTable

        Dim flgs As String

        ' Writes flg_cham1 as binary, padded on the left to eight digits, so character 1 is bit
        ' 128 and character 8 is bit 1. For example, 5 becomes "00000101". A value above 255 gives
        ' a longer string, and Mid then reads its leading eight characters, which moves every
        ' flag. A negative value gives 32 ones, so all eight read as "1".
        flgs = Convert.ToString(flg_cham1, 2).PadLeft(8, "0")

        Dim flgi As Boolean = IIf(Mid(flgs, 1, 1) = "1", True, False)
        Dim flgt As Boolean = IIf(Mid(flgs, 2, 1) = "1", True, False)
        Dim flgd As Boolean = IIf(Mid(flgs, 3, 1) = "1", True, False)
        Dim flge As Boolean = IIf(Mid(flgs, 4, 1) = "1", True, False)
        Dim flgu As Boolean = IIf(Mid(flgs, 5, 1) = "1", True, False)
        Dim flgk As Boolean = IIf(Mid(flgs, 6, 1) = "1", True, False)
        Dim flgz As Boolean = IIf(Mid(flgs, 7, 1) = "1", True, False)
        Dim flgp As Boolean = IIf(Mid(flgs, 8, 1) = "1", True, False)

        ' The flags are inverted, so a set bit leaves its section out and 0 asks for everything.
        ' For 5, bits 4 and 1 are set, so flgk and flgp end False (no GD_PJ, no M_KT) and the
        ' other six sections are produced.
        flgi = Not flgi
        flgt = Not flgt
        flgd = Not flgd
        flge = Not flge
        flgu = Not flgu
        flgk = Not flgk
        flgz = Not flgz
        flgp = Not flgp

        ' Reply skeleton. Each section below appends child elements into its own container, and
        ' STATUS and ERR_MSG are filled at the end or on an early failure.
        Dim root = <BRUNVA>
                       <STATUS></STATUS>
                       <ERR_MSG></ERR_MSG>
                       <DISTRIBS></DISTRIBS>
                       <KLIENTS></KLIENTS>
                       <KL_VALI></KL_VALI>
                       <DS_NASHTI></DS_NASHTI>
                       <SK_NASHTI></SK_NASHTI>
                       <GOODS></GOODS>
                       <GD_PJ></GD_PJ>
                       <GD_DG></GD_DG>
                       <M_KT></M_KT>
                       <SIA></SIA>
                   </BRUNVA>

        Dim root0 = <MIMD>
                        <date></date>
                        <key_zd></key_zd>
                        <key_dg></key_dg>
                        <promo></promo>
                        <key_rl></key_rl>
                        <key_m></key_m>
                        <tanxa_2></tanxa_2>
                        <tanxa></tanxa>
                        <stat_rs></stat_rs>
                        <rsge></rsge>
                        <zd_tp1></zd_tp1>
                        <key_kl></key_kl>
                        <name></name>
                        <misam></misam>
                        <city></city>
                        <kat2></kat2>
                        <STATUS>1</STATUS>
                    </MIMD>

        ' Template for one client in KLIENTS. The loop copies it with New XElement, so each client
        ' gets its own element and the template itself stays empty.
        Dim root1 = <Klient>
                        <ID></ID>
                        <kat2></kat2>
                        <nm></nm>
                        <nm2></nm2>
                        <mis></mis>
                        <k_rg></k_rg>
                        <k_rl></k_rl>
                        <k_kl></k_kl>
                        <m_t></m_t>
                        <s_t></s_t>
                        <fsd></fsd>
                    </Klient>

        ' Template for one balance row in KL_VALI: the client key, the key_dg group and the
        ' amount.
        Dim root2 = <Klient>
                        <ID></ID>
                        <k_dg></k_dg>
                        <vl1></vl1>
                    </Klient>

        Dim root3 = <goods>
                        <key_chq></key_chq>
                        <key_zd></key_zd>
                        <key_p></key_p>
                        <prise1></prise1>
                        <prise2></prise2>
                        <raod></raod>
                        <tanxa_2></tanxa_2>
                        <rsge></rsge>
                        <STATUS></STATUS>
                    </goods>

        ' Template for the single distributor element in DISTRIBS. Its *2 fields hold a second
        ' md/mn pair, which mirrors the first when key_tp is 1.
        Dim root4 = <Dist>
                        <key_tp></key_tp>
                        <name></name>
                        <date></date>
                        <key_md></key_md>
                        <key_mn></key_mn>
                        <nomeri></nomeri>
                        <name_md></name_md>
                        <synotec_nom></synotec_nom>
                        <rsge></rsge>
                        <key_md2></key_md2>
                        <key_mn2></key_mn2>
                        <nomeri2></nomeri2>
                        <name_md2></name_md2>
                        <misam></misam>
                        <avt_gad></avt_gad>
                        <dabr_shenax></dabr_shenax>
                        <obieqt></obieqt>
                        <datv_viz></datv_viz>
                        <key_dtp></key_dtp>
                        <k_rg></k_rg>
                        <fasd_neb></fasd_neb>
                        <nash_knt></nash_knt>
                        <gad_neb></gad_neb>
                        <upd_ws></upd_ws>
                        <day_rd1></day_rd1>
                        <key_sk></key_sk>
                    </Dist>

        ' Template shared by DS_NASHTI and SK_NASHTI rows: product key, prices, k_prise and
        ' quantity.
        Dim root5 = <nsh>
                        <ID></ID>
                        <pr1></pr1>
                        <pr2></pr2>
                        <k_p></k_p>
                        <rd></rd>
                    </nsh>

        ' Template for one product in GOODS.
        Dim root6 = <gds>
                        <ID></ID>
                        <pr1></pr1>
                        <pr2></pr2>
                        <k_p></k_p>
                        <b_k></b_k>
                        <nm></nm>
                        <e_k></e_k>
                        <ert></ert>
                        <dgg></dgg>
                        <kdg></kdg>
                        <kpj></kpj>
                        <con></con>
                        <kt></kt>
                    </gds>

        Dim root7 = <gpj>
                        <ID></ID>
                        <nm></nm>
                    </gpj>

        Dim root8 = <gdg>
                        <ID></ID>
                        <nm></nm>
                    </gdg>

        Dim root9 = <mkt>
                        <ID></ID>
                        <nm></nm>
                        <ne></ne>
                    </mkt>

        Dim root10 = <synotec>
                         <ID></ID>
                         <opk></opk>
                         <dt></dt>
                         <krl></krl>
                         <kmk></kmk>
                         <kdg></kdg>
                         <rs></rs>
                         <srs></srs>
                         <gds></gds>
                     </synotec>

        Dim root11 = <gd>
                         <ID></ID>
                         <kp></kp>
                         <pr2></pr2>
                         <rd></rd>
                         <tx2></tx2>
                         <tnx></tnx>
                         <rs></rs>
                     </gd>


        ' Stays True unless the whole distributor branch finishes. The check after the Try relies
        ' on this, so an exception part-way through leaves it True and leads to status -10.
        ' Elements already appended before the exception stay in the reply.
        Dim mychn As Boolean = True

        ' get_dir returns a "|"-separated string. A negative first part is an error code with the
        ' message in the second part; otherwise the second part is used below as the FoxPro data
        ' source path.
        userdata = get_dir(rs_us, rs_ps).Split("|")

        If CInt(userdata(0)) < 0 Then
            root.<STATUS>.Value = CInt(userdata(0))
            root.<ERR_MSG>.Value = userdata(1)
        ElseIf key_rl > 0 Then
            ' Receives one named table per section. The table names differ, so no Fill adds rows
            ' to another section's table.
            Dim datta As New DataSet()

            ' The data source path comes from the credential lookup, so each set of credentials
            ' reads its own FoxPro folder.
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & userdata(1))
            Dim ers As String = ""

            ' Open sits outside the Try, so a failure to connect is not turned into status -10 by
            ' the Catch below.
            vfp_con.Open()

            Dim kokod As String = ""

            Try
                ' SET DELETED ON is the FoxPro setting that hides rows marked deleted from every
                ' later query on this connection. It must run before the queries below.
                dcD = New OleDbCommand("SET DELETED ON", vfp_con)
                dcD.ExecuteNonQuery()

                ' ExecuteScalar returns Nothing when momcod has no row for key_rl, and that case
                ' ends with status -15. The key_tp value also chooses between the two distributor
                ' queries and gates the DS_NASHTI section.
                dcD = New OleDbCommand("SELECT key_tp FROM momcod WHERE key_m=" & key_rl, vfp_con)
                Dim key_tp = dcD.ExecuteScalar()

                If key_tp IsNot Nothing Then

                    ' For key_tp 1, the row comes from gzis. The inner query takes, for each date,
                    ' the largest rsge among this distributor's rows with stat_rs 1 and rsge above
                    ' 0. It then keeps the latest date. For example, if one date has rsge 7 and a
                    ' later date has 9, rsge 9 is chosen. The gzis rows with that rsge are joined
                    ' back and then to momcod, manq and tanamsh. If more than one gzis row
                    ' matches, the row count check gives -16.
                    If key_tp = 1 Then
                        sql_txt = String.Format("SELECT a.*,NVL(b.nomeri,'') nomeri,NVL(c.name,'') name_md " _
                                                & "FROM (SELECT a.*,b.name,b.city,b.misam,b.avt_gad,b.dabr_shenax,b.obieqt" _
                                                & ",b.datv_viz,b.key_dtp,b.k_rg,b.fasd_neb,b.nash_knt,b.gad_neb,b.upd_ws" _
                                                & ",b.calke,b.day_rd1,b.key_sk " _
                                                & "FROM (SELECT a.key_rl,a.key_mn,a.key_md" _
                                                & ",a.date,a.synotec_nom,a.rsge FROM gzis a INNER JOIN (SELECT TOP 1 * " _
                                                & "FROM (SELECT date,MAX(rsge) rsge FROM gzis" _
                                                & " WHERE key_rl={0} AND stat_rs=1 AND rsge>0 GROUP BY date" _
                                                & " ORDER BY date) a ORDER BY date desc) b ON a.rsge=b.rsge) a" _
                                                & " INNER JOIN momcod b ON a.key_rl=b.key_m) a" _
                                                & " LEFT JOIN manq b ON a.key_mn=b.key_mn" _
                                                & " LEFT JOIN tanamsh c ON a.key_md=c.key_t", key_rl)
                    Else
                        ' For any other key_tp, the row comes straight from momcod, with today's
                        ' DATE() as its date and both md/mn pairs resolved. NVL turns missing
                        ' joins into empty strings so the Trim calls below get text.
                        sql_txt = String.Format("SELECT DATE() date,a.key_md,a.key_md2,a.key_mn,a.key_mn2,a.name" _
                                 & ",a.city,a.misam,a.avt_gad,a.dabr_shenax,a.obieqt" _
                                 & ",a.datv_viz,a.key_dtp,a.k_rg,a.fasd_neb,a.nash_knt,a.gad_neb,a.upd_ws" _
                                 & ",a.calke,a.day_rd1,a.key_sk" _
                                 & ",NVL(d.nomeri,'') nomeri,NVL(e.nomeri,'') nomeri2" _
                                 & ",NVL(b.name,'') name_md,NVL(c.name,'') name_md2" _
                                 & " FROM momcod a LEFT JOIN tanamsh b ON a.key_md=b.key_t" _
                                 & " LEFT JOIN tanamsh c ON a.key_md2=c.key_t" _
                                 & " LEFT JOIN manq d ON a.key_mn=d.key_mn" _
                                 & " LEFT JOIN manq e ON a.key_mn2=e.key_mn" _
                                 & " WHERE a.key_m={0}", key_rl)
                    End If

                    daD = New OleDbDataAdapter(sql_txt, vfp_con)
                    daD.Fill(dattaS)

                    ' Zero or several rows both count as not found. Exit Try skips every section,
                    ' but Finally still closes the connection. Because STATUS is set here, the
                    ' check after the Try keeps -16 instead of writing -10.
                    If dattaS.Rows.Count <> 1 Then
                        mychn = True
                        root.<STATUS>.Value = -16
                        root.<ERR_MSG>.Value = "დისტრიბუტორი არ მოიძებნა"
                        Exit Try
                    End If

                    ' Later queries use this row: day_rd1 sets the client date window and key_sk
                    ' names the stock source for SK_NASHTI.
                    Dim irow As DataRow = dattaS.Rows(0)

                    ' The copy is attached before its fields are filled. The fields are set on
                    ' that attached copy, so the values appear in the reply.
                    Dim strs = New XElement(root4)
                    root.Element("DISTRIBS").Add(strs)

                    strs.<key_tp>.Value = key_tp
                    strs.<name>.Value = Trim(irow("name"))
                    strs.<date>.Value = Trim(irow("date"))
                    strs.<key_md>.Value = irow("key_md")
                    strs.<key_mn>.Value = irow("key_mn")
                    strs.<nomeri>.Value = Trim(irow("nomeri"))
                    strs.<name_md>.Value = Trim(irow("name_md"))

                    ' For key_tp 1, no second pair was queried, so the *2 fields repeat the first
                    ' pair. Other types have no synotec_nom or rsge, so they send "" and 0.
                    If key_tp = 1 Then
                        strs.<synotec_nom>.Value = Trim(irow("synotec_nom"))
                        strs.<rsge>.Value = irow("rsge")
                        strs.<key_md2>.Value = irow("key_md")
                        strs.<key_mn2>.Value = irow("key_mn")
                        strs.<nomeri2>.Value = Trim(irow("nomeri"))
                        strs.<name_md2>.Value = Trim(irow("name_md"))
                    Else
                        strs.<synotec_nom>.Value = ""
                        strs.<rsge>.Value = 0
                        strs.<key_md2>.Value = irow("key_md2")
                        strs.<key_mn2>.Value = irow("key_mn2")
                        strs.<nomeri2>.Value = Trim(irow("nomeri2"))
                        strs.<name_md2>.Value = Trim(irow("name_md2"))
                    End If

                    ' Puts the city in front of the address only when city has text. For example,
                    ' city "A" and misam "B" give "A. B", and an empty city gives just "B".
                    strs.<misam>.Value = IIf(Trim(irow("city")).Length = 0, "", Trim(irow("city")) & ". ") & irow("misam")
                    strs.<avt_gad>.Value = irow("avt_gad")
                    strs.<dabr_shenax>.Value = irow("dabr_shenax")
                    strs.<obieqt>.Value = irow("obieqt")
                    strs.<datv_viz>.Value = irow("datv_viz")

                    strs.<key_dtp>.Value = irow("key_dtp")
                    strs.<k_rg>.Value = irow("k_rg")

                    strs.<fasd_neb>.Value = irow("fasd_neb")
                    strs.<nash_knt>.Value = irow("nash_knt")
                    strs.<gad_neb>.Value = irow("gad_neb")

                    strs.<upd_ws>.Value = irow("upd_ws")

                    strs.<day_rd1>.Value = irow("day_rd1")

                    ' One query feeds two sections. KL_VALI is filled whenever this block runs,
                    ' while KLIENTS needs flgi, so flgt alone returns balances without client
                    ' details.
                    If flgi Or flgt Then
                        ' The balance per client and key_dg is summed from synotec joined to
                        ' qseli. Operations with oper ending in 1 add tanxa_2 - fasd*raod - tanxa
                        ' to key_mk, and those ending in 4 add the negated amount to key_gm. A
                        ' key_dg below 1 is counted as 1. When calke is 0, the query spans every
                        ' momcod distributor with kat1 5 or 6 and calke 0. It keeps a client group
                        ' only when MAX(key_rl) equals this distributor, meaning at least one of
                        ' the group's operations involved it.
                        If irow("calke") = 0 Then
                            sql_txt = String.Format("SELECT b.key_rl,a.key_m,a.key_dg,a.tanxa vali,b.name name_m,b.misam" _
                                                         & ",b.key_rg,b.key_kl,b.mobtel mobile,b.saxltel tel2,b.kat2,NVL(c.fasd,0) fasd" _
                                                         & ",NVL(c.name,'') name_kl FROM (SELECT key_m,key_dg,MAX(date) date" _
                                                         & ",SUM(tanxa) tanxa,MAX(key_rl) key_rl FROM (SELECT IIF(a.key_gm={0},a.key_gm,a.key_gm*0) key_rl" _
                                                         & ",IIF(a.key_dg<1,a.key_dg*0+1,a.key_dg) key_dg,a.key_mk key_m,a.date" _
                                                         & ",b.tanxa_2-b.fasd*b.raod-b.tanxa tanxa" _
                                                         & " FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd" _
                                                         & " WHERE a.stat_rs>=0 AND a.oper%10=1" _
                                                         & " AND a.key_gm IN (SELECT key_m FROM momcod WHERE INLIST(kat1,5,6) AND calke=0) UNION ALL" _
                                                         & " SELECT IIF(a.key_mk={0},a.key_mk,a.key_gm*0) key_rl,IIF(a.key_dg<1,a.key_dg*0+1,a.key_dg) key_dg,a.key_gm key_m,a.date" _
                                                         & ",b.fasd*b.raod-b.tanxa_2+b.tanxa tanxa" _
                                                         & " FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd" _
                                                         & " WHERE a.stat_rs>=0 AND a.oper%10=4" _
                                                         & " AND a.key_mk IN (SELECT key_m FROM momcod WHERE INLIST(kat1,5,6) AND calke=0)) x" _
                                                         & " GROUP BY key_m,key_dg ORDER BY key_m,key_dg) a" _
                                                         & " INNER JOIN momcod b ON a.key_m=b.key_m" _
                                                         & " LEFT JOIN klients c ON ALLTRIM(b.key_kl)==ALLTRIM(c.key_kl)" _
                                                         & " WHERE (a.date>=(DATE()-{1}) OR (a.date<(DATE()-{1}) AND ABS(a.tanxa)>=0.05)) AND a.key_rl={0}" _
                                                         & " ORDER BY a.key_m,a.date DESC", key_rl, irow("day_rd1"))
                        Else
                            ' When calke is not 0, only this distributor's own operations count:
                            ' oper 1 with it as key_gm and oper 4 with it as key_mk. So no key_rl
                            ' column or filter is needed. Both variants keep a group if it moved
                            ' within the last day_rd1 days, or if it is older with an absolute
                            ' balance of at least 0.05.
                            sql_txt = String.Format("SELECT b.key_rl,a.key_m,a.key_dg,a.tanxa vali,b.name name_m,b.misam" _
                                                         & ",b.key_rg,b.key_kl,b.mobtel mobile,b.saxltel tel2,b.kat2,NVL(c.fasd,0) fasd" _
                                                         & ",NVL(c.name,'') name_kl FROM (SELECT key_m,key_dg,MAX(date) date" _
                                                         & ",SUM(tanxa) tanxa FROM (SELECT IIF(a.key_dg<1,a.key_dg*0+1,a.key_dg) key_dg,a.key_mk key_m,a.date" _
                                                         & ",b.tanxa_2-b.fasd*b.raod-b.tanxa tanxa" _
                                                         & " FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd" _
                                                         & " WHERE a.stat_rs>=0 AND a.oper%10=1" _
                                                         & " AND a.key_gm={0} UNION ALL" _
                                                         & " SELECT IIF(a.key_dg<1,a.key_dg*0+1,a.key_dg) key_dg,a.key_gm key_m,a.date" _
                                                         & ",b.fasd*b.raod-b.tanxa_2+b.tanxa tanxa" _
                                                         & " FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd" _
                                                         & " WHERE a.stat_rs>=0 AND a.oper%10=4" _
                                                         & " AND a.key_mk={0}) x" _
                                                         & " GROUP BY key_m,key_dg ORDER BY key_m,key_dg) a" _
                                                         & " INNER JOIN momcod b ON a.key_m=b.key_m" _
                                                         & " LEFT JOIN klients c ON ALLTRIM(b.key_kl)==ALLTRIM(c.key_kl)" _
                                                         & " WHERE a.date>=(DATE()-{1}) OR (a.date<(DATE()-{1}) AND ABS(a.tanxa)>=0.05)" _
                                                         & " ORDER BY a.key_m,a.date DESC", key_rl, irow("day_rd1"))
                        End If

                        daD = New OleDbDataAdapter(sql_txt, vfp_con)
                        daD.Fill(datta, "klients")

                        ' Rows arrive ordered by key_m, and a client with several key_dg groups
                        ' gives several adjacent rows.
                        If datta.Tables("klients").Rows.Count > 0 Then
                            Dim prevkey As Integer = -1
                            For Each rowK As DataRow In datta.Tables("klients").Rows

                                ' prevkey is set only inside this block, so it relies on the key_m
                                ' ordering to emit one Klient per client. It starts at -1, so the
                                ' first row always opens a client.
                                If prevkey <> rowK("key_m") And flgi = True Then

                                    prevkey = rowK("key_m")
                                    Dim strsK = New XElement(root1)
                                    root.Element("KLIENTS").Add(strsK)

                                    strsK.<ID>.Value = rowK("key_m")

                                    strsK.<kat2>.Value = rowK("kat2")
                                    strsK.<k_rl>.Value = rowK("key_rl")
                                    strsK.<fsd>.Value = rowK("fasd")
                                    strsK.<k_rg>.Value = rowK("key_rg")
                                    strsK.<k_rg>.Value = rowK("key_rg")
                                    strsK.<k_rg>.Value = rowK("key_rg")
                                    strsK.<nm>.Value = Trim(rowK("name_m"))
                                    strsK.<nm2>.Value = Trim(rowK("name_kl"))
                                    strsK.<k_kl>.Value = Trim(rowK("key_kl"))
                                    strsK.<mis>.Value = Trim(rowK("misam"))

                                    strsK.<m_t>.Value = Trim(rowK("mobile"))
                                    strsK.<s_t>.Value = Trim(rowK("tel2"))
                                End If

                                ' Near-zero balances are left out, so a row kept by the SQL filter
                                ' can still produce no KL_VALI entry. For example, a balance of
                                ' 0.008 inside the date window is dropped here.
                                If Math.Abs(rowK("vali")) > 0.01 Then
                                    Dim strs1 = New XElement(root2)
                                    root.Element("KL_VALI").Add(strs1)
                                    strs1.<ID>.Value = rowK("key_m")
                                    strs1.<vl1>.Value = rowK("vali")
                                    strs1.<k_dg>.Value = rowK("key_dg")
                                End If
                            Next
                        End If
                    End If

                    ' The stock list for a distributor exists only for key_tp 1. Quantities with
                    ' this distributor as key_mk count as incoming and those with it as key_gm as
                    ' outgoing, and prise1 is the quantity-weighted average. For example, +10 at
                    ' 2.00, +10 at 3.00 and -5 at 3.00 give tanxa1 35 and raod 15, so prise1 is
                    ' about 2.333. The raod>0 filter sits in the inner query, so the division
                    ' never sees zero.
                    If key_tp = 1 And flgd Then
                        sql_txt = String.Format("SELECT key_p,tanxa1/raod prise1,prise2,k_prise,raod" _
                                                & " FROM (SELECT a.*,b.prise2,b.k_prise" _
                                                & " FROM (SELECT key_p,SUM(prise1*raod) tanxa1,SUM(raod) raod" _
                                                & " FROM (SELECT b.key_p,b.prise1,b.raod" _
                                                & " FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd" _
                                                & " WHERE a.stat_rs>=0 AND a.key_mk={0} UNION ALL" _
                                                & " SELECT b.key_p,b.prise1,-b.raod raod" _
                                                & " FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd" _
                                                & " WHERE a.stat_rs>=0 AND a.key_gm={0}) c" _
                                                & " GROUP BY key_p ORDER BY key_p) a" _
                                                & " INNER JOIN produqti b ON a.key_p=b.key_p" _
                                                & " WHERE a.key_p>0 AND a.raod>0 AND !b.ak_ktg AND b.ktg<2) a", key_rl)

                        daD = New OleDbDataAdapter(sql_txt, vfp_con)
                        daD.Fill(datta, "nashti")

                        If datta.Tables("nashti").Rows.Count > 0 Then
                            For Each rowN As DataRow In datta.Tables("nashti").Rows
                                Dim strsN = New XElement(root5)
                                root.Element("DS_NASHTI").Add(strsN)

                                strsN.<ID>.Value = rowN("key_p")
                                ' Decimals are written with the "G" format under culture1, so the
                                ' numeric text follows that culture rather than the request
                                ' thread's.
                                strsN.<pr1>.Value = CType(rowN("prise1"), Decimal).ToString("G", culture1)
                                strsN.<pr2>.Value = CType(rowN("prise2"), Decimal).ToString("G", culture1)
                                strsN.<k_p>.Value = CType(rowN("k_prise"), Decimal).ToString("G", culture1)
                                strsN.<rd>.Value = CType(rowN("raod"), Decimal).ToString("G", culture1)
                            Next
                        End If
                    End If

                    ' Same stock query as DS_NASHTI, but run for the distributor row's key_sk and
                    ' for any key_tp. Its rows reuse the nsh template and go into SK_NASHTI.
                    If flge Then
                        sql_txt = String.Format("SELECT key_p,tanxa1/raod prise1,prise2,k_prise,raod" _
                                    & " FROM (SELECT a.*,b.prise2,b.k_prise" _
                                    & " FROM (SELECT key_p,SUM(prise1*raod) tanxa1,SUM(raod) raod" _
                                    & " FROM (SELECT b.key_p,b.prise1,b.raod" _
                                    & " FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd" _
                                    & " WHERE a.stat_rs>=0 AND a.key_mk={0} UNION ALL" _
                                    & " SELECT b.key_p,b.prise1,-b.raod raod" _
                                    & " FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd" _
                                    & " WHERE a.stat_rs>=0 AND a.key_gm={0}) c" _
                                    & " GROUP BY key_p ORDER BY key_p) a" _
                                    & " INNER JOIN produqti b ON a.key_p=b.key_p" _
                                    & " WHERE a.key_p>0 AND a.raod>0 AND !b.ak_ktg AND b.ktg<2) a", irow("key_sk"))

                        daD = New OleDbDataAdapter(sql_txt, vfp_con)
                        daD.Fill(datta, "nashti_sk")

                        If datta.Tables("nashti_sk").Rows.Count > 0 Then
                            For Each rowS As DataRow In datta.Tables("nashti_sk").Rows
                                Dim strsS = New XElement(root5)
                                root.Element("SK_NASHTI").Add(strsS)

                                strsS.<ID>.Value = rowS("key_p")
                                strsS.<pr1>.Value = CType(rowS("prise1"), Decimal).ToString("G", culture1)
                                strsS.<pr2>.Value = CType(rowS("prise2"), Decimal).ToString("G", culture1)
                                strsS.<k_p>.Value = CType(rowS("k_prise"), Decimal).ToString("G", culture1)
                                strsS.<rd>.Value = CType(rowS("raod"), Decimal).ToString("G", culture1)
                            Next
                        End If
                    End If

                    '''''produkti
                    If flgu Then
                        ' All enabled products, with the same ak_ktg and ktg<2 filter as the stock
                        ' queries, so stock rows refer to products in this list.
                        sql_txt = "SELECT key_p,prise1,prise2,k_prise" _
                                & ",bar_kod,name,ert_kd,ert,dgg,key_dg" _
                                & ",key_pj,cona,kuti FROM produqti WHERE enb1=1 AND !ak_ktg AND ktg<2"
                        daD = New OleDbDataAdapter(sql_txt, vfp_con)
                        daD.Fill(datta, "produqti")

                        If datta.Tables("produqti").Rows.Count > 0 Then
                            For Each rowP As DataRow In datta.Tables("produqti").Rows
                                Dim strsP = New XElement(root6)
                                root.Element("GOODS").Add(strsP)

                                strsP.<ID>.Value = rowP("key_p")
                                strsP.<pr1>.Value = CType(rowP("prise1"), Decimal).ToString("G", culture1)
                                strsP.<pr2>.Value = CType(rowP("prise2"), Decimal).ToString("G", culture1)
                                strsP.<k_p>.Value = CType(rowP("k_prise"), Decimal).ToString("G", culture1)
                                strsP.<b_k>.Value = Trim(rowP("bar_kod"))
                                strsP.<nm>.Value = Trim(rowP("name"))
                                strsP.<e_k>.Value = rowP("ert_kd")
                                ' ert is sent only when ert_kd is 99; otherwise the element stays
                                ' empty.
                                If rowP("ert_kd") = 99 Then strsP.<ert>.Value = Trim(rowP("ert"))
                                ' Sends the boolean dgg as a number: True becomes 0 and False
                                ' becomes 2.
                                strsP.<dgg>.Value = IIf(rowP("dgg"), 0, 2)
                                strsP.<kdg>.Value = rowP("key_dg")
                                strsP.<kpj>.Value = rowP("key_pj")
                                strsP.<con>.Value = CType(rowP("cona"), Decimal).ToString("G", culture1)
                                strsP.<kt>.Value = CType(rowP("kuti"), Decimal).ToString("G", culture1)
                            Next
                        End If
                    End If

                    ' Reference list of enabled pr_jg groups, the key_pj values that products
                    ' carry in kpj.
                    If flgk Then
                        sql_txt = "SELECT key_pj,name FROM pr_jg WHERE enb1=1"
                        daD = New OleDbDataAdapter(sql_txt, vfp_con)
                        daD.Fill(datta, "pr_jg")

                        If datta.Tables("pr_jg").Rows.Count > 0 Then
                            For Each rowJ As DataRow In datta.Tables("pr_jg").Rows
                                Dim strsJ = New XElement(root7)
                                root.Element("GD_PJ").Add(strsJ)

                                strsJ.<ID>.Value = rowJ("key_pj")
                                strsJ.<nm>.Value = Trim(rowJ("name"))

                            Next
                        End If
                    End If

                    ' Reference list of enabled saq_dajg entries, the key_dg values used by
                    ' products in kdg and by balances in k_dg.
                    If flgz Then
                        sql_txt = "SELECT key_dg,name FROM saq_dajg WHERE enb1=1"
                        daD = New OleDbDataAdapter(sql_txt, vfp_con)
                        daD.Fill(datta, "pr_dg")

                        If datta.Tables("pr_dg").Rows.Count > 0 Then
                            For Each rowD As DataRow In datta.Tables("pr_dg").Rows
                                Dim strsD = New XElement(root8)
                                root.Element("GD_DG").Add(strsD)

                                strsD.<ID>.Value = rowD("key_dg")
                                strsD.<nm>.Value = Trim(rowD("name"))

                            Next
                        End If
                    End If

                    ' Reference list of enabled momc_kt2 categories, with both name columns.
                    ' Clients carry these values in kat2.
                    If flgp Then
                        sql_txt = "SELECT kat2,name,name_eng FROM momc_kt2 WHERE enb1=1"
                        daD = New OleDbDataAdapter(sql_txt, vfp_con)
                        daD.Fill(datta, "momc_kt2")

                        If datta.Tables("momc_kt2").Rows.Count > 0 Then
                            For Each rowM As DataRow In datta.Tables("momc_kt2").Rows
                                Dim strsM = New XElement(root9)
                                root.Element("M_KT").Add(strsM)

                                strsM.<ID>.Value = rowM("kat2")
                                strsM.<nm>.Value = Trim(rowM("name"))
                                strsM.<ne>.Value = Trim(rowM("name_eng"))
                            Next
                        End If
                    End If

                    ' Reached only after every requested section has finished, which is what marks
                    ' the call as a success.
                    mychn = False
                Else
                    ' momcod has no row for key_rl. STATUS is set here, so the -10 check below
                    ' leaves it alone.
                    mychn = True
                    root.<STATUS>.Value = -15
                    root.<ERR_MSG>.Value = "დისტრიბუტორი არ მოიძებნა"
                End If
            Catch ex As Exception
                ' Only the message is kept, and it becomes ERR_MSG with status -10 unless an
                ' earlier branch already set STATUS.
                ers = ex.Message
            Finally
                ' Runs on success, on Exit Try and on exceptions, so the connection opened above
                ' is closed on every path through the Try.
                vfp_con.Close()
            End Try

            If mychn Then
                ' An empty STATUS means no specific failure was recorded, so the failure came from
                ' an exception. -15 and -16 already filled STATUS and are kept.
                If root.<STATUS>.Value.Length = 0 Then
                    root.<STATUS>.Value = -10
                    root.<ERR_MSG>.Value = ers
                End If
            Else
                ' Success overwrites STATUS with 1, even though the skeleton starts it empty.
                root.<STATUS>.Value = 1
            End If
        Else
            ' A key_rl of zero or less is rejected before any connection is opened.
            root.<STATUS>.Value = -11
            root.<ERR_MSG>.Value = "მიუთითე ობიექტის კოდი"
        End If

        ' The method's declared return type is XmlNode, so the LINQ-to-XML tree is converted
        ' before it is returned.
        Dim myXMLn As XmlNode = XElement_to_xmlNode1(root)

        Return myXMLn

    End Function

#End Region


End Class
