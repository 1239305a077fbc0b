Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Web
Imports System.Data.OleDb
Imports System.Xml.Linq
Imports System.Globalization

Partial Public Class MyData
    Inherits System.Web.Services.WebService


    ''' <summary>
    ''' Returns one product's movements in date order, each with the running stock balance after it;
    ''' STATUS is 10 on success, -10 on data errors, -11 when ID_P is not positive, or the negative
    ''' code from get_dir.
    ''' </summary>
    <WebMethod()> _
    Public Function Get_Brunva_sq_srl(ByVal rs_us As String, ByVal rs_ps As String, ByVal ID_P As Integer) As System.Xml.XmlNode

        ' Response skeleton; the SIA element collects one MIMD child per movement row.
        Dim Root As XElement = <BRUNVA>
                                   <STATUS></STATUS>
                                   <ERR_MSG></ERR_MSG>
                                   <NAME></NAME>
                                   <BAR_KOD></BAR_KOD>
                                   <ID></ID>
                                   <SIA></SIA>
                               </BRUNVA>

        ' Row template; STATUS defaults to 1 and is changed to -1 only for a row that fails while
        ' being filled.
        Dim MIMD As XElement = <MIMD>
                                   <DATE></DATE>
                                   <KEY_RL></KEY_RL>
                                   <KEY_M></KEY_M>
                                   <KEY_KL></KEY_KL>
                                   <NAME_M></NAME_M>
                                   <PRISE></PRISE>
                                   <RAOD></RAOD>
                                   <NASHTI></NASHTI>
                                   <STATUS>1</STATUS>
                               </MIMD>

        ' get_dir returns "code|text": a negative code means text is an error message, otherwise
        ' text is the FoxPro data folder used as the Data Source below.
        Dim SIA As String() = get_dir(rs_us, rs_ps).Split("|")
        Dim SIA1 As XElement
        Dim is_err As Boolean = True
        If CInt(SIA(0)) < 0 Then
            'მთავარი შეცდომა
            Root.<STATUS>.Value = CInt(SIA(0))
            Root.<ERR_MSG>.Value = SIA(1)
        Else
            ' Zero or negative IDs skip the database entirely and fall through to status -11.
            If ID_P > 0 Then

                vfp_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & SIA(1))
                Dim msgTXT As String = ""
                vfp_con.Open()
                Try


                    ' Makes FoxPro hide records marked as deleted; it must run on this connection
                    ' before the queries, or deleted movements would enter the balance.
                    dcD = New OleDb.OleDbCommand("SET DELETED ON", vfp_con)
                    dcD.ExecuteNonQuery()


                    dt1m1 = New DataTable
                    ' If no product has this key_p, dt1m1(0) throws, the outer Catch stores the
                    ' exception text, and because is_err is still True the reply is -10.
                    daD = New OleDb.OleDbDataAdapter(String.Format("SELECT bar_kod,name FROM produqti WHERE key_p={0}", ID_P), vfp_con)



                    daD.Fill(dt1m1)

                    Root.Element("ID").Value = ID_P
                    Root.Element("BAR_KOD").Value = Trim(dt1m1(0).Item("bar_kod"))
                    Root.Element("NAME").Value = conv_geoTimes(dt1m1(0).Item("name"))


                    ' The first branch takes operations whose oper%10 is 4 or 3 with positive
                    ' quantity; the second takes 1, 6 or 7 with quantity and amount negated and
                    ' key_gm/key_mk swapped. dlg1 is 1 only when oper equals exactly 3, so on the
                    ' same date those rows sort before the others. NVL turns a missing supplier
                    ' into empty strings.
                    Dim SQLTXTt1 As String = String.Format("SELECT a.*,NVL(c.name,'') name_m,NVL(c.key_kl,'') key_kl FROM " & _
                                             "(SELECT a.oper,IIF(a.oper=3,1,2) dlg1,a.key_zd,a.date,a.key_gm key_m," & _
                                             "a.key_mk key_rl,b.key_p,b.prise1,b.prise2,b.raod,b.tanxa_2 FROM synotec a " & _
                                             "INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE b.key_p={0} AND " & _
                                             "a.stat_rs>=0 AND INLIST(a.oper%10,4,3) UNION ALL SELECT a.oper,2 dlg1,a.key_zd,a.date,a.key_mk key_m," & _
                                             "a.key_gm key_rl,b.key_p,b.prise1,b.prise2,-b.raod raod,-b.tanxa_2 tanxa_2 FROM synotec a " & _
                                             "INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE b.key_p={0} AND " & _
                                             "a.stat_rs>=0 AND INLIST(a.oper%10,1,6,7)) a " & _
                                             "LEFT JOIN momcod c ON a.key_m=c.key_m ORDER BY a.date,a.dlg1,a.key_zd", ID_P)

                    dt_t1 = New DataTable
                    daD = New OleDb.OleDbDataAdapter(SQLTXTt1, vfp_con)

                    daD.Fill(dt_t1)
                    Dim SIA1_raod As Decimal
                    ' Running balance, accumulated in query order so each NASHTI is the stock
                    ' after that row.
                    Dim SIA1_NASHTI As Decimal = 0
                    If dt_t1.Rows.Count > 0 Then
                        For Each dt_row As DataRow In dt_t1.Rows
                            ' Copying the template gives each row its own element; it is added
                            ' before filling, so a row that fails stays in the output with STATUS
                            ' -1.
                            SIA1 = New XElement(MIMD)
                            Root.Element("SIA").Add(SIA1)
                            Try
                                Dim histDate As Date = dt_row.Item("date")

                                SIA1.<KEY_RL>.Value = dt_row.Item("key_rl")
                                SIA1.<KEY_M>.Value = dt_row.Item("key_m")
                                SIA1.<KEY_KL>.Value = Trim(dt_row.Item("key_kl"))
                                ' Operation 7 gets a fixed label in place of the supplier name
                                ' from momcod.
                                SIA1.<NAME_M>.Value = IIf(dt_row.Item("oper") = 7, "ხარჯი", conv_geoTimes(dt_row.Item("name_m")))
                                SIA1.<DATE>.Value = histDate.ToString("dd.MM.yyyy")


                                SIA1_raod = dt_row.Item("raod")

                                ' Example: quantities 10, -3, 5 give NASHTI 10, 7, 12; RAOD is
                                ' rounded to one decimal, NASHTI to two.
                                SIA1_NASHTI += SIA1_raod
                                SIA1.<RAOD>.Value = Math.Round(SIA1_raod, 1).ToString("G", culture1)

                                ' Operations 3 and 6 report prise1, every other operation reports
                                ' prise2.
                                If dt_row.Item("oper") = 3 Or dt_row.Item("oper") = 6 Then
                                    SIA1.<PRISE>.Value = CDec(Math.Round(dt_row.Item("prise1"), 2)).ToString("G", culture1)
                                Else
                                    SIA1.<PRISE>.Value = CDec(Math.Round(dt_row.Item("prise2"), 2)).ToString("G", culture1)
                                End If

                                SIA1.<NASHTI>.Value = Math.Round(SIA1_NASHTI, 2).ToString("G", culture1)
                            Catch ex As Exception
                                SIA1.<STATUS>.Value = "-1"
                                msgTXT = "შეცდომა ჩანაწერში"
                                is_err = True
                            End Try
                        Next
                        is_err = (msgTXT <> "")
                    Else
                        is_err = True
                        ' No movements for the product yields -10 with this message.
                        msgTXT = "მოცემული საქონლის ჩანაწერები ვერ მოინახა"
                    End If
                Catch ex As Exception
                    ' Connection-level or query failures land here and their text becomes ERR_MSG.
                    msgTXT = ex.Message
                Finally
                    ' The connection is closed on every path once it was opened.
                    vfp_con.Close()
                End Try
                If is_err Then
                    'შეცდომა ჩანაწერში
                    Root.<STATUS>.Value = "-10"
                    Root.<ERR_MSG>.Value = msgTXT
                Else
                    'წარმატებულია
                    Root.<STATUS>.Value = "10"

                End If
            Else
                'ID_P=0
                Root.<STATUS>.Value = "-11"
                Root.<ERR_MSG>.Value = "მიუთითე ობიექტის კოდი"
            End If
        End If

        ' XElement_to_xmlNode1 turns the LINQ to XML tree into the XmlNode that the ASMX method
        ' returns.
        Return XElement_to_xmlNode1(Root)

    End Function


    ''' <summary>
    ''' Resolves a supplier by KEY_KL and a product by ID_P or barcode, then lists that product's
    ''' movements with that supplier as signed quantities and amounts.
    ''' </summary>
    <WebMethod()> _
Public Function Get_Brunva_sq_sh(ByVal rs_us As String, ByVal rs_ps As String, ByVal ID_P As Integer, ByVal BAR_CODE As String, ByVal KEY_KL As String) As System.Xml.XmlNode

        Dim Root As XElement = <BRUNVA>
                                   <STATUS></STATUS>
                                   <ERR_MSG></ERR_MSG>
                                   <NAME></NAME>
                                   <SN></SN>
                                   <ID></ID>
                                   <SIA></SIA>
                               </BRUNVA>

        ' TANXA1 holds the signed quantity, TANXA the signed amount and VALI the unit price.
        Dim MIMD As XElement = <MIMD>
                                   <DATE></DATE>
                                   <KEY_RL></KEY_RL>
                                   <TANXA1></TANXA1>
                                   <TANXA></TANXA>
                                   <VALI></VALI>
                                   <STATUS>1</STATUS>
                               </MIMD>

        Dim SIA As String() = get_dir(rs_us, rs_ps).Split("|")
        Dim SIA1 As XElement
        Dim is_err As Boolean = True
        If CInt(SIA(0)) < 0 Then
            'მთავარი შეცდომა
            Root.<STATUS>.Value = CInt(SIA(0))
            Root.<ERR_MSG>.Value = SIA(1)
        Else
            If ID_P > 0 Then
                vfp_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & SIA(1))

                Dim msgTXT As String = ""
                vfp_con.Open()
                Try


                    dcD = New OleDb.OleDbCommand("SET DELETED ON", vfp_con)
                    dcD.ExecuteNonQuery()

                    is_err = False
                    ' ExecuteScalar returns the first key_m, or Nothing when no supplier has this
                    ' key_kl; a null KEY_KL is searched as an empty string.
                    dcD = New OleDb.OleDbCommand("SELECT key_m FROM momcod WHERE key_kl=?", vfp_con)
                    dcD.Parameters.AddWithValue("key_kl", If(KEY_KL, ""))
                    Dim key_mom As Object = dcD.ExecuteScalar
                    If key_mom Is Nothing Then
                        msgTXT = "მომწოდებელი ვერ მოინახა"
                        is_err = True
                    End If

                    Dim key_prod As Object = Nothing
                    If Not is_err Then
                        ' ID_P is first matched against the rsge column of movement lines, and the
                        ' first matching key_p is used.
                        dcD = New OleDb.OleDbCommand(String.Format("SELECT b.key_p FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE b.rsge={0}", ID_P), vfp_con)
                        key_prod = dcD.ExecuteScalar
                        If key_prod Is Nothing OrElse key_prod = 0 Then

                            ' When that finds nothing or 0, the product is looked up by BAR_CODE
                            ' in rsge together with the supplier's key_kl.
                            dcD = New OleDb.OleDbCommand("SELECT key_p FROM produqti WHERE rsge=? AND key_kl=?", vfp_con)
                            dcD.Parameters.AddWithValue("rsge", If(BAR_CODE, ""))
                            dcD.Parameters.AddWithValue("key_kl", If(KEY_KL, ""))
                            key_prod = dcD.ExecuteScalar

                            If key_prod Is Nothing OrElse key_prod = 0 Then
                                msgTXT = "საქონლი ვერ მოინახა"
                                is_err = True
                            End If
                        End If
                    End If

                    If Not is_err Then
                        dt1m1 = New DataTable
                        ' The product's bar_kod is aliased to key_kl and sent as SN, while ID
                        ' echoes the caller's ID_P, not the resolved key_p.
                        daD = New OleDb.OleDbDataAdapter(String.Format("SELECT bar_kod key_kl,name FROM produqti WHERE key_p={0}", key_prod), vfp_con)



                        daD.Fill(dt1m1)

                        Root.Element("ID").Value = ID_P
                        Root.Element("SN").Value = Trim(dt1m1(0).Item("key_kl"))
                        Root.Element("NAME").Value = conv_geoTimes(dt1m1(0).Item("name"))


                        ' Rows where the supplier is on either side of the document: for oper%10 =
                        ' 3 the counterparty is key_mk and nsh1 is 1, otherwise key_gm and -1.
                        ' fasd is always zero and prise2 is prise1.
                        Dim SQLTXTt1 As String = String.Format("SELECT IIF(a.oper%10=3,a.key_mk,a.key_gm) key_rl,a.date,IIF(INLIST(a.oper%10,3),01,-1) nsh1," & _
                                                 "b.prise1*b.raod Tanxa_2,b.raod,b.raod*0 fasd,b.prise1 prise2 FROM synotec a " & _
                                                 "INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE (a.stat_rs>=0 AND (a.key_gm={0} OR a.key_mk={0})) AND b.key_p={1} ORDER BY a.date,b.key_chq", key_mom, key_prod)
                        dt_t1 = New DataTable
                        daD = New OleDb.OleDbDataAdapter(SQLTXTt1, vfp_con)
                        daD.Fill(dt_t1)
                        If dt_t1.Rows.Count > 0 Then
                            For Each dt_row As DataRow In dt_t1.Rows
                                SIA1 = New XElement(MIMD)
                                Root.Element("SIA").Add(SIA1)
                                Try
                                    Dim histDate As Date = dt_row.Item("date")

                                    SIA1.<KEY_RL>.Value = dt_row.Item("key_rl")
                                    SIA1.<DATE>.Value = histDate.ToString("dd.MM.yyyy")

                                    ' Example: raod 4 with nsh1 -1 gives TANXA1 -4.
                                    SIA1.<TANXA1>.Value = CDec(Math.Round(dt_row.Item("raod") * dt_row.Item("nsh1"), 2)).ToString("G", culture1)

                                    ' With fasd zero this reduces to nsh1 times prise1*raod; raod
                                    ' 4, prise1 2.5, nsh1 1 gives 10.
                                    SIA1.<TANXA>.Value = CDec(Math.Round((dt_row.Item("nsh1") * dt_row.Item("tanxa_2")) - ((dt_row.Item("raod") * dt_row.Item("nsh1")) * dt_row.Item("fasd")), 2)).ToString("G", culture1)

                                    ' With fasd zero VALI equals prise1 rounded to two decimals,
                                    ' for example 2.5.
                                    SIA1.<VALI>.Value = CDec(Math.Round((dt_row.Item("prise2") - dt_row.Item("fasd")), 2)).ToString("G", culture1)

                                Catch ex As Exception
                                    SIA1.<STATUS>.Value = "-1"
                                    msgTXT = "შეცდომა ჩანაწერში"
                                    is_err = True
                                End Try
                            Next
                            is_err = (msgTXT <> "")
                        Else
                            is_err = True
                            msgTXT = "მოცემული საქონლის ჩანაწერები ვერ მოინახა"
                        End If
                    End If

                Catch ex As Exception
                    msgTXT = ex.Message
                    is_err = True
                Finally
                    ' Closed on every path, whether the lookups succeed or throw.
                    vfp_con.Close()
                End Try
                If is_err Then
                    'შეცდომა ჩანაწერში
                    Root.<STATUS>.Value = "-10"
                    Root.<ERR_MSG>.Value = msgTXT
                Else
                    'წარმატებულია
                    Root.<STATUS>.Value = "10"

                End If
            Else
                'ID_P=0
                Root.<STATUS>.Value = "-11"
                Root.<ERR_MSG>.Value = "მიუთითე საქონელი"
            End If
        End If

        ' Same conversion and status layout as the history method above.
        Return XElement_to_xmlNode1(Root)

    End Function


End Class
