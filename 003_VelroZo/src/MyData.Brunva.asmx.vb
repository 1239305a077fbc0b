Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Xml
Imports System.Data
Imports System.Xml.Serialization
Imports System.Web.Script.Serialization
Imports System.Xml.Linq
Imports System.Net.Mail
Imports System.Math


Partial Public Class MyData
    Inherits System.Web.Services.WebService

    ''' <summary>
    ''' Returns the stock movements of product ID_P at location ID_M as a BRUNVA document
    ''' holding one MIMD element per document line. VRT_1 = 1 selects the amount and price
    ''' columns stored on the line. Any other value rebuilds them from prise1 times quantity
    ''' with a zero discount. STATUS ends as 10 when the row loop completes, -10 on an escaped
    ''' error or no rows, -11 for non-positive ids, or the negative code from get_dir.
    ''' </summary>
    <WebMethod()>
    Public Function Get_Brunva_sq(ByVal rs_us As String, ByVal rs_ps As String, ByVal ID_P As Integer, ByVal ID_M As Integer, ByVal VRT_1 As Integer) As System.Xml.XmlNode
        ' Every element the caller reads exists from the start, so all exit paths return the
        ' same shape and only change values.
        Dim rootN As XElement = New XElement("BRUNVA",
                                                      New XElement("STATUS", ""),
                                                      New XElement("ERR_MSG", ""),
                                                      New XElement("NAME", ""),
                                                      New XElement("SN", ""),
                                                      New XElement("ID", ""),
                                                      New XElement("SIA", ""))
        ' A template for one output row. Each row is built from a copy of it, so every row
        ' starts with STATUS 1 and empty fields.
        Dim xmlSetting As XElement = New XElement("MIMD",
                                                       New XElement("DATE", ""),
                                                       New XElement("KEY_RL", ""),
                                                       New XElement("TANXA1", ""),
                                                       New XElement("TANXA", ""),
                                                       New XElement("VALI", ""),
                                                       New XElement("STATUS", "1"))
        Dim canDo As Boolean = True
        ' get_dir answers as "code|text". A negative code means its text is an error message.
        ' Otherwise the text is used as the FoxPro data source path.
        Dim code() = get_dir(rs_us, rs_ps).Split("|")
        If CInt(code(0)) < 0 Then
            rootN.Elements(XName.Get("STATUS")).Value() = CInt(code(0))
            rootN.Elements(XName.Get("ERR_MSG")).Value() = code(1)
        Else
            ' Both ids must be positive. A zero or negative value skips the database and
            ' returns -11.
            If ID_M > 0 And ID_P > 0 Then
                vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & code(1))
                Dim msg As String
                Dim sql_t2 As String
                msg = ""
                ' Open sits outside the Try, so a connection failure is not turned into a
                ' status code. The Finally close only runs once the connection is open.
                vfp_con.Open()
                Try
                    ' This runs on the same connection before the queries, so FoxPro skips
                    ' records marked as deleted in every SELECT that follows.
                    dcD = New OleDbCommand("SET DELETED ON", vfp_con)
                    dcD.ExecuteNonQuery()
                    dt1m1 = New DataTable
                    daD = New OleDbDataAdapter($"SELECT bar_kod key_kl,name FROM produqti WHERE key_p={ID_P}", vfp_con)
                    daD.Fill(dt1m1)

                    rootN.Element(XName.Get("ID")).Value = CStr(ID_P)
                    ' Reading row 0 of an empty result throws. The outer Catch then keeps the
                    ' exception text, and STATUS becomes -10.
                    rootN.Element(XName.Get("SN")).Value = Trim(CStr(dt1m1(0)("key_kl")))
                    rootN.Element(XName.Get("NAME")).Value = conv_geoTimes(CStr(dt1m1(0)("name")))
                    If VRT_1 = 1 Then
                        ' oper modulo 10 picks the direction. Example: oper 21 gives 1, so the
                        ' row counts as incoming (nsh1 = 1) and key_rl takes key_gm. oper 13
                        ' gives 3, so nsh1 = -1 and key_rl takes key_mk. Rows come in date
                        ' order, then key_chq.
                        sql_t2 = $"SELECT IIF(a.oper%10=1,a.key_gm,a.key_mk) key_rl,a.date,IIF(INLIST(a.oper%10,1),01,-1) nsh1,b.Tanxa_2,b.raod,b.fasd,b.prise2 " &
                        $"FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd " &
                        $"WHERE (a.stat_rs>=0 AND (a.key_gm={ID_M} OR a.key_mk={ID_M})) AND b.key_p={ID_P} " &
                        $"ORDER BY a.date,b.key_chq"
                    Else
                        ' Here the sign is +1 only when oper modulo 10 is 3, and key_rl is
                        ' then key_mk. Tanxa_2 is recomputed as prise1*raod. fasd is forced to
                        ' zero through raod*0, and prise2 repeats prise1, so the later
                        ' formulas reduce to signed price times quantity.
                        sql_t2 = $"SELECT IIF(a.oper%10=3,a.key_mk,a.key_gm) key_rl,a.date,IIF(INLIST(a.oper%10,3),01,-1) nsh1,b.prise1*b.raod Tanxa_2,b.raod,b.raod*0 fasd,b.prise1 prise2 " &
                        $"FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd " &
                        $"WHERE (a.stat_rs>=0 AND (a.key_gm={ID_M} OR a.key_mk={ID_M})) AND b.key_p={ID_P} " &
                        $"ORDER BY a.date,b.key_chq"
                    End If

                    dt_t1 = New DataTable
                    daD = New OleDbDataAdapter(sql_t2, vfp_con)
                    daD.Fill(dt_t1)
                    If dt_t1.Rows.Count > 0 Then
                        Dim xse2 As XElement
                        For Each dr2 As DataRow In dt_t1.Rows
                            ' The row is attached to SIA before its fields are filled. A row
                            ' that fails part way stays in the output with STATUS -1 and
                            ' whatever fields were set before the error.
                            xse2 = New XElement(xmlSetting)
                            rootN.Element(XName.Get("SIA")).Add(xse2)
                            Try
                                Dim tr1 As Date = CDate(dr2("date"))
                                xse2.Elements(XName.Get("KEY_RL")).Value() = CStr(dr2("key_rl"))
                                xse2.Elements(XName.Get("DATE")).Value() = tr1.ToString("dd.MM.yyyy")
                                ' TANXA1 is the signed quantity. Example: raod 5 with nsh1 -1
                                ' gives -5.
                                xse2.Elements(XName.Get("TANXA1")).Value() = CDec(Math.Round(dr2("raod") * dr2("nsh1"), 2)).ToString("G", culture1)
                                ' TANXA is the signed line amount minus the signed discount on
                                ' the quantity. Example: tanxa_2 100, raod 5, fasd 2, nsh1 1
                                ' gives 100 - 10 = 90.
                                xse2.Elements(XName.Get("TANXA")).Value() = CDec(Math.Round(dr2("nsh1") * dr2("tanxa_2") - (dr2("raod") * dr2("nsh1") * dr2("fasd")), 2)).ToString("G", culture1)
                                ' VALI is the unit price after discount. Example: prise2 20
                                ' and fasd 2 give 18.
                                xse2.Elements(XName.Get("VALI")).Value() = CDec(Math.Round(dr2("prise2") - dr2("fasd"), 2)).ToString("G", culture1)
                            Catch ex As Exception
                                xse2.Elements(XName.Get("STATUS")).Value() = -1
                                msg = "შეცდომა ჩანაწერში"
                                canDo = True
                            End Try
                        Next
                        ' This is reached only after every row has been processed, so a
                        ' finished loop always yields STATUS 10, even when some rows carry
                        ' STATUS -1.
                        canDo = False
                    Else
                        canDo = True
                        ' No matching lines leaves canDo True, so the caller receives -10 with
                        ' this fixed message and an empty SIA.
                        msg = "მოცემული საქონლის ჩანაწერები ვერ მოინახა"
                    End If
                Catch ex As Exception
                    msg = ex.Message
                Finally
                    vfp_con.Close()
                End Try
                ' canDo is still True when an exception left the Try early or no rows were
                ' found. In those cases the stored message is returned with -10.
                If canDo = True Then
                    rootN.Elements(XName.Get("STATUS")).Value() = -10
                    rootN.Elements(XName.Get("ERR_MSG")).Value() = msg
                Else
                    rootN.Elements(XName.Get("STATUS")).Value() = 10
                End If
            Else
                rootN.Elements(XName.Get("STATUS")).Value() = -11
                rootN.Elements(XName.Get("ERR_MSG")).Value() = "მიუთითე ობიექტის კოდი"
            End If
        End If
        ' The XElement tree is passed to XElement_to_xmlNode1, whose result is the XmlNode the
        ' web method returns.
        Return XElement_to_xmlNode1(rootN)
    End Function

    ''' <summary>
    ''' Returns the daily totals of partner ID with a running balance, in the same BRUNVA layout
    ''' and status codes as Get_Brunva_sq. KEY_RL keeps its template value of 0 because this
    ''' method never sets it.
    ''' </summary>
    <WebMethod()>
    Public Function Get_Brunva(ByVal rs_us As String, ByVal rs_ps As String, ByVal ID As Integer) As System.Xml.XmlNode
        Dim rootN As XElement = New XElement("BRUNVA",
                                                      New XElement("STATUS", ""),
                                                      New XElement("ERR_MSG", ""),
                                                      New XElement("NAME", ""),
                                                      New XElement("SN", ""),
                                                      New XElement("ID", ""),
                                                      New XElement("SIA", ""))
        Dim xmlSetting As XElement = New XElement("MIMD",
                                                       New XElement("DATE", ""),
                                                       New XElement("KEY_RL", "0"),
                                                       New XElement("TANXA1", ""),
                                                       New XElement("TANXA", ""),
                                                       New XElement("VALI", ""),
                                                       New XElement("STATUS", "1"))
        Dim canDo As Boolean = True
        Dim code() = get_dir(rs_us, rs_ps).Split("|")
        If CInt(code(0)) < 0 Then
            rootN.Elements(XName.Get("STATUS")).Value() = CInt(code(0))
            rootN.Elements(XName.Get("ERR_MSG")).Value() = code(1)
        Else
            ' A zero or negative ID skips the database and returns -11.
            If ID > 0 Then
                vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & code(1))
                Dim msg As String
                Dim sql_t2 As String
                Dim dost1 As Decimal
                msg = ""
                vfp_con.Open()
                Try
                    dcD = New OleDbCommand("SET DELETED ON", vfp_con)
                    dcD.ExecuteNonQuery()
                    dt1m1 = New DataTable
                    ' The partner's code and name come from momcod. An unknown ID leaves the
                    ' table empty, and the row 0 access below then ends in STATUS -10.
                    daD = New OleDbDataAdapter($"SELECT key_kl,name FROM momcod WHERE key_m={ID}", vfp_con)
                    daD.Fill(dt1m1)

                    rootN.Element(XName.Get("ID")).Value = CStr(ID)
                    rootN.Element(XName.Get("SN")).Value = Trim(CStr(dt1m1(0)("key_kl")))
                    rootN.Element(XName.Get("NAME")).Value = conv_geoTimes(CStr(dt1m1(0)("name")))

                    ' The inner query signs each line +1 when oper modulo 10 is 3 and -1
                    ' otherwise, pricing it as prise1*raod alongside its tanxa. The outer
                    ' query then sums both signed values per date. Example: on one date, a +1
                    ' line with prise1 10 and raod 3 plus a -1 line of 30 give tanxa1 0.
                    sql_t2 = $"SELECT date,SUM(tanxa1*nsh1) tanxa1,SUM(tanxa*nsh1) tanxa FROM " &
                    $"(SELECT a.date,IIF(INLIST(a.oper%10,3),01,-1) nsh1,b.prise1*b.raod tanxa1,tanxa " &
                    $"FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd " &
                    $"WHERE a.stat_rs>=0 AND (a.key_gm={ID} OR a.key_mk={ID})) m1 " &
                    $"GROUP BY date ORDER BY date"

                    dt_t1 = New DataTable
                    daD = New OleDbDataAdapter(sql_t2, vfp_con)
                    daD.Fill(dt_t1)
                    ' The balance starts at zero for each call, so it covers only the dates
                    ' returned by this query.
                    dost1 = 0
                    Dim xse2 As XElement
                    For Each dr2 As DataRow In dt_t1.Rows
                        xse2 = New XElement(xmlSetting)
                        rootN.Element(XName.Get("SIA")).Add(xse2)
                        Try
                            Dim tr1 As Date = CDate(dr2("date"))
                            xse2.Elements(XName.Get("DATE")).Value() = tr1.ToString("dd.MM.yyyy")
                            xse2.Elements(XName.Get("TANXA1")).Value() = CDec(Round(dr2("tanxa1"), 2)).ToString("G", culture1)
                            xse2.Elements(XName.Get("TANXA")).Value() = CDec(Round(dr2("tanxa"), 2)).ToString("G", culture1)
                            ' The balance adds each day's tanxa1 minus tanxa, unrounded, and
                            ' is rounded only for display. Example: day 1 with 100 and 40
                            ' gives 60, then day 2 with -30 and 0 gives 30. A row that throws
                            ' before this line adds nothing.
                            dost1 += dr2("tanxa1") - dr2("tanxa")
                            xse2.Elements(XName.Get("VALI")).Value() = Round(dost1, 2).ToString("G", culture1)
                        Catch ex As Exception
                            xse2.Elements(XName.Get("STATUS")).Value() = -1
                            msg = "შეცდომა ჩანაწერში"
                            canDo = True
                        End Try
                    Next
                    ' Unlike Get_Brunva_sq, an empty day list still reaches this line, so it
                    ' returns STATUS 10 with an empty SIA.
                    canDo = False
                Catch ex As Exception
                    msg = ex.Message
                Finally
                    vfp_con.Close()
                End Try
                If canDo = True Then
                    rootN.Elements(XName.Get("STATUS")).Value() = -10
                    rootN.Elements(XName.Get("ERR_MSG")).Value() = msg
                Else
                    rootN.Elements(XName.Get("STATUS")).Value() = 10
                End If
            Else
                rootN.Elements(XName.Get("STATUS")).Value() = -11
                rootN.Elements(XName.Get("ERR_MSG")).Value() = "მიუთითე ობიექტის კოდი"
            End If
        End If
        Return XElement_to_xmlNode1(rootN)
    End Function
End Class
