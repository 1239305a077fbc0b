Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Xml.Linq


Partial Public Class MyData 
    Inherits System.Web.Services.WebService


    ''' <summary>
    ''' Takes a user name and password pair (su, sp) plus three comma-separated key lists: section
    ''' keys (also used to filter goods), client keys, and client keys for fixed prices. It always
    ''' answers with an rt_Objects document whose Status is negative on failure and 10 on success.
    ''' </summary>
    <WebMethod()> _
    Public Function get_sacx_data(su As String, _
                             sp As String, _
                             seqc_sia As String, _
                             klient_sia As String, _
                             sab_kl_sia As String) As Xml.XmlNode

        ' Response skeleton: the two status elements come first, followed by one container per
        ' data set that the queries below fill in order.
        Dim myRoot As XElement = _
             <rt_Objects>
                 <Status></Status>
                 <Err_msg></Err_msg>
                 <Seqciebi></Seqciebi>
                 <Kliens></Kliens>
                 <Mcxobels></Mcxobels>
                 <Drivers></Drivers>
                 <Cars></Cars>
                 <Recepts></Recepts>
                 <Goods></Goods>
                 <Sabit_Pr></Sabit_Pr>
             </rt_Objects>

        ' Row templates: each result row gets a deep copy made with New XElement(template), so
        ' these stay empty and can be copied again for every row.
        Dim node_sia As XElement = _
            <Sia>
                <Key_m></Key_m>
                <Name></Name>
                <Status></Status>
            </Sia>
        Dim node_sia_kl As XElement = _
            <Sia>
                <Key_m></Key_m>
                <Name></Name>
                <Kat1></Kat1>
                <Status></Status>
            </Sia>
        Dim node_sia_drv As XElement = _
            <Sia>
                <Key_t></Key_t>
                <Key_m></Key_m>
                <Name></Name>
                <Status></Status>
            </Sia>
        Dim node_sia_mcx As XElement = _
            <Sia>
                <Key_t></Key_t>
                <Name></Name>
                <Status></Status>
            </Sia>
        Dim node_sia_car As XElement = _
            <Sia>
                <Key_mn></Key_mn>
                <Name></Name>
                <Status></Status>
            </Sia>


        ' Template for recipe lines: product key, component key and the summed quantity from the
        ' recipe query.
        Dim node_sia_resp As XElement = _
            <Sia>
                <Key_p></Key_p>
                <Key_nd></Key_nd>
                <Raod></Raod>
                <Status></Status>
            </Sia>

        ' Template for goods rows; K_Price carries the query's computed prise2*kuti.
        Dim node_sia_prod As XElement = _
            <Sia>
                <Key_p></Key_p>
                <Name></Name>
                <Key_t></Key_t>
                <Price2></Price2>
                <Bar_Code></Bar_Code>
                <Kuti></Kuti>
                <K_Price></K_Price>
                <Key_m></Key_m>
                <Ert_Kd></Ert_Kd>
                <Jg_prt></Jg_prt>
                <Status></Status>
            </Sia>


        Dim node_sia_sab As XElement = _
            <Sia>
                <Key_p></Key_p>
                <Price2></Price2>
                <Key_m></Key_m>
                <Status></Status>
            </Sia>

        ' Cleared only at the end of a fully completed Try block, so any early exit from it leaves
        ' the error path selected.
        Dim err As Boolean = True
        Dim get_spaces As Boolean
        Dim status_code As String
        Dim error_msg As String

        Dim filv() As String
        ' get_dir returns "code|text": a negative code means text is an error message returned as
        ' is, otherwise text is used as the Visual FoxPro data source path.
        Dim mydir As String = get_dir(su, sp)
        filv = mydir.Split("|"c)
        If CInt(filv(0)) < 0 Then
            ' Returns before any database work, passing get_dir's own negative code and message
            ' through to the caller.
            myRoot.Elements("Status").Value = CInt(filv(0))
            myRoot.Elements("Err_msg").Value = filv(1)
            Return XElement_to_xmlNode1(myRoot)
        End If

        get_spaces = True

        error_msg = ""

        If Not get_spaces Then
            myRoot.Elements("Status").Value = -11
            myRoot.Elements("Err_msg").Value = "მიუთითე ობიექტის კოდი"
            Return XElement_to_xmlNode1(myRoot)
        End If

        ' Opens the Visual FoxPro data at the path returned by get_dir through the VFPOLEDB
        ' provider.
        vfp_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" + filv(1))

        ' my_str collects the message reported in Err_msg when the overall status is -10.
        Dim my_str As String = "", e_msg As String
        Dim seqcia_d As New DataTable
        Dim kliens_d As New DataTable
        Dim mcxobel_d As New DataTable
        Dim driver_d As New DataTable
        Dim car_d As New DataTable
        Dim resp_d As New DataTable
        Dim goods_d As New DataTable
        Dim sab_pr_d As New DataTable

        ' Turns a comma-separated key list into positional "?" markers and adds one parameter per
        ' key to the given command. Spaces and surrounding quotes are stripped, and keys that
        ' parse as invariant-culture numbers are bound as Decimal, others as text. For example,
        ' "12, '34',abc" adds 12D, 34D and "abc" and returns "?,?,?". A null list is treated as
        ' empty text and still yields one marker.
        Dim inlist_sql As Func(Of String, OleDb.OleDbCommand, String) = _
            Function(sia As String, cmd As OleDb.OleDbCommand) As String
                Dim marks As New List(Of String)
                For Each item As String In If(sia, "").Split(","c)
                    Dim key_val As String = item.Trim().Trim("'"c, """"c)
                    Dim num As Decimal
                    If Decimal.TryParse(key_val, NumberStyles.Number, CultureInfo.InvariantCulture, num) Then
                        ' OLE DB parameters are positional, so they must be added in the same
                        ' order as the markers this function returns.
                        cmd.Parameters.AddWithValue("?", num)
                    Else
                        cmd.Parameters.AddWithValue("?", key_val)
                    End If
                    marks.Add("?")
                Next
                Return String.Join(",", marks)
            End Function

        ' Open runs before the Try, so a failure to open escapes the method instead of producing
        ' status -10.
        vfp_con.Open()
        Try

            ' A Visual FoxPro session setting that hides rows marked deleted; it must run on this
            ' open connection before the queries below.
            dcD = New OleDb.OleDbCommand("SET DELETED ON", vfp_con)
            dcD.ExecuteNonQuery()

            ' Each list query gets a new command, because inlist_sql adds its parameters to
            ' whichever command it is given.
            dcD = New OleDb.OleDbCommand("", vfp_con)
            ' String.Format calls inlist_sql here, which binds dcD's parameters before CommandText
            ' is set.
            sql_txt = String.Format("SELECT key_m,name FROM momcod where INLIST(key_m,{0}) ORDER BY Key_m", inlist_sql(seqc_sia, dcD))
            dcD.CommandText = sql_txt
            daD = New OleDb.OleDbDataAdapter(dcD)
            daD.Fill(seqcia_d)
            For Each row As DataRow In seqcia_d.Rows
                Dim xm_node_s As XElement
                xm_node_s = New XElement(node_sia)
                Dim seqc_node = myRoot.Element("Seqciebi")
                ' The row is added to the response before its fields are filled, so a row that
                ' fails conversion still appears, with Status -1 and whatever fields were already
                ' set.
                seqc_node.Add(xm_node_s)
                Try
                    xm_node_s.Elements("Key_m").Value = CStr(row.Item("Key_m"))
                    xm_node_s.Elements("Name").Value = Trim(CStr(row.Item("Name")))
                Catch
                    ' Only this row's Status marks the failure; the overall Status is decided
                    ' after all queries have run.
                    xm_node_s.Elements("Status").Value = -1
                    my_str = "შეცდომა ჩანაწერში"
                    err = True
                End Try
            Next

            '*******************************************************************************************
            dcD = New OleDb.OleDbCommand("", vfp_con)
            ' Same pattern as the section query, with Kat1 added and the key list taken from
            ' klient_sia.
            sql_txt = String.Format("SELECT key_m,name,kat1 FROM momcod WHERE INLIST(key_m,{0}) ORDER BY Key_m", inlist_sql(klient_sia, dcD))
            dcD.CommandText = sql_txt
            daD = New OleDb.OleDbDataAdapter(dcD)
            daD.Fill(kliens_d)
            For Each row As DataRow In kliens_d.Rows
                Dim xm_node_kl As XElement
                xm_node_kl = New XElement(node_sia_kl)
                Dim klient_node = myRoot.Element("Kliens")
                klient_node.Add(xm_node_kl)
                Try
                    xm_node_kl.Elements("Key_m").Value = CStr(row.Item("Key_m"))
                    xm_node_kl.Elements("Name").Value = Trim(CStr(row.Item("Name")))
                    xm_node_kl.Elements("Kat1").Value = CStr(row.Item("Kat1"))
                Catch
                    xm_node_kl.Elements("Status").Value = -1
                    my_str = "შეცდომა ჩანაწერში"
                    err = True
                End Try
            Next

            '*******************************************************************************************

            sql_txt = "SELECT key_t,name,key_m FROM tanamsh where key_k=11 and firmis"
            ' The query has no user input, so it runs through a plain adapter with no parameters.
            ' Each Mcxobels row gets Key_t, Key_m and Name.
            daD = New OleDb.OleDbDataAdapter(sql_txt, vfp_con)
            daD.Fill(mcxobel_d)
            For Each row As DataRow In mcxobel_d.Rows
                Dim xm_node_md As XElement
                xm_node_md = New XElement(node_sia_drv)
                Dim mcxobel_node = myRoot.Element("Mcxobels")
                mcxobel_node.Add(xm_node_md)
                Try
                    xm_node_md.Elements("Key_t").Value = CStr(row.Item("Key_t"))
                    xm_node_md.Elements("Key_m").Value = CStr(row.Item("Key_m"))
                    xm_node_md.Elements("Name").Value = Trim(CStr(row.Item("Name")))
                Catch
                    xm_node_md.Elements("Status").Value = -1
                    my_str = "შეცდომა ჩანაწერში"
                    err = True
                End Try
            Next

            '*******************************************************************************************
            sql_txt = "SELECT key_t,name FROM tanamsh WHERE firmis AND key_k=7"
            ' Drivers rows carry only Key_t and Name, using the template without Key_m.
            daD = New OleDb.OleDbDataAdapter(sql_txt, vfp_con)
            daD.Fill(driver_d)
            For Each row As DataRow In driver_d.Rows
                Dim xm_node_dr As XElement
                xm_node_dr = New XElement(node_sia_mcx)
                Dim driver_node = myRoot.Element("Drivers")
                driver_node.Add(xm_node_dr)
                Try
                    xm_node_dr.Elements("Key_t").Value = CStr(row.Item("Key_t"))
                    xm_node_dr.Elements("Name").Value = Trim(CStr(row.Item("Name")))
                Catch
                    xm_node_dr.Elements("Status").Value = -1
                    my_str = "შეცდომა ჩანაწერში"
                    err = True
                End Try
            Next

            '*******************************************************************************************
            sql_txt = "SELECT key_mn,nomeri FROM manq WHERE firmis"
            ' The car's nomeri column is written into the Name element.
            daD = New OleDb.OleDbDataAdapter(sql_txt, vfp_con)
            daD.Fill(car_d)
            For Each row As DataRow In car_d.Rows
                Dim xm_node_car As XElement
                xm_node_car = New XElement(node_sia_car)
                Dim car_node = myRoot.Element("Cars")
                car_node.Add(xm_node_car)
                Try
                    xm_node_car.Elements("Key_mn").Value = CStr(row.Item("Key_mn"))
                    xm_node_car.Elements("Name").Value = Trim(CStr(row.Item("nomeri")))
                Catch
                    xm_node_car.Elements("Status").Value = -1
                    my_str = "შეცდომა ჩანაწერში"
                    err = True
                End Try
            Next

            '*******************************************************************************************
            sql_txt = "SELECT key_p,key_nd,Cast(sum(raod) As DOUBLE) raod FROM " & _
                      "(SELECT key_p,key_nd,raod FROM (SELECT a.key_p,a.key_nd,a.raod/a.porc raod FROM pr_rc_sac a " & _
                      "INNER JOIN produqti b ON a.key_nd=b.key_p WHERE b.pr_kt1=2) r UNION ALL " & _
                      "SELECT key_p,key_nd,raod FROM (SELECT a.key_p,c.key_nd,a.raod*c.raod/(a.porc*c.porc) raod FROM (pr_rc_sac a INNER JOIN pr_rc_sac c " & _
                      "ON a.key_nd=c.key_p) INNER JOIN produqti b ON a.key_nd=b.key_p WHERE b.pr_kt1=3) x ) y GROUP BY key_p,key_nd ORDER BY key_p,key_nd"
            ' The first branch takes recipe lines whose component has pr_kt1=2, giving raod/porc.
            ' The second branch expands components with pr_kt1=3 one level through their own
            ' recipe lines, giving a.raod*c.raod/(a.porc*c.porc). For example, raod 2 with porc 4
            ' and inner raod 3 with porc 1 gives 2*3/(4*1)=1.5. UNION ALL keeps duplicates, so
            ' GROUP BY sums every path to the same key_p and key_nd into one DOUBLE.
            daD = New OleDb.OleDbDataAdapter(sql_txt, vfp_con)
            daD.Fill(resp_d)
            For Each row As DataRow In resp_d.Rows
                Dim xm_node_rp As XElement
                xm_node_rp = New XElement(node_sia_resp)
                Dim resp_node = myRoot.Element("Recepts")
                resp_node.Add(xm_node_rp)
                Try
                    xm_node_rp.Elements("Key_p").Value = CStr(row.Item("Key_p"))
                    xm_node_rp.Elements("Key_nd").Value = CStr(row.Item("Key_nd"))
                    ' CDec converts the summed double before it is formatted with culture1.
                    xm_node_rp.Elements("Raod").Value = CDec(row.Item("Raod")).ToString("G", culture1)
                Catch
                    xm_node_rp.Elements("Status").Value = -1
                    my_str = "შეცდომა ჩანაწერში"
                    err = True

                End Try
            Next

            '*******************************************************************************************
            dcD = New OleDb.OleDbCommand("", vfp_con)
            ' Selects active goods with pr_kt1 4 whose tanamsh key_m is in the section list.
            ' k_prise is prise2*kuti, so prise2 2.5 with kuti 12 gives 30. seqc_sia is bound
            ' again, because this is a new command with no parameters yet.
            sql_txt = String.Format("SELECT a.key_p,a.name,a.key_t,a.prise2,a.bar_kod,a.kuti,a.prise2*a.kuti k_prise,b.key_m,a.ert_kd,a.jg_prt " & _
                        "FROM produqti a INNER JOIN tanamsh b ON a.key_t=b.key_t WHERE INLIST(a.pr_kt1,4) and a.akt AND INLIST(b.key_m,{0})", inlist_sql(seqc_sia, dcD))
            dcD.CommandText = sql_txt
            daD = New OleDb.OleDbDataAdapter(dcD)
            daD.Fill(goods_d)
            For Each row As DataRow In goods_d.Rows
                Dim xm_node_pr As XElement
                xm_node_pr = New XElement(node_sia_prod)
                Dim goods_node = myRoot.Element("Goods")
                goods_node.Add(xm_node_pr)
                Try
                    xm_node_pr.Elements("Key_p").Value = CStr(row.Item("Key_p"))
                    xm_node_pr.Elements("Jg_prt").Value = CStr(row.Item("jg_prt"))
                    xm_node_pr.Elements("Name").Value = Trim(CStr(row.Item("name")))
                    xm_node_pr.Elements("Key_t").Value = CStr(row.Item("Key_t"))
                    xm_node_pr.Elements("Price2").Value = CDec(row.Item("Prise2")).ToString("G", culture1)
                    xm_node_pr.Elements("Bar_Code").Value = Trim(CStr(row.Item("bar_kod")))
                    xm_node_pr.Elements("Kuti").Value = CDec(row.Item("Kuti")).ToString("G", culture1)
                    xm_node_pr.Elements("K_Price").Value = CDec(row.Item("k_prise")).ToString("G", culture1)
                    xm_node_pr.Elements("Key_m").Value = CStr(row.Item("Key_m"))
                    xm_node_pr.Elements("Ert_Kd").Value = CStr(row.Item("Ert_Kd"))
                Catch ex As Exception
                    xm_node_pr.Elements("Status").Value = -1
                    my_str = "შეცდომა ჩანაწერში"
                    err = True
                End Try
            Next
            '*******************************************************************************************
            dcD = New OleDb.OleDbCommand("", vfp_con)
            ' Fixed prices are filtered by the separate sab_kl_sia key list.
            sql_txt = String.Format("SELECT key_p,key_m,prise2 FROM prise_sab WHERE INLIST(key_m,{0})", inlist_sql(sab_kl_sia, dcD))
            dcD.CommandText = sql_txt
            daD = New OleDb.OleDbDataAdapter(dcD)
            daD.Fill(sab_pr_d)
            For Each row As DataRow In sab_pr_d.Rows
                Dim xm_node_sp As XElement
                xm_node_sp = New XElement(node_sia_sab)
                Dim sab_pr_node = myRoot.Element("Sabit_Pr")
                sab_pr_node.Add(xm_node_sp)
                Try
                    xm_node_sp.Elements("Key_p").Value = CStr(row.Item("Key_p"))
                    xm_node_sp.Elements("Price2").Value = CDec(row.Item("Prise2")).ToString("G", culture1)
                    xm_node_sp.Elements("Key_m").Value = CStr(row.Item("Key_m"))
                Catch
                    xm_node_sp.Elements("Status").Value = -1
                    my_str = "შეცდომა ჩანაწერში"
                    err = True
                End Try
            Next

            ' Reached only when every query has finished, so Status is 10 even if some rows carry
            ' Status -1.
            err = False

        Catch ex As Exception
            ' Any query or adapter failure stops the remaining data sets; whatever was added
            ' before the failure stays in the response.
            my_str = ex.Message
            err = True
        Finally
            ' The connection is closed on both the success and the exception paths.
            vfp_con.Close()
        End Try
        ' Status -10 goes with the last message recorded in my_str, which is the exception text
        ' when a query failed.
        If err Then

            myRoot.Elements("Status").Value = -10
            myRoot.Elements("Err_msg").Value = my_str

        Else

            myRoot.Elements("Status").Value = 10

        End If

        ' The same conversion is used on every return path, so callers always get an XmlNode.
        Return XElement_to_xmlNode1(myRoot)

    End Function

End Class
