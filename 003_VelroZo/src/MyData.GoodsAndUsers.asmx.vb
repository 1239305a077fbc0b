Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Data
Imports System.Xml
Imports System.Security.Cryptography

Imports System.Xml.Serialization
Imports System.Xml.Linq
Imports VelroZo.RsGe


Partial Public Class MyData
    Inherits System.Web.Services.WebService

    ''' <summary>
    ''' Saves one product from the goods XML node and returns an rt_Objects node with Status, ID and
    ''' Err_msg. A positive Key_p updates that product and writes two prod_old rows (the stored
    ''' values, then the new values) before the update. Key_p of zero or less creates a product with
    ''' the next free key and logs it to prod_old. All writes share one transaction, and any
    ''' exception rolls it back.
    ''' </summary>
    <WebMethod()> _
     Public Function set_Goods(ByVal su As String, ByVal sp As String, ByVal goods As XmlNode) As XmlNode
        ' Response template. Every path, errors included, fills Status and Err_msg here, so the
        ' caller always gets the same shape.
        Dim ret_val As XElement = <rt_Objects><Status>0</Status><ID>0</ID><Err_msg></Err_msg></rt_Objects>
        Dim ret_val1 As XmlNode = Nothing
        Dim s_in As String
        Dim sa_in() As String
        ' get_dir returns "code|text". A negative code means the text is an error message to pass
        ' back. Otherwise the text is used as the FoxPro data source path.
        s_in = get_dir(su, sp)
        sa_in = s_in.Split("|")
        If CInt(sa_in(0)) < 0 Then
            ret_val.<Status>.Value = CInt(sa_in(0))
            ret_val.<Err_msg>.Value = sa_in(1)
        Else
            Dim p_log1 As Boolean = True
            Dim err_msg1 As String = ""

            If p_log1 Then
                ' Open is outside the Try, so a failure to connect is not turned into Status -8
                ' and propagates to the caller instead.
                vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" + sa_in(1))
                vfp_con.Open()
                Dim trans As OleDbTransaction = Nothing
                Try
                    Dim suliteli1 As Integer = 1
                    Dim R_in As Integer
                    Dim Mytbl2 As DataTable
                    Dim Unit_idn, Vat_type, Enb1n As Integer
                    Dim Unit_idx As String
                    ' The XmlNode indexer returns the first child element with that name. A
                    ' missing element gives Nothing, and .InnerText then throws into the Catch
                    ' below, giving Status -8.
                    Unit_idn = CInt(goods("UNIT_ID").InnerText)
                    Unit_idx = ""
                    ' Free-text unit names are kept only for unit code 99. For any other code, ert
                    ' is written as an empty string.
                    If Unit_idn = 99 Then Unit_idx = goods("UNIT_TXT").InnerText.Trim

                    Vat_type = CInt(goods("VAT_TYPE").InnerText)
                    Enb1n = CInt(goods("Enb1").InnerText)

                    Dim Key_pn, Key_pjn As Integer
                    Dim Price1n, Price2n As Double
                    Key_pn = CInt(goods("Key_p").InnerText)
                    Key_pjn = CInt(goods("Key_pj").InnerText)
                    ' XmlConvert parses in the invariant culture, so "12.50" yields 12.5 whatever
                    ' the server's regional settings are.
                    Price1n = XmlConvert.ToDouble(goods("Price1").InnerText.Trim)
                    Price2n = XmlConvert.ToDouble(goods("Price2").InnerText.Trim)

                    If Key_pn > 0 Then

                        Mytbl2 = New DataTable
                        ' Reads the row as it is stored now, so it can be copied into the history
                        ' before being overwritten.
                        daD = New OleDbDataAdapter("SELECT bar_kod,name,prise1,prise2,key_pj,ert_kd,ert,dbg_tp,dgg,akt FROM produqti WHERE key_p=?", vfp_con)
                        daD.SelectCommand.Parameters.AddWithValue("key_p", Key_pn)
                        daD.Fill(Mytbl2)

                        Dim rr1 As DataRow = Mytbl2(0)
                        ' The transaction starts only after the read. If no row has this key,
                        ' Mytbl2(0) throws first, trans is still Nothing, and the Catch skips the
                        ' rollback.
                        trans = vfp_con.BeginTransaction()

                        Dim Unit_id1 As String = ""

                        ' If ert is DBNull, CStr throws, the error is swallowed, and the history
                        ' row gets an empty unit instead.
                        Try
                            Unit_id1 = Trim(CStr(Mytbl2(0).Item("ert")))
                        Catch ex As Exception

                        End Try


                        ' Boolean columns are turned into FoxPro logical literals so they can be
                        ' spliced directly into the SQL text.
                        Dim vat_t1 As String = IIf(CBool(Mytbl2(0).Item("dgg")), ".t.", ".f.")
                        Dim pr_a1 As String = IIf(CBool(Mytbl2(0).Item("akt")), ".t.", ".f.")

                        ' Values in {n} slots are formatted into the text, while ? marks are bound
                        ' below. OLE DB binds parameters by position, so the AddWithValue calls
                        ' must follow the order of the ? marks, and their names are ignored.
                        sql_txt = String.Format(System.Globalization.CultureInfo.InvariantCulture, "INSERT INTO prod_old (key_p,bar_code,name,prise2,key_pj,ert_kd,ert,dgg,akt,prise1) VALUES (?,?,?,{3},{4},{5},?,{7},{8},{9})", _
                                Key_pn, Trim(CStr(Mytbl2(0).Item("bar_kod"))), Trim(CStr(Mytbl2(0).Item("name"))), Mytbl2(0).Item("prise2"), Mytbl2(0).Item("Key_pj"), _
                                Mytbl2(0).Item("ert_kd"), Unit_id1, vat_t1, pr_a1, Mytbl2(0).Item("prise1"))


                        dcD = New OleDbCommand(sql_txt, vfp_con, trans)
                        dcD.Parameters.AddWithValue("key_p", Key_pn)
                        dcD.Parameters.AddWithValue("bar_code", Trim(CStr(Mytbl2(0).Item("bar_kod"))))
                        dcD.Parameters.AddWithValue("name", Trim(CStr(Mytbl2(0).Item("name"))))
                        dcD.Parameters.AddWithValue("ert", Unit_id1)
                        dcD.ExecuteNonQuery()




                        ' Second history row: the incoming values. Parameter order: key_p,
                        ' bar_code, name, prise2, key_pj, ert, prise1. dgg is .t. when VAT_TYPE is
                        ' 0, and akt is .t. when Enb1 is 1.
                        sql_txt = String.Format("INSERT INTO prod_old (key_p,bar_code,name,prise2,key_pj,ert_kd,ert,dgg,akt,prise1) VALUES (?,?,?,?,?,{5},?,{7},{8},?)", _
                               Key_pn, goods("BAR_CODE").InnerText.Trim, goods("W_NAME").InnerText.Trim, _
                               Price2n, Key_pjn, Unit_idn, Unit_idx, IIf(Vat_type = 0, ".t.", ".f."), IIf(Enb1n = 1, ".t.", ".f."), Price1n)


                        dcD = New OleDbCommand(sql_txt, vfp_con, trans)
                        dcD.Parameters.AddWithValue("key_p", Key_pn)
                        dcD.Parameters.AddWithValue("bar_code", goods("BAR_CODE").InnerText.Trim)
                        dcD.Parameters.AddWithValue("name", goods("W_NAME").InnerText.Trim)
                        dcD.Parameters.AddWithValue("prise2", Price2n)
                        dcD.Parameters.AddWithValue("key_pj", Key_pjn)
                        dcD.Parameters.AddWithValue("ert", Unit_idx)
                        dcD.Parameters.AddWithValue("prise1", Price1n)
                        dcD.ExecuteNonQuery()


                        ' {7} writes the raw VAT_TYPE number into dbg_tp and {8} writes its
                        ' derived logical into dgg. The ? order is bar_kod, name, prise2, key_pj,
                        ' ert, prise1, key_p, matching the parameter list below.
                        sql_txt = String.Format("UPDATE produqti SET bar_kod=?,name=?,prise2=?,key_pj=?,ert_kd={5},ert=?,dbg_tp={7},dgg={8},akt={9},prise1=? WHERE key_p=?", _
                             Key_pn, goods("BAR_CODE").InnerText.Trim, goods("W_NAME").InnerText.Trim, _
                             Price2n, Key_pjn, Unit_idn, Unit_idx, Vat_type, IIf(Vat_type = 0, ".t.", ".f."), IIf(Enb1n = 1, ".t.", ".f."))


                        dcD = New OleDbCommand(sql_txt, vfp_con, trans)
                        dcD.Parameters.AddWithValue("bar_kod", goods("BAR_CODE").InnerText.Trim)
                        dcD.Parameters.AddWithValue("name", goods("W_NAME").InnerText.Trim)
                        dcD.Parameters.AddWithValue("prise2", Price2n)
                        dcD.Parameters.AddWithValue("key_pj", Key_pjn)
                        dcD.Parameters.AddWithValue("ert", Unit_idx)
                        dcD.Parameters.AddWithValue("prise1", Price1n)
                        dcD.Parameters.AddWithValue("key_p", Key_pn)
                        dcD.ExecuteNonQuery()
                        ' The returned ID is the Key_p text exactly as the request sent it.
                        ret_val.<ID>.Value = goods("Key_p").InnerText


                    Else
                        R_in = 1
                        ' With DELETED OFF, rows marked deleted still count in MAX below, so a new
                        ' key never reuses a deleted product's key.
                        dcD = New OleDbCommand("SET DELETED OFF", vfp_con)
                        dcD.ExecuteNonQuery()
                        dcD = New OleDbCommand("SET NULL OFF", vfp_con)
                        dcD.ExecuteNonQuery()

                        ' A new key is the current maximum plus one. For example, a maximum of 41
                        ' gives key_p 42, which is used for both produqti and prod_old. This read
                        ' and the SET commands run before the transaction begins.
                        dcD = New OleDbCommand("SELECT max(key_p) k_p FROM produqti", vfp_con)

                        Dim kp1 As Object = dcD.ExecuteScalar
                        If IsNothing(kp1) OrElse IsDBNull(kp1) Then
                        Else
                            R_in = CInt(kp1)
                        End If

                        trans = vfp_con.BeginTransaction()
                        ' Insert order of ? marks: bar_kod, name, prise2, key_pj, ert, prise1. The
                        ' key, unit code, dgg, dbg_tp and akt are formatted into the text, and
                        ' kuti is always 1.
                        dcD = New OleDbCommand(String.Format("INSERT INTO produqti (key_p,bar_kod,name,prise2,key_pj,ert_kd,ert,dgg,dbg_tp,akt,prise1,kuti) VALUES ({0},?,?,?,?,{5},?,{7},{8},{9},?,1)", _
                               R_in + 1, goods("BAR_CODE").InnerText.Trim, goods("W_NAME").InnerText.Trim, _
                               Price2n, Key_pjn, Unit_idn, Unit_idx, IIf(Vat_type = 0, ".t.", ".f."), Vat_type, IIf(Enb1n = 1, ".t.", ".f."), Price1n), vfp_con, trans)
                        dcD.Parameters.AddWithValue("bar_kod", goods("BAR_CODE").InnerText.Trim)
                        dcD.Parameters.AddWithValue("name", goods("W_NAME").InnerText.Trim)
                        dcD.Parameters.AddWithValue("prise2", Price2n)
                        dcD.Parameters.AddWithValue("key_pj", Key_pjn)
                        dcD.Parameters.AddWithValue("ert", Unit_idx)
                        dcD.Parameters.AddWithValue("prise1", Price1n)

                        dcD.ExecuteNonQuery()

                        ' Logs the new product to prod_old under the same computed key, inside the
                        ' same transaction.
                        sql_txt = String.Format("INSERT INTO prod_old (key_p,bar_code,name,prise2,key_pj,ert_kd,ert,dgg,akt,prise1) VALUES ({0},?,?,?,?,{5},?,{7},{8},?)", _
                               R_in + 1, goods("BAR_CODE").InnerText.Trim, goods("W_NAME").InnerText.Trim, _
                               Price2n, Key_pjn, Unit_idn, Unit_idx, IIf(Vat_type = 0, ".t.", ".f."), IIf(Enb1n = 1, ".t.", ".f."), Price1n)


                        dcD = New OleDbCommand(sql_txt, vfp_con, trans)
                        dcD.Parameters.AddWithValue("bar_code", goods("BAR_CODE").InnerText.Trim)
                        dcD.Parameters.AddWithValue("name", goods("W_NAME").InnerText.Trim)
                        dcD.Parameters.AddWithValue("prise2", Price2n)
                        dcD.Parameters.AddWithValue("key_pj", Key_pjn)
                        dcD.Parameters.AddWithValue("ert", Unit_idx)
                        dcD.Parameters.AddWithValue("prise1", Price1n)
                        dcD.ExecuteNonQuery()

                        ret_val.<ID>.Value = CStr(R_in + 1)
                    End If

                    ' Status is set to 1 before Commit. If Commit throws, the Catch overwrites it
                    ' with -8.
                    ret_val.<Status>.Value = CStr(suliteli1)

                    trans.Commit()
                Catch ex As Exception
                    ' Any failure rolls back every write made in this call and reports -8 with the
                    ' exception text.
                    If trans IsNot Nothing Then trans.Rollback()
                    ret_val.<Status>.Value = -8
                    ret_val.<Err_msg>.Value = ex.Message
                Finally
                    vfp_con.Close()
                End Try
            Else
                ret_val.<Status>.Value = CStr(-9)
                ret_val.<Err_msg>.Value = "მოთხოვნა ცარიელია"
            End If
        End If
        ret_val1 = XElement_to_xmlNode1(ret_val)
        Return ret_val1
    End Function
    ''' <summary>
    ''' Logs a user in against the users table. On success it returns five permission flags joined
    ''' by "|". Failures return a code from -1 to -4 followed directly by a message.
    ''' </summary>
    <WebMethod>
    Public Function Check(ByVal su As String, ByVal sp As String) As String
        Try

            ' dt_mt is a shared field, so it is emptied first to stop rows from an earlier call
            ' piling up. Any error from clearing it is ignored.
            dt_mt.Clear()
        Catch ex As Exception

        End Try

        Dim ret_val As String
        ' This local connection hides the vfp_con field. It always points at us_dir1, not at a
        ' per-user directory.
        Dim vfp_con As New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" + us_dir1)
        vfp_con.Open()
        Try
            ' Only enabled users (enb1>0) are found. The login is matched after trimming and
            ' lowercasing on both sides, so "Admin " matches "admin".
            daD = New OleDbDataAdapter("SELECT ini_fl,pass,admin_ufl,red_ufl,wak_ufl,stum_ufl,flg_ufl FROM users WHERE enb1>0 AND LOWER(allt(user))==?", vfp_con)
            daD.SelectCommand.Parameters.AddWithValue("user", su.ToLower.Trim)
            daD.Fill(dt_mt)

            If dt_mt.Rows.Count = 0 Then
                ret_val = "-1მომხმარებელი არ მოიძებნა"
            Else
                ' Passwords are stored encrypted. The stored value is decrypted and compared with
                ' the supplied one, and only the first matching row is used.
                Dim p_1 As String = wrapper.DecryptData(Trim(CStr(dt_mt(0).Item("pass"))))
                Try
                    ' String.Equals is an ordinal, case-sensitive match, with only the supplied
                    ' password trimmed.
                    If p_1.Equals(sp.Trim) Then

                        ' Order of the flags in the result: admin_ufl, red_ufl, wak_ufl, stum_ufl,
                        ' flg_ufl.
                        ret_val = Trim(dt_mt(0).Item("admin_ufl").ToString) + "|" + Trim(dt_mt(0).Item("red_ufl").ToString) + _
                        "|" + Trim(dt_mt(0).Item("wak_ufl").ToString) + "|" + Trim(dt_mt(0).Item("stum_ufl").ToString) + "|" + Trim(CStr(dt_mt(0).Item("flg_ufl")))

                    Else
                        ret_val = "-2პაროლი არასწორია"
                    End If
                Catch ex As Exception
                    ret_val = "-3" + ex.Message
                End Try

            End If
        Catch ex As Exception
            ret_val = "-4" + ex.Message
        Finally
            vfp_con.Close()
        End Try

        Return ret_val
    End Function
    ''' <summary>
    ''' Same lookup as Check, but it returns only an outcome. An empty string means the login and
    ''' password match, and any non-empty text is the reason they don't.
    ''' </summary>
    <WebMethod>
    Public Function Check_User(ByVal su As String, ByVal sp As String) As String
        Try

            dt_mt.Clear()
        Catch ex As Exception

        End Try

        Dim ret_val As String
        Dim vfp_con As New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" + us_dir1)
        vfp_con.Open()
        Try
            daD = New OleDbDataAdapter("SELECT ini_fl,pass FROM users WHERE enb1>0 AND LOWER(allt(user))==?", vfp_con)
            daD.SelectCommand.Parameters.AddWithValue("user", su.ToLower.Trim)
            daD.Fill(dt_mt)

            If dt_mt.Rows.Count = 0 Then
                ret_val = "ასეთი მომხმარებელი ბაზაში არ არის"
            Else
                Dim p_1 As String = wrapper.DecryptData(Trim(CStr(dt_mt(0).Item("pass"))))
                Try
                    If p_1.Equals(sp.Trim) Then
                        ret_val = ""
                    Else
                        ret_val = "მომხმარებლის პაროლი არასწორია"
                    End If
                Catch ex As Exception
                    ret_val = "შეცდომა პაროლის შემოწმებისას"
                End Try

            End If
        Catch ex As Exception
            ret_val = "შეცდომა მთავარ ბაზასთან დაკავშირებისას"
        Finally
            vfp_con.Close()
        End Try

        Return ret_val
    End Function


    ''' <summary>
    ''' Converts whatever Prox_zd.get_server_time returns with CDate. A value that cannot be
    ''' converted throws InvalidCastException.
    ''' </summary>
    <WebMethod(Description:="საგადასახადო სერვერის დრო yyyy-MM-ddTHH:mm:ss")>
    Public Function RsGe_Time() As Date
        Return CDate(Prox_zd.get_server_time)
    End Function

    ''' <summary>
    ''' Stores a price for one product. When fs_tpp1 is False, it overwrites prise2 in produqti.
    ''' When True, it writes a store price in prise_sab keyed by key_m and key_p. Status 1 means a
    ''' base update or a new store row, and Status 2 means an existing store row was updated.
    ''' </summary>
    <WebMethod()> _
    Public Function Save_sacx_price(ByVal su As String, ByVal sp As String, ByVal key_p As Integer, ByVal price As Decimal, ByVal fs_tpp1 As Boolean, ByVal key_m As Integer) As XmlNode
        Dim ret_val As XElement = <rt_Objects><Status>0</Status><Err_msg></Err_msg></rt_Objects>
        Dim ret_val1 As XmlNode = Nothing
        Dim s_in As String
        Dim sa_in() As String
        s_in = get_dir(su, sp)
        sa_in = s_in.Split("|")
        If CInt(sa_in(0)) < 0 Then
            ret_val.<Status>.Value = CInt(sa_in(0))
            ret_val.<Err_msg>.Value = sa_in(1)
        Else
            Dim p_log1 As Boolean = True
            Dim err_msg1 As String = ""

            If p_log1 Then
                vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" + sa_in(1))
                vfp_con.Open()
                Try

                    ' Each statement here runs on its own with no transaction, so only one write
                    ' happens per call.
                    dcD = New OleDbCommand("SET NULL OFF", vfp_con)
                    dcD.ExecuteNonQuery()

                    Dim sta_i1 As Integer = 1

                    If fs_tpp1 = False Then
                        dcD = New OleDbCommand(String.Format(System.Globalization.CultureInfo.InvariantCulture, "UPDATE produqti SET prise2={1} WHERE key_p={0}", key_p, price), vfp_con)
                    Else

                        ' This lookup decides between update and insert. ExecuteScalar returns the
                        ' key when a row for this store and product exists.
                        dcD = New OleDbCommand(String.Format("SELECT key_p FROM prise_sab WHERE key_m={0} AND key_p={1}", key_m, key_p), vfp_con)
                        Dim ob_key As Object = dcD.ExecuteScalar
                        ' The comparison is late-bound. When no row is found, Nothing compares as
                        ' 0, so the code goes to the insert branch.
                        If ob_key = key_p Then
                            sta_i1 = 2
                            dcD = New OleDbCommand(String.Format(System.Globalization.CultureInfo.InvariantCulture, "UPDATE prise_sab SET prise2={2} WHERE key_m={0} AND key_p={1}", key_m, key_p, price), vfp_con)
                        Else
                            ' A new store row starts with k_prise equal to prise2. Later updates
                            ' change only prise2.
                            dcD = New OleDbCommand(String.Format(System.Globalization.CultureInfo.InvariantCulture, "INSERT INTO prise_sab (key_m,key_p,prise2,k_prise) VALUES ({0},{1},{2},{2})", key_m, key_p, price), vfp_con)
                        End If
                    End If


                    dcD.ExecuteNonQuery()
                    ret_val.<Status>.Value = CStr(sta_i1)

                Catch ex As Exception
                    ' Any failure reports -8 with the exception text. Nothing has been written by
                    ' then, since the write is the last step.
                    ret_val.<Status>.Value = -8
                    ret_val.<Err_msg>.Value = ex.Message
                Finally
                    vfp_con.Close()
                End Try
            Else
                ret_val.<Status>.Value = CStr(-9)
                ret_val.<Err_msg>.Value = "მოთხოვნა ცარიელია"
            End If
        End If
        ' Errors from get_dir and exceptions both reach this point, so the caller always gets
        ' Status and Err_msg.
        ret_val1 = XElement_to_xmlNode1(ret_val)
        Return ret_val1
    End Function

End Class
