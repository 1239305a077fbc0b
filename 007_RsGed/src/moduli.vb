' Uploads, closes and cancels goods waybills through the Prox_zd service proxy and mirrors the
' results into local Visual FoxPro tables over OLE DB. flags1 has to run first: it finds the ini
' file, loads and decrypts the credentials that every proxy call takes, and sets the data folder
' and barcode mode that the upload routines read. Each per-row routine takes one grid DataRow and
' opens its own VFP connection on vfp__dz_dir. It writes its outcome text into the row's shen2
' column and adds to flg_err1 or sets fat_err1 on failure. error_val_search turns service error
' codes into text and caches the service's code list in a local Access file. A group of
' character-mapping functions converts names between the stored text and the code points sent to
' or received from the service.
Imports System.Data.OleDb

Module moduli
    Public gamk1a As String
    ''' <summary>
    ''' Each routine that touches the VFP tables replaces this with a new connection and closes it
    ''' in its Finally block, so no connection is held open between calls.
    ''' </summary>
    Public VFP_con As OleDbConnection
    Public vfp_dstr_dir As String
    ''' <summary>
    ''' Data Source folder for every VFP connection in this module. flags1 sets it from the ini
    ''' DirSrv key and falls back to the data folder under the startup path.
    ''' </summary>
    Public vfp__dz_dir As String
    Public vfp__tmp_dir As String
    Public vfp_app_tmp8 As String
    ''' <summary>
    ''' Service user name, with its decrypted password in RS_sp1. Every Prox_zd call takes both, and
    ''' error_val_search switches to a fixed pair of credentials when either one is empty.
    ''' </summary>
    Public RS_su1 As String
    Public RS_sp1 As String
    ''' <summary>
    ''' Service-side waybill ID, taken from the rsge column, of the row most recently closed or
    ''' cancelled.
    ''' </summary>
    Public RS_dz_zd_ID1 As Integer
    Public uS_Id As Integer
    Public saw_Par1 As String
    Public par_arr1() As Object
    ''' <summary>
    ''' Passphrase for the Simple3Des wrapper that flags1 uses to decrypt the stored service
    ''' password.
    ''' </summary>
    Public Const My_Ps1 As String = "<encryption-passphrase>"
    Public ini As IniReader.Org.Mentalis.Files.IniReader
    ''' <summary>
    ''' When True, siebi fills the lookup arrays from built-in lists and does not call the service.
    ''' flags1 reads it from the ini tr_ekonom key, which defaults to true.
    ''' </summary>
    Public tr_ekon1 As Boolean
    ''' <summary>
    ''' Number of saved user entries in the ini users section. It is the upper bound of the scan in
    ''' findUsers.
    ''' </summary>
    Public Us_Rd1 As Integer
    Public avT_Con1 As Boolean
    Public cmd As OleDbCommand
    Public drdr As OleDbDataReader
    Public dadp As OleDbDataAdapter
    Public Access_con As OleDbConnection
    Public txt_sql As String
    Public dadp_ac As OleDbDataAdapter
    Public dcmd_ac As OleDbCommand
    Public drdr_ac As OleDbDataReader
    Public tm_beg1 As String = "08:00:00"
    Public tm_end1 As String = "23:59:59"
    Public flg_sheckveta As Boolean = False
    ''' <summary>
    ''' Running count of rows that failed validation or that the service rejected. The routines here
    ''' only ever increment it, so a caller that wants a count per batch must reset it beforehand.
    ''' </summary>
    Public flg_err1 As Integer = 0
    ''' <summary>
    ''' Service proxy behind every remote call here: the login check, saving, closing, deleting and
    ''' cancelling waybills, and fetching units, types, transport types and error codes.
    ''' </summary>
    Public Prox_zd As New RsGe.WayBills
    Public m_bnk_ang As String = ""
    ''' <summary>
    ''' Seller ID sent as SELER_UN_ID. flags1 treats a value of 0 after the login form as not logged
    ''' in.
    ''' </summary>
    Public RS_un_id1 As Integer = 0
    Public rs_s_user_id1 As Integer = 0
    Public wrapper As New Simple3Des(My_Ps1)
    ''' <summary>
    ''' Two-column lookup arrays with the ID in column 0 and the name in column 1, for units,
    ''' waybill types and transport types. siebi resizes and fills them.
    ''' </summary>
    Public saq_ert1(1, 1), synotec_tp1(1, 1), trans_tp1(1, 1) As String
    Public tmp_nd1 As System.Xml.XmlNode = Nothing
    ''' <summary>
    ''' Barcode mode set by flags1. False sends each product's barcode text as BAR_CODE and maps the
    ''' reply back through a local table. True sends the product key key_p and reads it straight
    ''' back.
    ''' </summary>
    Public saq_kd11 As Boolean = True
    Public k_zd1 As Integer = 0
    ''' <summary>
    ''' Shared scratch buffer for SQL text. Each routine overwrites it, so its content means
    ''' something only until the next statement is built.
    ''' </summary>
    Public txt_con_st1 As String = ""
    Public Par_1, Par_2 As Integer
    Public xml_er1 As System.Xml.XmlNode = Nothing
    Public dt_tmp As String = ""
    ''' <summary>
    ''' Full path of the ini file, set by flags1 and written to by flg2.
    ''' </summary>
    Public fl_nm_ini As String = ""
    Public sql_txt As String = ""
    ''' <summary>
    ''' Suffix appended to every table name in the upload queries. Both upload routines reset it to
    ''' empty before building their SQL.
    ''' </summary>
    Public tbl_ind As String = ""
    ''' <summary>
    ''' Set to -2 when a close, a cancel or the local save after an upload throws, and to -7 when
    ''' any other exception escapes an upload. Nothing in this module resets it.
    ''' </summary>
    Public fat_err1 As Integer = 0
    ''' <summary>
    ''' Receives the goods table rebuilt from the service's reply during the last upload.
    ''' </summary>
    Public dt_tmp_dt1 As DataTable

    ''' <summary>
    ''' Copies the saved credentials and the saved user list from the registry (GetSetting) into the
    ''' ini file, but only when both the registry user and password are non-blank. Returns False
    ''' after copying and True when there was nothing to copy. flags1 uses this result to decide
    ''' whether to show the login form.
    ''' </summary>
    Private Function flg2() As Boolean
        flg2 = True
        If Len(GetSetting("FENLEREN_R_RS", "Def_Us", "user", "").Trim) > 0 And Len(GetSetting("FENLEREN_R_RS", "Def_Us", "pass", "").Trim) > 0 Then
            writeIni(fl_nm_ini, "Def_Us", "user", GetSetting("FENLEREN_R_RS", "Def_Us", "user", ""))
            writeIni(fl_nm_ini, "Def_Us", "pass", GetSetting("FENLEREN_R_RS", "Def_Us", "pass", ""))
            writeIni(fl_nm_ini, "Def_Us", "un_id", GetSetting("FENLEREN_R_RS", "Def_Us", "un_id", "0"))
            writeIni(fl_nm_ini, "Def_Us", "Pass_Save", GetSetting("FENLEREN_R_RS", "Def_Us", "Pass_Save", ""))
            writeIni(fl_nm_ini, "Def_Us", "avT_Con", GetSetting("FENLEREN_R_RS", "Def_Us", "avT_Con", ""))
            writeIni(fl_nm_ini, "Def_Us", "s_user_id1", GetSetting("FENLEREN_R_RS", "Def_Us", "s_user_id1", "0"))
            ' The tr_ekonom value is read from the registry's mtavari section and written into the
            ' ini section that flags1 later reads it from.
            writeIni(fl_nm_ini, "FENLEREN_R_RS", "tr_ekonom", GetSetting("FENLEREN_R_RS", "mtavari", "tr_ekonom", "True"))
            ' Copies entries user1..userN together with their us_ps and us_P_ck companions. A
            ' count of 0 writes only the count.
            Dim usr_nums1 As Integer = CInt(GetSetting("FENLEREN_R_RS", "users", "numbs1", "0"))
            writeIni(fl_nm_ini, "users", "numbs1", CStr(usr_nums1))
            For ik = 1 To usr_nums1
                writeIni(fl_nm_ini, "users", "user" & ik.ToString, GetSetting("FENLEREN_R_RS", "users", "user" & ik.ToString, ""))
                writeIni(fl_nm_ini, "users", "us_ps" & ik.ToString, GetSetting("FENLEREN_R_RS", "users", "us_ps" & ik.ToString, ""))
                writeIni(fl_nm_ini, "users", "us_P_ck" & ik.ToString, GetSetting("FENLEREN_R_RS", "users", "us_P_ck" & ik.ToString, ""))
            Next
            flg2 = False
        End If
    End Function

    ''' <summary>
    ''' Closes one uploaded waybill on the service and, on success, marks it closed locally. The row
    ''' must carry rsge (the service ID), key_zd and zd_tp1. A status of 1 means success. -1, -100
    ''' and -101 get fixed messages, and any other code is looked up through error_val_search. Every
    ''' result of 0 or below adds one to flg_err1.
    ''' </summary>
    Public Function synotec_dasruleba(ByVal cr_roW1 As DataRow) As Boolean
        ' The connection is opened before the Try, so a failure to open reaches the caller and is
        ' not written into shen2.
        VFP_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
        VFP_con.Open()
        Try
            RS_dz_zd_ID1 = Int(cr_roW1("rsge"))
            k_zd1 = Int(cr_roW1("key_zd"))
            Dim flg_rs = 0
            flg_rs = Prox_zd.close_waybill(RS_su1, RS_sp1, RS_dz_zd_ID1)

            If flg_rs = 1 Then
                ' Type 4 waybills are stored in gzis and all other types in synotec. The local
                ' record is found by its service ID, and stat_rs is set to 2.
                txt_con_st1 = "update " & IIf(CInt(cr_roW1("zd_tp1")) = 4, "gzis", "synotec") & " set stat_rs=2 WHERE rsge=" & RS_dz_zd_ID1
                Dim zeddcm2a As New OleDb.OleDbCommand(txt_con_st1, VFP_con)
                zeddcm2a.ExecuteNonQuery()
                cr_roW1("shen2") = "დასრულდა"
            ElseIf flg_rs = -1 Then
                cr_roW1("shen2") = "ოპერაცია არ შესრულდა"
            ElseIf flg_rs = -100 Then
                cr_roW1("shen2") = " მომხმარებლის სახელი ან პაროლი არასწორია"
            ElseIf flg_rs = -101 Then
                cr_roW1("shen2") = "სხვისი ზედნადებს და ვერ დახურავთ"
            Else
                cr_roW1("shen2") = error_val_search(flg_rs, "")
            End If
            If flg_rs <= 0 Then
                flg_err1 += 1
            End If
        Catch ex As System.Exception
            ' An exception, including a failed local update after a successful close, puts its
            ' message into shen2 and sets fat_err1 to -2 without touching flg_err1.
            cr_roW1("shen2") = ex.Message
            fat_err1 = -2
        Finally
            VFP_con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Removes one waybill on the service. A row whose stat_rs is 0 is deleted outright, and any
    ''' other status is cancelled. st1 and st2 hold the matching words for the success message and
    ''' for the message about another owner's waybill (code -101).
    ''' </summary>
    Public Function synotec_gauqmeba(ByVal cr_roW1 As DataRow) As Boolean
        VFP_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
        VFP_con.Open()
        Try
            RS_dz_zd_ID1 = Int(cr_roW1("rsge"))
            k_zd1 = Int(cr_roW1("key_zd"))
            Dim zd_stat_rs As Integer = Int(cr_roW1("stat_rs"))
            Dim st1 As String
            Dim st2 As String
            Dim flg_rs = 0
            If zd_stat_rs = 0 Then
                flg_rs = Prox_zd.del_waybill(RS_su1, RS_sp1, RS_dz_zd_ID1)
                st1 = "წაიშალა"
                st2 = "წაშლით"
            Else
                flg_rs = Prox_zd.ref_waybill(RS_su1, RS_sp1, RS_dz_zd_ID1)
                st1 = "გაუქმდა"
                st2 = "გააუქმებთ"
            End If

            If flg_rs = 1 Then
                ' Deletion and cancellation both mark the local record with stat_rs -2. The record
                ' is found by service ID in gzis for type 4 and in synotec otherwise.
                txt_con_st1 = "update " & IIf(CInt(cr_roW1("zd_tp1")) = 4, "gzis", "synotec") & " set stat_rs=-2 where rsge=" & RS_dz_zd_ID1
                Dim zeddcm2a As New OleDb.OleDbCommand(txt_con_st1, VFP_con)
                zeddcm2a.ExecuteNonQuery()
                cr_roW1("shen2") = st1
            ElseIf flg_rs = -1 Then
                cr_roW1("shen2") = "ოპერაცია არ შესრულდა"
            ElseIf flg_rs = -100 Then
                cr_roW1("shen2") = " მომხმარებლის სახელი ან პაროლი არასწორია"
            ElseIf flg_rs = -101 Then
                cr_roW1("shen2") = "სხვისი ზედნადებს და ვერ " & st2
            Else
                cr_roW1("shen2") = error_val_search(flg_rs, "")
            End If
            If flg_rs <= 0 Then
                flg_err1 += 1
            End If
        Catch ex As System.Exception
            cr_roW1("shen2") = ex.Message
            fat_err1 = -2
        Finally
            VFP_con.Close()
        End Try
    End Function
    ''' <summary>
    ''' Refreshes the local erteuli unit table from the service's unit list. Unit codes that are
    ''' missing are inserted and existing ones are renamed. Names pass through conv_geo_times_b
    ''' before they are stored.
    ''' </summary>
    Public Sub erteulebis_ganaxleba()
        Try
            ' The service call sits outside the inner Try, so a failed call is swallowed by the
            ' outer Catch before any connection is opened.
            Dim wayBill_Units As System.Xml.XmlNode = Prox_zd.get_waybill_units(RS_su1, RS_sp1)
            VFP_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
            VFP_con.Open()
            Try
                ' Any exception ends the loop silently. Units handled before the failure keep
                ' their changes and the remaining units are skipped.
                For Each tmp_nod0 As System.Xml.XmlNode In wayBill_Units.ChildNodes()
                    Dim ert_id As Integer = CInt(tmp_nod0("ID").InnerText)
                    If ert_id <> 12 Then


                        Dim tr_tp As Object
                        cmd = New OleDbCommand("SELECT ert_kd FROM erteuli WHERE ert_kd=?", VFP_con)
                        cmd.Parameters.AddWithValue("?", ert_id)
                        tr_tp = cmd.ExecuteScalar
                        ' ExecuteScalar returns Nothing when no row matches, and that is the
                        ' signal to insert rather than update.
                        If tr_tp Is Nothing Then
                            cmd = New OleDbCommand("INSERT INTO erteuli (ert_kd,ert) VALUES (?,?)", VFP_con)
                            cmd.Parameters.AddWithValue("?", ert_id)
                            cmd.Parameters.AddWithValue("?", conv_geo_times_b(tmp_nod0("NAME").InnerText))
                            cmd.ExecuteNonQuery()
                        Else
                            cmd = New OleDbCommand("UPDATE erteuli SET ert=? WHERE ert_kd=?", VFP_con)
                            cmd.Parameters.AddWithValue("?", conv_geo_times_b(tmp_nod0("NAME").InnerText))
                            cmd.Parameters.AddWithValue("?", ert_id)
                            cmd.ExecuteNonQuery()
                        End If
                    Else

                        ' Unit 12 is only ever updated, never inserted. Its stored name becomes
                        ' the first character of the converted name followed by chr(179).
                        cmd = New OleDbCommand("UPDATE erteuli SET ert=?+chr(179) WHERE ert_kd=?", VFP_con)
                        cmd.Parameters.AddWithValue("?", Mid(conv_geo_times_b(tmp_nod0("NAME").InnerText), 1, 1))
                        cmd.Parameters.AddWithValue("?", ert_id)
                        cmd.ExecuteNonQuery()


                    End If
                Next
            Catch ex As System.Exception

            Finally
                VFP_con.Close()
            End Try
        Catch ex2 As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uploads one waybill row and records the returned IDs locally. It validates the row, fills
    ''' the WAYBILL template from a header query chosen by waybill type, and turns the aggregated
    ''' goods lines into GOODS elements. It then calls save_waybill and, on success, writes the
    ''' service IDs back to the goods lines and the header. The outcome text goes into shen2.
    ''' synotec_atvirtva follows the same sequence, so changes to the XML or the queries usually
    ''' belong in both.
    ''' </summary>
    Public Function synotec_atv_sack(ByVal cr_roW1 As DataRow) As Boolean
        Dim salari_dema As String
        Dim zd_tip As Integer
        tbl_ind = ""
        zd_tip = CInt(cr_roW1("zd_tp1"))
        ' A waybill type of 0 is refused with a message and counts as a failure in flg_err1.
        If zd_tip = 0 Then
            cr_roW1("shen2") = "მიუთითეთ ზედნადების ტიპი"
            flg_err1 += 1
            Exit Function
        End If
        Dim dec_KEYMOMW_XC1 As String
        Dim XC1 As XElement
        Dim XCs1 As XElement
        ' Template holding every element the service may receive. Later steps either set or remove
        ' each element according to the type. Any element that is neither set nor removed, such as
        ' S_USER_ID, is sent empty.
        XC1 = <WAYBILL>
                  <GOODS_LIST/>
                  <ID/>
                  <PAR_ID/>
                  <TYPE/>
                  <STATUS/>
                  <BEGIN_DATE/>
                  <DELIVERY_DATE/>
                  <SELER_UN_ID/>
                  <BUYER_UN_ID/>
                  <S_USER_ID/>
                  <START_ADDRESS/>
                  <DRIVER_TIN/>
                  <DRIVER_NAME/>
                  <CHEK_DRIVER_TIN/>
                  <TRANS_ID/>
                  <CAR_NUMBER/>
                  <TRAN_COST_PAYER/>
                  <TRANSPORT_COAST/>
                  <BUYER_TIN/>
                  <BUYER_NAME/>
                  <CHEK_BUYER_TIN/>
                  <END_ADDRESS/>
                  <COMMENT/>
              </WAYBILL>

        ' Template for one goods line, cloned once per product. A_ID and VAT_TYPE start at 0.
        XCs1 = <GOODS>
                   <ID/>
                   <W_NAME/>
                   <UNIT_ID/>
                   <UNIT_TXT/>
                   <QUANTITY/>
                   <QUANTITY_EXT/>
                   <PRICE/>
                   <AMOUNT/>
                   <BAR_CODE/>
                   <STATUS/>
                   <A_ID>0</A_ID>
                   <VAT_TYPE>0</VAT_TYPE>
               </GOODS>

        dec_KEYMOMW_XC1 = Trim(cr_roW1("mk_kd"))
        ' A customer code equal to one of the three listed values is refused unless the seller ID
        ' equals the listed one. The message names the code, flg_err1 is not incremented, and no
        ' connection has been opened yet.
        If dec_KEYMOMW_XC1 = "1" Or dec_KEYMOMW_XC1 = "12345678910" Or dec_KEYMOMW_XC1 = "206322102" Then
            If RS_un_id1 <> 1149251 Then
                cr_roW1("shen2") = "სააიდენტიფიკაციო კოდი -" & dec_KEYMOMW_XC1 & " არასწორია"
                Exit Function
            End If
        End If
        VFP_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
        VFP_con.Open()

        salari_dema = ""
        Try
            ' Each waybill type has its own header query that yields one row with the aliases the
            ' later steps read. st_* columns give the start address and name_ct, city and misam
            ' the end address. md_*, nomeri, firmis and car_ucxo describe the driver and car, and
            ' key_kl, name_mk and ucxo_mk the buyer. Columns a type does not need are absent or
            ' constant zeros, so every later read is guarded by the same lists of types.
            Select Case zd_tip
                Case 1
                    ' Type 1 takes the end address from the key_mk object and the start address
                    ' from the key_gm object, and adds the driver and car. It has no buyer, so
                    ' dgg_tav is a constant 0.
                    salari_dema = "SELECT f.key_gm,f.key_mk,0 key_dg,f.misam,f.name_ct,f.city,f.rsge,f.stat_rs,c.pirad_nom md_tin,d.nomeri,d.firmis,0 sh1,0 stat1,0 dgg_tav,g.name_ct st_name_ct,g.city st_city,g.misam st_misam,c.ucxo md_ucxo,d.ucxo car_ucxo,c.name name_md "
                    salari_dema = salari_dema & String.Format(" from (((select a.key_gm,a.key_mk,b.city,b.name_ct,b.misam,a.key_mn,a.key_md,a.rsge,a.stat_rs from synotec{0} a inner join (SELECT a1.key_m,a1.key_kl,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) b on a.key_mk=b.key_m where a.key_zd={1}) f inner join tanamsh{0} c on f.key_md=c.key_t) inner join manq{0} d  on f.key_mn=d.key_mn) inner join (SELECT a1.key_m,a1.key_kl,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) g on F.key_gm=g.key_m ", tbl_ind, cr_roW1("key_zd"))

                Case 2
                    ' Type 2 also left-joins klients on trimmed key_kl to get dgg_tav and spc_kod.
                    ' nvl turns both into false when no client matches.
                    salari_dema = "SELECT a.key_gm,a.key_mk,a.rsge,a.key_dg,a.stat_rs,b.key_kl,b.city,b.name_ct,b.misam,g.name_ct st_name_ct,g.city st_city,g.misam st_misam,c.pirad_nom md_tin,d.nomeri,d.firmis,0 sh1,0 stat1,b.dgg_tav,c.ucxo md_ucxo,d.ucxo car_ucxo,c.name name_md,b.name_mk,b.ucxo_mk,b.spc_kod "
                    salari_dema = salari_dema & String.Format(" FROM (((synotec{0} a INNER JOIN (SELECT s.key_m,s.key_kl,s.city,s.misam,s.name_mk,s.ucxo_mk,s.name_ct,nvl(q.dgg_tav,.f.) dgg_tav,nvl(q.spc_kod,.f.) spc_kod FROM (SELECT a1.key_m,a1.key_kl,a1.city,a1.ucxo ucxo_mk,a1.name name_mk,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) s LEFT JOIN klients{0} q on allt(s.key_kl)==allt(q.key_kl)) b on a.key_mk=b.key_m)  inner join tanamsh{0} c on a.key_md=c.key_t) inner join manq{0} d  on a.key_mn=d.key_mn) inner join (SELECT a1.key_m,a1.key_kl,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) g on a.key_gm=g.key_m  where a.key_zd={1}", tbl_ind, cr_roW1("key_zd"))

                Case 3
                    ' Type 3 has no driver, car or end-address columns.
                    salari_dema = "SELECT a.key_gm,a.key_mk,a.rsge,a.key_dg,a.stat_rs,b.key_kl,g.city st_city,g.name_ct st_name_ct,g.misam st_misam,0 sh1,0 stat1,b.dgg_tav,b.name_mk,b.ucxo_mk,b.spc_kod "
                    salari_dema = salari_dema & String.Format(" from (synotec{0} a inner join (SELECT s.key_m,s.key_kl,s.name name_mk,s.ucxo ucxo_mk,nvl(q.dgg_tav,.f.) dgg_tav,nvl(q.spc_kod,.f.) spc_kod FROM momcod{0} s LEFT JOIN klients{0} q on allt(s.key_kl)==allt(q.key_kl)) b on a.key_mk=b.key_m) inner join (SELECT a1.key_m,a1.key_kl,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) g on a.key_gm=g.key_m where a.key_zd={1}", tbl_ind, cr_roW1("key_zd"))

                Case 4
                    ' Type 4 reads gzis, matching key_gz to the row's key_zd. key_rl is the start
                    ' object, and there is no buyer.
                    salari_dema = "SELECT a.key_rl key_gm,0 key_dg,g.city st_city,g.name_ct st_name_ct,g.misam st_misam,a.rsge,a.stat_rs,c.pirad_nom md_tin,d.nomeri,d.firmis,0 sh1,0 stat1,0 dgg_tav,c.ucxo md_ucxo,d.ucxo car_ucxo,c.name name_md "
                    salari_dema = salari_dema & String.Format(" from ((gzis{0} a inner join tanamsh{0} c on a.key_md=c.key_t) inner join manq{0} d  on a.key_mn=d.key_mn) inner join (SELECT a1.key_m,a1.key_kl,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) g on a.key_rl=g.key_m  where a.key_gz={1}", tbl_ind, cr_roW1("key_zd"))

                Case 5
                    ' Type 5 swaps the two objects. The key_gm object supplies the buyer and the
                    ' start address, and the key_mk object supplies the end address. The key_mk
                    ' alias carries a.key_gm, so the comment's object number refers to that
                    ' object.
                    salari_dema = "SELECT a.key_gm key_mk,a.key_mk key_gm,a.key_dg,a.rsge,a.stat_rs,b.key_kl,g.name_ct,g.city,g.misam,b.city st_city,b.name_ct st_name_ct,b.misam st_misam,c.pirad_nom md_tin,d.nomeri,d.firmis,0 sh1,0 stat1,b.dgg_tav,c.ucxo md_ucxo,d.ucxo car_ucxo,c.name name_md,b.name_mk,b.ucxo_mk,b.spc_kod "
                    salari_dema = salari_dema & String.Format(" from (((synotec{0} a inner join (SELECT s.key_m,s.key_kl,s.name_ct,s.city,s.name_mk,s.ucxo_mk,s.misam,nvl(q.dgg_tav,.f.) dgg_tav,nvl(q.spc_kod,.f.) spc_kod FROM (SELECT a1.key_m,a1.key_kl,a1.city,a1.name name_mk,a1.ucxo ucxo_mk,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) s LEFT JOIN klients{0} q on allt(s.key_kl)==allt(q.key_kl)) b on a.key_gm=b.key_m)  inner join tanamsh{0} c on a.key_md=c.key_t) inner join manq{0} d  on a.key_mn=d.key_mn) inner join (SELECT a1.key_m,a1.key_kl,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) g on a.key_mk=g.key_m  where a.key_zd={1}", tbl_ind, cr_roW1("key_zd"))

                Case 6
                    ' Type 6 has only the buyer side, with no start address, driver or car.
                    salari_dema = "SELECT a.key_gm,a.key_mk,a.rsge,a.key_dg,a.stat_rs,b.key_kl,b.city,b.misam,b.name_ct,0 sh1,0 stat1,b.dgg_tav,b.name_mk,b.ucxo_mk,b.spc_kod "
                    salari_dema = salari_dema & String.Format(" from synotec{0} a inner join (SELECT s.key_m,s.key_kl,s.name_mk,s.ucxo_mk,s.name_ct,s.city,s.misam,nvl(q.dgg_tav,.f.) dgg_tav,nvl(q.spc_kod,.f.) spc_kod FROM (SELECT a1.key_m,a1.key_kl,a1.name name_mk,a1.ucxo ucxo_mk,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) s LEFT JOIN klients{0} q on allt(s.key_kl)==allt(q.key_kl)) b on a.key_mk=b.key_m  where a.key_zd={1}", tbl_ind, cr_roW1("key_zd"))

            End Select
            Dim synotec_cmd As New OleDbCommand(salari_dema, VFP_con)
            Dim synotec_dadp As New OleDbDataAdapter(synotec_cmd)
            Dim dst1 As New DataSet
            synotec_dadp.Fill(dst1, "synotec")
            Dim n1 As Integer = dst1.Tables("synotec").Rows.Count
            ' Any count other than exactly one header row ends with a not-found message. This
            ' includes a missing driver or car dropping the row from an inner join. The Finally
            ' block still closes the connection.
            If n1 <> 1 Then
                cr_roW1("shen2") = "ჩანაწერი ვერ მოინახა"

                Exit Function
            End If
            Dim dt_r1 As DataRow = dst1.Tables("synotec").Rows(0)
            Dim zed1 As String = ""
            ' Client flag from klients, a constant 0 for types 1 and 4. When true it forces
            ' VAT_TYPE 1 on every goods line.
            Dim gakvetili1 As Boolean = dt_r1("dgg_tav")


            ' ID is the row's service ID, and an rsge of 0 also makes every line ID below 0.
            ' STATUS is stat_rs Mod 10, so 12 gives 2.
            XC1.<ID>.Value = cr_roW1("rsge")
            XC1.<STATUS>.Value = cr_roW1("stat_rs") Mod 10

            ' Only type 6 sends PAR_ID, taken from the row's key_gz.
            If zd_tip = 6 Then
                XC1.<PAR_ID>.Value = cr_roW1("key_gz")
            Else
                XC1.<PAR_ID>.Remove()
            End If
            XC1.<TYPE>.Value = zd_tip
            Dim dec_KEYMOMW_XC2 As String = ""
            Select Case zd_tip
                ' For buyer types the buyer TIN is the client's key_kl, which also selects the
                ' client-specific product codes in the goods query. When ucxo_mk is true,
                ' CHEK_BUYER_TIN is 0 and the name is sent. Otherwise it is 1 and the name element
                ' is dropped.
                Case 2, 3, 5, 6
                    XC1.<BUYER_TIN>.Value = Trim(dt_r1("key_kl"))
                    dec_KEYMOMW_XC2 = Trim(dt_r1("key_kl"))
                    If dt_r1("ucxo_mk") Then
                        XC1.<CHEK_BUYER_TIN>.Value = 0
                        XC1.<BUYER_NAME>.Value = conv_geoTimes(Trim(dt_r1("name_mk")))
                    Else
                        XC1.<CHEK_BUYER_TIN>.Value = 1
                        XC1.<BUYER_NAME>.Remove()
                    End If
                    ' The comment starts with an object marker. For example, key_mk 125 and key_dg
                    ' 3 give ობ:125,დაჯგ:3, while a key_dg of 0 or 1 adds nothing. txt_to_val
                    ' reads the ობ: marker back out of such text.
                    zed1 = "ობ:" & dt_r1("key_mk")
                    If dt_r1("key_dg") > 1 Then zed1 &= ",დაჯგ:" & dt_r1("key_dg")
                Case Else
                    XC1.<BUYER_TIN>.Remove()
                    XC1.<BUYER_NAME>.Remove()
                    XC1.<CHEK_BUYER_TIN>.Remove()
            End Select

            XC1.<BUYER_UN_ID>.Remove()
            Select Case zd_tip
                Case 1, 2, 5, 6
                    ' The address is the region name, or the city if there is no region name, then
                    ' ". " and the street text. An empty region with city C and street S gives "C.
                    ' S". A failed read, such as NULL in Trim, is ignored and leaves the prefix
                    ' empty.
                    Dim ad1_misam As String = ""
                    Try
                        ad1_misam = conv_geoTimes(Trim(dt_r1("name_ct")))
                    Catch
                    End Try
                    If ad1_misam.Length = 0 Then
                        Try
                            ad1_misam = conv_geoTimes(Trim(dt_r1("city")))
                        Catch
                        End Try
                    End If
                    If ad1_misam.Length > 0 Then
                        ad1_misam = ad1_misam & ". "
                    End If
                    XC1.<END_ADDRESS>.Value = ad1_misam & conv_geoTimes(Trim(dt_r1("misam")))
                Case Else
                    XC1.<END_ADDRESS>.Remove()
            End Select

            Dim dt1 As Date = cr_roW1("date")
            ' For types below 6, BEGIN_DATE is the row's date followed by tm_beg1. When only
            ' tm_end1 is given, it is the row's date-time plus one minute. With neither,
            ' BEGIN_DATE is dropped. DELIVERY_DATE combines the date part of dt1 with tm_end1.
            If zd_tip < 6 Then
                If cr_roW1("tm_beg1").ToString.Trim.Length > 0 Then
                    XC1.<BEGIN_DATE>.Value = Format(dt1, "yyyy-MM-ddT") & cr_roW1("tm_beg1")
                ElseIf cr_roW1("tm_end1").ToString.Trim.Length > 0 Then
                    dt1 = DateAdd(DateInterval.Minute, 1.0#, dt1)
                    XC1.<BEGIN_DATE>.Value = Format(dt1, "yyyy-MM-ddTHH:mm:ss")
                Else
                    XC1.<BEGIN_DATE>.Remove()
                End If
                If cr_roW1("tm_end1").ToString.Trim.Length > 0 Then
                    XC1.<DELIVERY_DATE>.Value = Format(dt1, "yyyy-MM-ddT") & cr_roW1("tm_end1")
                Else
                    XC1.<DELIVERY_DATE>.Remove()
                End If
            Else
                XC1.<BEGIN_DATE>.Remove()
            End If
            XC1.<SELER_UN_ID>.Value = RS_un_id1
            ' The start address is built the same way from the st_* columns, and only for types 1
            ' to 5.
            Select Case cr_roW1("zd_tp1")
                Case 1, 2, 3, 4, 5
                    Dim ad1_misam As String = ""
                    Try
                        ad1_misam = conv_geoTimes(Trim(dt_r1("st_name_ct")))
                    Catch
                    End Try
                    If ad1_misam.Length = 0 Then
                        Try
                            ad1_misam = conv_geoTimes(Trim(dt_r1("st_city")))
                        Catch
                        End Try
                    End If
                    If ad1_misam.Length > 0 Then
                        ad1_misam = ad1_misam & ". "
                    End If
                    XC1.<START_ADDRESS>.Value = ad1_misam & conv_geoTimes(Trim(dt_r1("st_misam")))
                Case Else
                    XC1.<START_ADDRESS>.Remove()
            End Select

            Select Case zd_tip
                ' Transport data exists for types 1, 2, 4 and 5. TRANS_ID is 6 for a car flagged
                ' ucxo and 1 otherwise. The driver name is sent only when md_ucxo is true, and
                ' then CHEK_DRIVER_TIN is 0. TRAN_COST_PAYER is 2 when firmis is true and 1
                ' otherwise.
                Case 1, 2, 4, 5
                    If dt_r1("car_ucxo") Then
                        XC1.<TRANS_ID>.Value = 6
                    Else
                        XC1.<TRANS_ID>.Value = 1
                    End If
                    XC1.<DRIVER_TIN>.Value = Trim(dt_r1("md_tin"))
                    If dt_r1("md_ucxo") Then
                        XC1.<CHEK_DRIVER_TIN>.Value = 0
                        XC1.<DRIVER_NAME>.Value = conv_geoTimes(Trim(dt_r1("name_md")))
                    Else
                        XC1.<CHEK_DRIVER_TIN>.Value = 1
                        XC1.<DRIVER_NAME>.Remove()
                    End If
                    XC1.<CAR_NUMBER>.Value = car_nom_conv1(Trim(dt_r1("nomeri")))
                    If dt_r1("firmis") Then
                        XC1.<TRAN_COST_PAYER>.Value = 2
                    Else
                        XC1.<TRAN_COST_PAYER>.Value = 1
                    End If
                    XC1.<TRANSPORT_COAST>.Value = 0
                Case Else
                    XC1.<TRANS_ID>.Remove()
                    XC1.<DRIVER_TIN>.Remove()
                    XC1.<DRIVER_NAME>.Remove()
                    XC1.<CHEK_DRIVER_TIN>.Remove()
                    XC1.<CAR_NUMBER>.Remove()
                    XC1.<TRAN_COST_PAYER>.Remove()
                    XC1.<TRANSPORT_COAST>.Remove()
            End Select
            ' With deletion hiding switched off, records marked deleted take part in the goods
            ' queries. That is what lets DELETED() report them and lets removed lines be sent with
            ' STATUS -1.
            Dim del_cmd As New OleDbCommand("set deleted off", VFP_con)
            del_cmd.ExecuteNonQuery()

            Dim qqs1 As String
            qqs1 = "b.name"

            ' Waybill lines with non-zero quantity are grouped by product. Quantity and amount sum
            ' only the live lines. min(dl1) is true only when every line of the product is
            ' deleted, and then the totals of the deleted lines are used. Live 3 units for 6 plus
            ' deleted 2 for 4 gives quantity 3 and amount 6. Only the deleted 2 for 4 gives
            ' quantity 2, amount 4 and dl1 true. The buyer's own code from prod_kods replaces
            ' bar_kod when one exists.
            Select Case zd_tip
                ' Type 1 takes its price from prise1 and recomputes the amount as prise1*raod. The
                ' other types use the stored prise2 and tanxa_2.
                Case 1
                    txt_con_st1 = String.Format("SELECT a.key_p,NVL(k.momc_kod,b.bar_kod) bar_kod,a.prise2,a.tanxa_2,a.raod,b.kuti,b.ert_kd,{1},b.ert,b.dgg,a.rsge,a.dl1 FROM (select key_p,prise2,iif(dl1,tanxa_21,tanxa_2) tanxa_2,iif(dl1,raod1,raod) raod,rsge,dl1 FROM (select key_p,avg(prise2) prise2,SUM(dl2*tanxa_2) tanxa_2,SUM(tanxa_2) tanxa_21,SUM(dl2*raod) raod,SUM(raod) raod1,max(rsge) rsge,min(dl1) dl1 FROM (select key_p,prise1 prise2,prise1*raod tanxa_2,raod,rsge,iif(DELETED(),0,1) dl2,DELETED() dl1 FROM qseli{2} WHERE key_zd={0} AND raod#0) x1 GROUP BY key_p ORDER BY key_p) x2 where raod#0 or dl1) a INNER JOIN (produqti{2} b LEFT JOIN (SELECT * FROM prod_kods{2} WHERE ALLTRIM(key_kl)==ALLTRIM('{3}')) k ON b.key_p=k.key_p) on a.key_p=b.key_p", cr_roW1("key_zd"), qqs1, tbl_ind, dec_KEYMOMW_XC2)

                Case 2, 3, 5, 6
                    txt_con_st1 = String.Format("SELECT a.key_p,NVL(k.momc_kod,b.bar_kod) bar_kod,a.prise2,a.tanxa_2,a.raod,b.ert_kd,b.kuti,{1},b.ert,b.dgg,a.rsge,a.dl1 FROM (select key_p,prise2,iif(dl1,tanxa_21,tanxa_2) tanxa_2,iif(dl1,raod1,raod) raod,rsge,dl1 FROM (select key_p,avg(prise2) prise2,SUM(dl2*tanxa_2) tanxa_2,SUM(tanxa_2) tanxa_21,SUM(dl2*raod) raod,SUM(raod) raod1,max(rsge) rsge,min(dl1) dl1 FROM (select key_p,prise2,tanxa_2,raod,rsge,iif(DELETED(),0,1) dl2,DELETED() dl1 FROM qseli{2} WHERE key_zd={0} AND raod#0) x1 GROUP BY key_p ORDER BY key_p) x2 where raod#0 or dl1) a INNER JOIN (produqti{2} b LEFT JOIN (SELECT * FROM prod_kods{2} WHERE ALLTRIM(key_kl)==ALLTRIM('{3}')) k ON b.key_p=k.key_p) on a.key_p=b.key_p", cr_roW1("key_zd"), qqs1, tbl_ind, dec_KEYMOMW_XC2)
                Case 4
                    ' Type 4 lines come from qseli_g, keyed by key_gz, and the query also returns
                    ' the extra price columns from produqti.
                    txt_con_st1 = String.Format("SELECT a.key_p,NVL(k.momc_kod,b.bar_kod) bar_kod,b.k_prise,b.k_prise_sb,b.prise_sb,b.kuti,b.key_pj,a.prise2,a.tanxa_2,a.raod,b.ert_kd,{1},b.ert,b.dgg,a.rsge,a.dl1 FROM (select key_p,prise2,iif(dl1,tanxa_21,tanxa_2) tanxa_2,iif(dl1,raod1,raod) raod,rsge,dl1 FROM (select key_p,avg(prise2) prise2,SUM(dl2*tanxa_2) tanxa_2,SUM(tanxa_2) tanxa_21,SUM(dl2*raod) raod,SUM(raod) raod1,max(rsge) rsge,min(dl1) dl1 FROM (select key_p,prise2,tanxa_2,raod,rsge,iif(DELETED(),0,1) dl2,DELETED() dl1 FROM qseli_g WHERE key_gz={0} AND raod#0) x1 GROUP BY key_p ORDER BY key_p) x2 where raod#0 or dl1) a INNER JOIN (produqti{2} b LEFT JOIN (SELECT * FROM prod_kods{2} WHERE ALLTRIM(key_kl)==ALLTRIM('{3}')) k ON b.key_p=k.key_p) on a.key_p=b.key_p", cr_roW1("key_zd"), qqs1, tbl_ind, dec_KEYMOMW_XC2)

            End Select


            Dim qseli_cmd As New OleDbCommand(txt_con_st1, VFP_con)
            Dim qseli_dadp As New OleDbDataAdapter(qseli_cmd)
            qseli_dadp.Fill(dst1, "qseli")
            Dim tanx1 As Boolean = False
            Dim tanx2 As Decimal = 0
            Dim d_raod_b As Boolean = False
            ' In barcode mode, masb_bar stores key_p and bar_kod for each query row so the
            ' barcodes in the reply can be mapped back to product keys. It has one spare row, and
            ' the lookup loop scans only the filled rows.
            Dim masb_bar(0, 1) As String
            If saq_kd11 = False Then
                ReDim masb_bar(dst1.Tables("qseli").Rows.Count, 1)
            End If
            Dim kkk1 As Integer = -1

            For Each dr_tanx As DataRow In dst1.Tables("qseli").Rows
                kkk1 += 1
                ' A product is sent only when its quantity is positive. A fully deleted product is
                ' sent only if it already has a service line ID, so a deleted product that was
                ' never uploaded is skipped.
                If dr_tanx("raod") > 0 Then
                    d_raod_b = True
                Else
                    d_raod_b = False
                End If
                If saq_kd11 = False Then
                    masb_bar(kkk1, 0) = dr_tanx("key_p")
                    masb_bar(kkk1, 1) = dr_tanx("bar_kod")
                End If

                If dr_tanx("dl1") And dr_tanx("rsge") = 0 Then
                    d_raod_b = False
                End If
                If d_raod_b Then
                    Dim xcs2 As XElement
                    ' Each product gets its own copy of the goods template, appended to GOODS_LIST
                    ' before its fields are filled.
                    xcs2 = New XElement(XCs1)
                    XC1.Element("GOODS_LIST").Add(xcs2)

                    xcs2.<ID>.Value = 0
                    xcs2.<W_NAME>.Value = conv_geoTimes(Trim(dr_tanx("name")))
                    xcs2.<QUANTITY_EXT>.Remove()
                    xcs2.<UNIT_ID>.Value = dr_tanx("ert_kd")
                    ' UNIT_TXT is sent only for unit code 99 and is dropped for every other unit.
                    If dr_tanx("ert_kd") = 99 Then
                        xcs2.<UNIT_TXT>.Value = conv_geoTimes(Trim(dr_tanx("ert")))
                    Else
                        xcs2.<UNIT_TXT>.Remove()
                    End If
                    xcs2.<QUANTITY>.Value = dr_tanx("raod")
                    xcs2.<PRICE>.Value = dr_tanx("prise2")
                    xcs2.<AMOUNT>.Value = dr_tanx("tanxa_2")
                    tanx2 += dr_tanx("tanxa_2")
                    ' BAR_CODE carries the product key in key mode and the converted barcode text
                    ' otherwise. The reply is decoded the same way further down.
                    If saq_kd11 Then
                        xcs2.<BAR_CODE>.Value = dr_tanx("key_p")
                    Else
                        xcs2.<BAR_CODE>.Value = conv_geoTimes(Trim(dr_tanx("bar_kod")))
                    End If
                    ' VAT_TYPE is 1 for a flagged client. Otherwise it is 2 for a product whose
                    ' dgg is false and 0 for one whose dgg is true.
                    If gakvetili1 Then
                        xcs2.<VAT_TYPE>.Value = 1
                    Else
                        If Not (dr_tanx("dgg")) Then
                            xcs2.<VAT_TYPE>.Value = 2
                        Else
                            xcs2.<VAT_TYPE>.Value = 0
                        End If
                    End If
                    xcs2.<ID>.Value = IIf(cr_roW1("rsge") = 0, 0, dr_tanx("rsge"))
                    ' A deleted product that already has a service line ID is sent with STATUS -1.
                    ' All other sent products get STATUS 1.
                    If dr_tanx("dl1") And dr_tanx("rsge") > 0 Then
                        xcs2.<STATUS>.Value = -1
                    Else
                        xcs2.<STATUS>.Value = 1
                    End If
                    xcs2.<A_ID>.Remove()
                    tanx1 = True
                End If
            Next

            ' When the amounts sent total 0, ",პრომო" is appended to the comment.
            If tanx2 = 0 Then
                zed1 = zed1 & ",პრომო"
            End If
            XC1.<COMMENT>.Value = zed1
            Dim tmp_nd0 As System.Xml.XmlNode = XElement_to_xmlNode1(XC1)
            Dim tmp_nd1 As System.Xml.XmlNode = Prox_zd.save_waybill(RS_su1, RS_sp1, tmp_nd0)

            Dim err_txt1$ = ""
            ' A negative STATUS means the waybill was rejected. The text combines the
            ' waybill-level message with every goods line whose ERROR is non-zero, named by
            ' W_NAME. Nothing is written to the local tables.
            Dim is_nom_err As Integer = CInt(tmp_nd1("STATUS").InnerText)
            Dim id_t1 As Long = 0
            If is_nom_err < 0 Then
                flg_err1 += 1
                Dim erni2 As Integer
                erni2 = 0
                err_txt1 = err_txt1 & vbCrLf & error_val_search(is_nom_err.ToString, "")
                For Each nc1 As System.Xml.XmlNode In tmp_nd1("GOODS_LIST").ChildNodes
                    erni2 = Int(nc1("ERROR").InnerText)
                    If erni2 <> 0 Then
                        err_txt1 = err_txt1 & vbCrLf & """" & nc1("W_NAME").InnerText & """ - " & error_val_search(erni2.ToString, "")
                        err_txt1 = err_txt1 & vbCrLf & error_val_search(nc1("ERROR").InnerText, "")
                        is_nom_err += erni2
                    End If
                Next
                cr_roW1("shen2") = err_txt1
                Exit Function
            End If
            ' Status written back locally: the same value sent as STATUS.
            Dim bd_end1 As Integer = (cr_roW1("stat_rs") Mod 10)

            Try
                dt1 = CDate(tmp_nd1("BEGIN_DATE").InnerText)
            Catch ex As System.Exception
                dt1 = Date.Now
            End Try

            Dim j1 As Integer = 0
            ' Everything after a successful save runs in its own Try. A failure here means the
            ' service already holds the waybill while the local IDs may be only partly written. So
            ' the message warns against uploading again and fat_err1 becomes -2.
            Try
                Dim gooods1 As New DataTable("GOODS_LIST")
                dt_tmp_dt1 = gooods1
                gooods1.Columns.Add("ERROR", (Type.GetType("System.Int32")))
                gooods1.Columns.Add("ID", (Type.GetType("System.Int32")))
                gooods1.Columns.Add("W_NAME", (Type.GetType("System.String")))
                gooods1.Columns.Add("unit_id", (Type.GetType("System.Int32")))
                gooods1.Columns.Add("unit_txt", (Type.GetType("System.String")))
                gooods1.Columns.Add("QUANTITY", (Type.GetType("System.Double")))
                gooods1.Columns.Add("PRICE", (Type.GetType("System.Double")))
                gooods1.Columns.Add("AMOUNT", (Type.GetType("System.Double")))
                gooods1.Columns.Add("BAR_CODE", (Type.GetType("System.String")))
                gooods1.Columns.Add("A_ID", (Type.GetType("System.Int32")))
                gooods1.Columns.Add("STATUS", (Type.GetType("System.Int32")))
                gooods1.Columns.Add("VAT_TYPE", (Type.GetType("System.Int32")))
                For Each cur_tmp_nd_par0 As System.Xml.XmlNode In tmp_nd1("GOODS_LIST").ChildNodes
                    Dim gooods2 As DataRow = gooods1.NewRow
                    ' Each child element of a returned line is copied by name into the column of
                    ' its group's type. An element that fails to convert or has no column is
                    ' skipped.
                    For inxs11 = 0 To cur_tmp_nd_par0.ChildNodes.Count - 1
                        Try
                            Select Case cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name
                                Case "W_NAME", "UNIT_TXT", "BAR_CODE"
                                    gooods2.Item(cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name) = Trim(cur_tmp_nd_par0.Item(cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name).InnerText)
                                Case "ID", "UNIT_ID", "A_ID", "VAT_TYPE", "ERROR", "STATUS"
                                    gooods2.Item(cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name) = CInt(cur_tmp_nd_par0.Item(cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name).InnerText)
                                Case "QUANTITY", "PRICE", "AMOUNT"
                                    gooods2.Item(cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name) = CDbl(cur_tmp_nd_par0.Item(cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name).InnerText)
                            End Select
                        Catch ex As System.Exception
                        End Try
                    Next
                    gooods1.Rows.Add(gooods2)
                    ' A line returned with STATUS -1 gets a local rsge of 0, which clears its
                    ' service ID. Every other line stores the returned line ID.
                    If cur_tmp_nd_par0.Item("STATUS").InnerText = -1 Then
                        id_t1 = 0
                    Else
                        id_t1 = CLng(cur_tmp_nd_par0.Item("ID").InnerText)
                    End If
                    Dim id_prd As Integer = 0
                    Dim prod_kd1 As String = ""
                    If saq_kd11 Then
                        id_prd = CInt(cur_tmp_nd_par0.Item("BAR_CODE").InnerText)
                    Else
                        prod_kd1 = conv_geo_times_b(cur_tmp_nd_par0.Item("BAR_CODE").InnerText.Trim)
                        ' The returned barcode goes through conv_geo_times_b, which undoes the
                        ' conv_geoTimes applied when sending. It is then matched against the
                        ' stored bar_kod values. With no match, id_prd stays 0.
                        For k_gg As Integer = 0 To UBound(masb_bar) - 1
                            If prod_kd1 = masb_bar(k_gg, 1).Trim Then
                                id_prd = CInt(masb_bar(k_gg, 0))
                                Exit For
                            End If
                        Next
                    End If
                    Select Case zd_tip
                        Case 1, 2, 3, 5, 6
                            ' Every local line of that product on this waybill receives the ID,
                            ' because lines were grouped by product when sent.
                            txt_con_st1 = String.Format("update qseli{3} set rsge={0} where key_p={1} and key_zd={2}", id_t1, id_prd, cr_roW1("key_zd"), tbl_ind)
                        Case Else
                            txt_con_st1 = String.Format("update qseli_g set rsge={0} where key_p={1} and key_gz={2}", id_t1, id_prd, cr_roW1("key_zd"))
                    End Select
                    Dim cmd As New OleDbCommand(txt_con_st1, VFP_con)
                    cmd.ExecuteNonQuery()
                Next

                Select Case zd_tip
                    Case 1, 2, 3, 5, 6

                        ' The header gets the service ID, the waybill number as a parameter, the
                        ' status as sent, key_gz and the type. For type 4 only the ID, number and
                        ' status are written to gzis.
                        txt_con_st1 = String.Format("update synotec{2} set rsge={0},synotec_nom=?,stat_rs={3},key_gz={4},zd_tp1={5} where key_zd={1}", CLng(tmp_nd1("ID").InnerText), cr_roW1("key_zd"), tbl_ind, bd_end1, cr_roW1("key_gz"), zd_tip)
                    Case Else
                        txt_con_st1 = String.Format("update gzis set rsge={0},synotec_nom=?,stat_rs={2} where key_gz={1}", CLng(tmp_nd1("ID").InnerText), cr_roW1("key_zd"), bd_end1)
                End Select
                Dim cmd1 As New OleDbCommand(txt_con_st1, VFP_con)
                cmd1.Parameters.AddWithValue("?", tmp_nd1("WAYBILL_NUMBER").InnerText)
                cmd1.ExecuteNonQuery()
                cr_roW1("shen2") = "შესრულდა"
                cr_roW1("synotec_nom") = tmp_nd1("WAYBILL_NUMBER").InnerText
            Catch ex As System.Exception
                is_nom_err += 1
                cr_roW1("shen2") = "დაშვებულია შეცდომა!!! ზედნადები აიტვირთა, მაგრამ მისი ბაზაში გადმოტანისას მოხდა შეცდომა. არ ატვირთოთ ზედნადები ხელახლა!!! შეატყობინეთ ბუღალტერს ან ოპერატორს"
                fat_err1 = -2
            End Try

        Catch ex As System.Exception
            ' Any exception outside the post-save block, including one thrown while building the
            ' request or calling the service, sets fat_err1 to -7.
            cr_roW1("shen2") = ex.Message
            fat_err1 = -7
        Finally
            VFP_con.Close()
        End Try
    End Function


    ''' <summary>
    ''' Runs the same upload sequence as synotec_atv_sack, with these differences. The header
    ''' queries also fetch the object's shen text and append it to the comment. Each returned line's
    ''' AMOUNT is parsed before its update. For every type except 4, a reply without WAYBILL_NUMBER
    ''' stores an empty number instead of aborting.
    ''' </summary>
    Public Function synotec_atvirtva(ByVal cr_roW1 As DataRow) As Boolean
        Dim salari_dema As String
        Dim tmp_nd0 As System.Xml.XmlNode

        tbl_ind = ""
        Dim zd_tip As Integer
        zd_tip = CInt(cr_roW1("zd_tp1"))
        If zd_tip = 0 Then
            cr_roW1("shen2") = "მიუთითეთ ზედნადების ტიპი"
            flg_err1 += 1
            Exit Function
        End If
        Dim dec_KEYMOMW_XC1 As String
        Dim XC1 As XElement
        Dim XCs1 As XElement
        XC1 = <WAYBILL>
                  <GOODS_LIST/>
                  <ID/>
                  <PAR_ID/>
                  <TYPE/>
                  <STATUS/>
                  <BEGIN_DATE/>
                  <DELIVERY_DATE/>
                  <SELER_UN_ID/>
                  <BUYER_UN_ID/>
                  <S_USER_ID/>
                  <START_ADDRESS/>
                  <DRIVER_TIN/>
                  <DRIVER_NAME/>
                  <CHEK_DRIVER_TIN/>
                  <TRANS_ID/>
                  <CAR_NUMBER/>
                  <TRAN_COST_PAYER/>
                  <TRANSPORT_COAST/>
                  <BUYER_TIN/>
                  <BUYER_NAME/>
                  <CHEK_BUYER_TIN/>
                  <END_ADDRESS/>
                  <COMMENT/>
              </WAYBILL>

        XCs1 = <GOODS>
                   <ID/>
                   <W_NAME/>
                   <UNIT_ID/>
                   <UNIT_TXT/>
                   <QUANTITY/>
                   <QUANTITY_EXT/>
                   <PRICE/>
                   <AMOUNT/>
                   <BAR_CODE/>
                   <STATUS/>
                   <A_ID>0</A_ID>
                   <VAT_TYPE>0</VAT_TYPE>
               </GOODS>

        dec_KEYMOMW_XC1 = Trim(cr_roW1("mk_kd"))
        If dec_KEYMOMW_XC1 = "1" Or dec_KEYMOMW_XC1 = "12345678910" Or dec_KEYMOMW_XC1 = "206322102" Then
            If RS_un_id1 <> 1149251 Then
                cr_roW1("shen2") = "სააიდენტიფიკაციო კოდი -" & dec_KEYMOMW_XC1 & " არასწორია"
                Exit Function
            End If
        End If
        VFP_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
        VFP_con.Open()

        salari_dema = ""
        Try
            Select Case zd_tip
                Case 1
                    salari_dema = "SELECT f.key_gm,f.key_mk,0 key_dg,f.misam,f.name_ct,f.city,f.rsge,f.stat_rs,c.pirad_nom md_tin,d.nomeri,d.firmis,0 sh1,0 stat1,0 dgg_tav,g.name_ct st_name_ct,g.city st_city,g.misam st_misam,c.ucxo md_ucxo,d.ucxo car_ucxo,c.name name_md "
                    salari_dema = salari_dema & String.Format(" from (((select a.key_gm,a.key_mk,b.city,b.name_ct,b.misam,a.key_mn,a.key_md,a.rsge,a.stat_rs from synotec{0} a inner join (SELECT a1.key_m,a1.key_kl,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) b on a.key_mk=b.key_m where a.key_zd={1}) f inner join tanamsh{0} c on f.key_md=c.key_t) inner join manq{0} d  on f.key_mn=d.key_mn) inner join (SELECT a1.key_m,a1.key_kl,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) g on F.key_gm=g.key_m ", tbl_ind, cr_roW1("key_zd"))

                Case 2
                    ' shen is carried through the nested selects of types 2, 3, 5 and 6 so it can
                    ' be appended to the comment. Types 1 and 4 do not select it.
                    salari_dema = "SELECT a.key_gm,a.key_mk,a.rsge,a.key_dg,a.stat_rs,b.key_kl,b.city,b.name_ct,b.misam,g.name_ct st_name_ct,g.city st_city,g.misam st_misam,c.pirad_nom md_tin,d.nomeri,d.firmis,0 sh1,0 stat1,b.dgg_tav,c.ucxo md_ucxo,d.ucxo car_ucxo,c.name name_md,b.name_mk,b.shen,b.ucxo_mk,b.spc_kod "
                    salari_dema = salari_dema & String.Format(" FROM (((synotec{0} a INNER JOIN (SELECT s.key_m,s.key_kl,s.city,s.misam,s.name_mk,s.shen,s.ucxo_mk,s.name_ct,nvl(q.dgg_tav,.f.) dgg_tav,nvl(q.spc_kod,.f.) spc_kod FROM (SELECT a1.key_m,a1.key_kl,a1.city,a1.ucxo ucxo_mk,a1.name name_mk,a1.misam,a1.shen,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) s LEFT JOIN klients{0} q on allt(s.key_kl)==allt(q.key_kl)) b on a.key_mk=b.key_m)  inner join tanamsh{0} c on a.key_md=c.key_t) inner join manq{0} d  on a.key_mn=d.key_mn) inner join (SELECT a1.key_m,a1.key_kl,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) g on a.key_gm=g.key_m  where a.key_zd={1}", tbl_ind, cr_roW1("key_zd"))

                Case 3
                    salari_dema = "SELECT a.key_gm,a.key_mk,a.rsge,a.key_dg,a.stat_rs,b.key_kl,g.city st_city,g.name_ct st_name_ct,g.misam st_misam,0 sh1,0 stat1,b.dgg_tav,b.name_mk,b.shen,b.ucxo_mk,b.spc_kod "
                    salari_dema = salari_dema & String.Format(" from (synotec{0} a inner join (SELECT s.key_m,s.key_kl,s.shen,s.name name_mk,s.ucxo ucxo_mk,nvl(q.dgg_tav,.f.) dgg_tav,nvl(q.spc_kod,.f.) spc_kod FROM momcod{0} s LEFT JOIN klients{0} q on allt(s.key_kl)==allt(q.key_kl)) b on a.key_mk=b.key_m) inner join (SELECT a1.key_m,a1.key_kl,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) g on a.key_gm=g.key_m where a.key_zd={1}", tbl_ind, cr_roW1("key_zd"))

                Case 4
                    salari_dema = "SELECT a.key_rl key_gm,0 key_dg,g.city st_city,g.name_ct st_name_ct,g.misam st_misam,a.rsge,a.stat_rs,c.pirad_nom md_tin,d.nomeri,d.firmis,0 sh1,0 stat1,0 dgg_tav,c.ucxo md_ucxo,d.ucxo car_ucxo,c.name name_md "
                    salari_dema = salari_dema & String.Format(" from ((gzis{0} a inner join tanamsh{0} c on a.key_md=c.key_t) inner join manq{0} d  on a.key_mn=d.key_mn) inner join (SELECT a1.key_m,a1.key_kl,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) g on a.key_rl=g.key_m  where a.key_gz={1}", tbl_ind, cr_roW1("key_zd"))

                Case 5
                    salari_dema = "SELECT a.key_gm key_mk,a.key_mk key_gm,a.key_dg,a.rsge,a.stat_rs,b.key_kl,g.name_ct,g.city,g.misam,b.city st_city,b.name_ct st_name_ct,b.misam st_misam,c.pirad_nom md_tin,d.nomeri,d.firmis,0 sh1,0 stat1,b.dgg_tav,c.ucxo md_ucxo,d.ucxo car_ucxo,c.name name_md,b.shen,b.name_mk,b.ucxo_mk,b.spc_kod "
                    salari_dema = salari_dema & String.Format(" from (((synotec{0} a inner join (SELECT s.key_m,s.key_kl,s.name_ct,s.city,s.shen,s.name_mk,s.ucxo_mk,s.misam,nvl(q.dgg_tav,.f.) dgg_tav,nvl(q.spc_kod,.f.) spc_kod FROM (SELECT a1.key_m,a1.key_kl,a1.city,a1.shen,a1.name name_mk,a1.ucxo ucxo_mk,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) s LEFT JOIN klients{0} q on allt(s.key_kl)==allt(q.key_kl)) b on a.key_gm=b.key_m)  inner join tanamsh{0} c on a.key_md=c.key_t) inner join manq{0} d  on a.key_mn=d.key_mn) inner join (SELECT a1.key_m,a1.key_kl,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) g on a.key_mk=g.key_m  where a.key_zd={1}", tbl_ind, cr_roW1("key_zd"))

                Case 6
                    salari_dema = "SELECT a.key_gm,a.key_mk,a.rsge,a.key_dg,a.stat_rs,b.key_kl,b.city,b.misam,b.name_ct,0 sh1,0 stat1,b.dgg_tav,b.shen,b.name_mk,b.ucxo_mk,b.spc_kod "
                    salari_dema = salari_dema & String.Format(" from synotec{0} a inner join (SELECT s.key_m,s.key_kl,s.shen,s.name_mk,s.ucxo_mk,s.name_ct,s.city,s.misam,nvl(q.dgg_tav,.f.) dgg_tav,nvl(q.spc_kod,.f.) spc_kod FROM (SELECT a1.key_m,a1.key_kl,a1.shen,a1.name name_mk,a1.ucxo ucxo_mk,a1.city,a1.misam,NVL(b1.name,'') name_ct FROM momcod{0} a1 LEFT JOIN region{0} b1 ON a1.key_rg=b1.key_rg) s LEFT JOIN klients{0} q on allt(s.key_kl)==allt(q.key_kl)) b on a.key_mk=b.key_m  where a.key_zd={1}", tbl_ind, cr_roW1("key_zd"))

            End Select
            Dim synotec_cmd As New OleDbCommand(salari_dema, VFP_con)
            Dim synotec_dadp As New OleDbDataAdapter(synotec_cmd)
            Dim dst1 As New DataSet
            synotec_dadp.Fill(dst1, "synotec")
            Dim n1 As Integer = dst1.Tables("synotec").Rows.Count
            If n1 <> 1 Then
                cr_roW1("shen2") = "ჩანაწერი ვერ მოინახა"
                Exit Function
            End If
            Dim dt_r1 As DataRow = dst1.Tables("synotec").Rows(0)
            Dim zed1 As String = ""
            Dim gakvetili1 As Boolean = dt_r1("dgg_tav")


            XC1.<ID>.Value = cr_roW1("rsge")
            XC1.<STATUS>.Value = cr_roW1("stat_rs") Mod 10

            If zd_tip = 6 Then
                XC1.<PAR_ID>.Value = cr_roW1("key_gz")
            Else
                XC1.<PAR_ID>.Remove()
            End If
            XC1.<TYPE>.Value = zd_tip
            Dim dec_KEYMOMW_XC2 As String = ""
            Select Case zd_tip
                Case 2, 3, 5, 6
                    XC1.<BUYER_TIN>.Value = Trim(dt_r1("key_kl"))
                    dec_KEYMOMW_XC2 = Trim(dt_r1("key_kl"))
                    If dt_r1("ucxo_mk") Then
                        XC1.<CHEK_BUYER_TIN>.Value = 0
                        XC1.<BUYER_NAME>.Value = conv_geoTimes(Trim(dt_r1("name_mk")))
                    Else
                        XC1.<CHEK_BUYER_TIN>.Value = 1
                        XC1.<BUYER_NAME>.Remove()
                    End If
                    zed1 = "ობ:" & dt_r1("key_mk")
                    If dt_r1("key_dg") > 1 Then zed1 &= ",დაჯგ:" & dt_r1("key_dg")
                Case Else
                    XC1.<BUYER_TIN>.Remove()
                    XC1.<BUYER_NAME>.Remove()
                    XC1.<CHEK_BUYER_TIN>.Remove()
            End Select

            XC1.<BUYER_UN_ID>.Remove()
            Select Case zd_tip
                Case 1, 2, 5, 6
                    Dim ad1_misam As String = ""
                    Try
                        ad1_misam = conv_geoTimes(Trim(dt_r1("name_ct")))
                    Catch
                    End Try
                    If ad1_misam.Length = 0 Then
                        Try
                            ad1_misam = conv_geoTimes(Trim(dt_r1("city")))
                        Catch
                        End Try
                    End If
                    If ad1_misam.Length > 0 Then
                        ad1_misam = ad1_misam & ". "
                    End If
                    XC1.<END_ADDRESS>.Value = ad1_misam & conv_geoTimes(Trim(dt_r1("misam")))
                Case Else
                    XC1.<END_ADDRESS>.Remove()
            End Select

            Dim dt1 As Date = cr_roW1("date")
            If zd_tip < 6 Then
                If cr_roW1("tm_beg1").ToString.Trim.Length > 0 Then
                    XC1.<BEGIN_DATE>.Value = Format(dt1, "yyyy-MM-ddT") & cr_roW1("tm_beg1")
                ElseIf cr_roW1("tm_end1").ToString.Trim.Length > 0 Then
                    dt1 = DateAdd(DateInterval.Minute, 1.0#, dt1)
                    XC1.<BEGIN_DATE>.Value = Format(dt1, "yyyy-MM-ddTHH:mm:ss")
                Else
                    XC1.<BEGIN_DATE>.Remove()
                End If
                If cr_roW1("tm_end1").ToString.Trim.Length > 0 Then
                    XC1.<DELIVERY_DATE>.Value = Format(dt1, "yyyy-MM-ddT") & cr_roW1("tm_end1")
                Else
                    XC1.<DELIVERY_DATE>.Remove()
                End If
            Else
                XC1.<BEGIN_DATE>.Remove()
            End If
            XC1.<SELER_UN_ID>.Value = RS_un_id1
            Select Case cr_roW1("zd_tp1")
                Case 1, 2, 3, 4, 5
                    Dim ad1_misam As String = ""
                    Try
                        ad1_misam = conv_geoTimes(Trim(dt_r1("st_name_ct")))
                    Catch
                    End Try
                    If ad1_misam.Length = 0 Then
                        Try
                            ad1_misam = conv_geoTimes(Trim(dt_r1("st_city")))
                        Catch
                        End Try
                    End If
                    If ad1_misam.Length > 0 Then
                        ad1_misam = ad1_misam & ". "
                    End If
                    XC1.<START_ADDRESS>.Value = ad1_misam & conv_geoTimes(Trim(dt_r1("st_misam")))
                Case Else
                    XC1.<START_ADDRESS>.Remove()
            End Select

            Select Case zd_tip
                Case 1, 2, 4, 5
                    If dt_r1("car_ucxo") Then
                        XC1.<TRANS_ID>.Value = 6
                    Else
                        XC1.<TRANS_ID>.Value = 1
                    End If
                    XC1.<DRIVER_TIN>.Value = Trim(dt_r1("md_tin"))
                    If dt_r1("md_ucxo") Then
                        XC1.<CHEK_DRIVER_TIN>.Value = 0
                        XC1.<DRIVER_NAME>.Value = conv_geoTimes(Trim(dt_r1("name_md")))
                    Else
                        XC1.<CHEK_DRIVER_TIN>.Value = 1
                        XC1.<DRIVER_NAME>.Remove()
                    End If
                    XC1.<CAR_NUMBER>.Value = car_nom_conv1(Trim(dt_r1("nomeri")))
                    If dt_r1("firmis") Then
                        XC1.<TRAN_COST_PAYER>.Value = 2
                    Else
                        XC1.<TRAN_COST_PAYER>.Value = 1
                    End If
                    XC1.<TRANSPORT_COAST>.Value = 0
                Case Else
                    XC1.<TRANS_ID>.Remove()
                    XC1.<DRIVER_TIN>.Remove()
                    XC1.<DRIVER_NAME>.Remove()
                    XC1.<CHEK_DRIVER_TIN>.Remove()
                    XC1.<CAR_NUMBER>.Remove()
                    XC1.<TRAN_COST_PAYER>.Remove()
                    XC1.<TRANSPORT_COAST>.Remove()
            End Select
            Dim del_cmd As New OleDbCommand("set deleted off", VFP_con)
            del_cmd.ExecuteNonQuery()

            Dim qqs1 As String
            qqs1 = "b.name"

            Select Case zd_tip
                Case 1
                    txt_con_st1 = String.Format("SELECT a.key_p,NVL(k.momc_kod,b.bar_kod) bar_kod,a.prise2,a.tanxa_2,a.raod,b.kuti,b.ert_kd,{1},b.ert,b.dgg,a.rsge,a.dl1 FROM (select key_p,prise2,iif(dl1,tanxa_21,tanxa_2) tanxa_2,iif(dl1,raod1,raod) raod,rsge,dl1 FROM (select key_p,avg(prise2) prise2,SUM(dl2*tanxa_2) tanxa_2,SUM(tanxa_2) tanxa_21,SUM(dl2*raod) raod,SUM(raod) raod1,max(rsge) rsge,min(dl1) dl1 FROM (select key_p,prise1 prise2,prise1*raod tanxa_2,raod,rsge,iif(DELETED(),0,1) dl2,DELETED() dl1 FROM qseli{2} WHERE key_zd={0} AND raod#0) x1 GROUP BY key_p ORDER BY key_p) x2 where raod#0 or dl1) a INNER JOIN (produqti{2} b LEFT JOIN (SELECT * FROM prod_kods{2} WHERE ALLTRIM(key_kl)==ALLTRIM('{3}')) k ON b.key_p=k.key_p) on a.key_p=b.key_p", cr_roW1("key_zd"), qqs1, tbl_ind, dec_KEYMOMW_XC2)

                Case 2, 3, 5, 6
                    txt_con_st1 = String.Format("SELECT a.key_p,NVL(k.momc_kod,b.bar_kod) bar_kod,a.prise2,a.tanxa_2,a.raod,b.ert_kd,b.kuti,{1},b.ert,b.dgg,a.rsge,a.dl1 FROM (select key_p,prise2,iif(dl1,tanxa_21,tanxa_2) tanxa_2,iif(dl1,raod1,raod) raod,rsge,dl1 FROM (select key_p,avg(prise2) prise2,SUM(dl2*tanxa_2) tanxa_2,SUM(tanxa_2) tanxa_21,SUM(dl2*raod) raod,SUM(raod) raod1,max(rsge) rsge,min(dl1) dl1 FROM (select key_p,prise2,tanxa_2,raod,rsge,iif(DELETED(),0,1) dl2,DELETED() dl1 FROM qseli{2} WHERE key_zd={0} AND raod#0) x1 GROUP BY key_p ORDER BY key_p) x2 where raod#0 or dl1) a INNER JOIN (produqti{2} b LEFT JOIN (SELECT * FROM prod_kods{2} WHERE ALLTRIM(key_kl)==ALLTRIM('{3}')) k ON b.key_p=k.key_p) on a.key_p=b.key_p", cr_roW1("key_zd"), qqs1, tbl_ind, dec_KEYMOMW_XC2)
                Case 4
                    txt_con_st1 = String.Format("SELECT a.key_p,NVL(k.momc_kod,b.bar_kod) bar_kod,b.k_prise,b.k_prise_sb,b.prise_sb,b.kuti,b.key_pj,a.prise2,a.tanxa_2,a.raod,b.ert_kd,{1},b.ert,b.dgg,a.rsge,a.dl1 FROM (select key_p,prise2,iif(dl1,tanxa_21,tanxa_2) tanxa_2,iif(dl1,raod1,raod) raod,rsge,dl1 FROM (select key_p,avg(prise2) prise2,SUM(dl2*tanxa_2) tanxa_2,SUM(tanxa_2) tanxa_21,SUM(dl2*raod) raod,SUM(raod) raod1,max(rsge) rsge,min(dl1) dl1 FROM (select key_p,prise2,tanxa_2,raod,rsge,iif(DELETED(),0,1) dl2,DELETED() dl1 FROM qseli_g WHERE key_gz={0} AND raod#0) x1 GROUP BY key_p ORDER BY key_p) x2 where raod#0 or dl1) a INNER JOIN (produqti{2} b LEFT JOIN (SELECT * FROM prod_kods{2} WHERE ALLTRIM(key_kl)==ALLTRIM('{3}')) k ON b.key_p=k.key_p) on a.key_p=b.key_p", cr_roW1("key_zd"), qqs1, tbl_ind, dec_KEYMOMW_XC2)

            End Select


            Dim qseli_cmd As New OleDbCommand(txt_con_st1, VFP_con)
            Dim qseli_dadp As New OleDbDataAdapter(qseli_cmd)
            qseli_dadp.Fill(dst1, "qseli")
            Dim tanx1 As Boolean = False
            Dim tanx2 As Decimal = 0
            Dim d_raod_b As Boolean = False
            Dim masb_bar(0, 1) As String
            If saq_kd11 = False Then
                ReDim masb_bar(dst1.Tables("qseli").Rows.Count, 1)
            End If
            Dim kkk1 As Integer = -1

            For Each dr_tanx As DataRow In dst1.Tables("qseli").Rows
                kkk1 += 1
                If dr_tanx("raod") > 0 Then
                    d_raod_b = True
                Else
                    d_raod_b = False
                End If
                If saq_kd11 = False Then
                    masb_bar(kkk1, 0) = dr_tanx("key_p")
                    masb_bar(kkk1, 1) = dr_tanx("bar_kod")
                End If

                If dr_tanx("dl1") And dr_tanx("rsge") = 0 Then
                    d_raod_b = False
                End If
                If d_raod_b Then
                    Dim xcs2 As XElement
                    xcs2 = New XElement(XCs1)
                    XC1.Element("GOODS_LIST").Add(xcs2)

                    xcs2.<ID>.Value = 0
                    xcs2.<W_NAME>.Value = conv_geoTimes(Trim(dr_tanx("name")))
                    xcs2.<QUANTITY_EXT>.Remove()
                    xcs2.<UNIT_ID>.Value = dr_tanx("ert_kd")
                    If dr_tanx("ert_kd") = 99 Then
                        xcs2.<UNIT_TXT>.Value = conv_geoTimes(Trim(dr_tanx("ert")))
                    Else
                        xcs2.<UNIT_TXT>.Remove()
                    End If
                    xcs2.<QUANTITY>.Value = dr_tanx("raod")
                    xcs2.<PRICE>.Value = dr_tanx("prise2")
                    xcs2.<AMOUNT>.Value = dr_tanx("tanxa_2")
                    tanx2 += dr_tanx("tanxa_2")
                    If saq_kd11 Then
                        xcs2.<BAR_CODE>.Value = dr_tanx("key_p")
                    Else
                        xcs2.<BAR_CODE>.Value = conv_geoTimes(Trim(dr_tanx("bar_kod")))
                    End If
                    If gakvetili1 Then
                        xcs2.<VAT_TYPE>.Value = 1
                    Else
                        If Not (dr_tanx("dgg")) Then
                            xcs2.<VAT_TYPE>.Value = 2
                        Else
                            xcs2.<VAT_TYPE>.Value = 0
                        End If
                    End If
                    xcs2.<ID>.Value = IIf(cr_roW1("rsge") = 0, 0, dr_tanx("rsge"))
                    If dr_tanx("dl1") And dr_tanx("rsge") > 0 Then
                        xcs2.<STATUS>.Value = -1
                    Else
                        xcs2.<STATUS>.Value = 1
                    End If
                    xcs2.<A_ID>.Remove()
                    tanx1 = True
                End If
            Next

            If tanx2 = 0 Then
                zed1 = zed1 & ",პრომო"
            End If
            Try
                ' The converted shen text goes after the markers, as in ობ:125,<shen>. When shen
                ' is missing, as for types 1 and 4, or NULL, the read throws and the step is
                ' skipped.
                If Trim(dt_r1("shen")).Length > 0 Then
                    zed1 = zed1 & "," & conv_geoTimes(Trim(dt_r1("shen")))
                End If
            Catch ex As System.Exception

            End Try
            XC1.<COMMENT>.Value = zed1
            tmp_nd0 = XElement_to_xmlNode1(XC1)
            Dim tmp_nd1 As System.Xml.XmlNode = Prox_zd.save_waybill(RS_su1, RS_sp1, tmp_nd0)

            Dim err_txt1$ = ""
            Dim is_nom_err As Integer = CInt(tmp_nd1("STATUS").InnerText)
            Dim id_t1 As Long = 0
            If is_nom_err < 0 Then
                flg_err1 += 1
                Dim erni2 As Integer
                erni2 = 0
                err_txt1 = err_txt1 & vbCrLf & error_val_search(is_nom_err.ToString, "")
                For Each nc1 As System.Xml.XmlNode In tmp_nd1("GOODS_LIST").ChildNodes
                    erni2 = Int(nc1("ERROR").InnerText)
                    If erni2 <> 0 Then
                        err_txt1 = err_txt1 & vbCrLf & """" & nc1("W_NAME").InnerText & """ - " & error_val_search(erni2.ToString, "")
                        err_txt1 = err_txt1 & vbCrLf & error_val_search(nc1("ERROR").InnerText, "")
                        is_nom_err += erni2
                    End If
                Next
                cr_roW1("shen2") = err_txt1
                Exit Function
            End If
            Dim bd_end1 As Integer = (cr_roW1("stat_rs") Mod 10)

            Try
                dt1 = CDate(tmp_nd1("BEGIN_DATE").InnerText)
            Catch ex As System.Exception
                dt1 = Date.Now
            End Try

            Dim j1 As Integer = 0
            Try
                Dim gooods1 As New DataTable("GOODS_LIST")
                dt_tmp_dt1 = gooods1
                gooods1.Columns.Add("ERROR", (Type.GetType("System.Int32")))
                gooods1.Columns.Add("ID", (Type.GetType("System.Int32")))
                gooods1.Columns.Add("W_NAME", (Type.GetType("System.String")))
                gooods1.Columns.Add("unit_id", (Type.GetType("System.Int32")))
                gooods1.Columns.Add("unit_txt", (Type.GetType("System.String")))
                gooods1.Columns.Add("QUANTITY", (Type.GetType("System.Double")))
                gooods1.Columns.Add("PRICE", (Type.GetType("System.Double")))
                gooods1.Columns.Add("AMOUNT", (Type.GetType("System.Double")))
                gooods1.Columns.Add("BAR_CODE", (Type.GetType("System.String")))
                gooods1.Columns.Add("A_ID", (Type.GetType("System.Int32")))
                gooods1.Columns.Add("STATUS", (Type.GetType("System.Int32")))
                gooods1.Columns.Add("VAT_TYPE", (Type.GetType("System.Int32")))
                For Each cur_tmp_nd_par0 As System.Xml.XmlNode In tmp_nd1("GOODS_LIST").ChildNodes
                    Dim gooods2 As DataRow = gooods1.NewRow
                    For inxs11 = 0 To cur_tmp_nd_par0.ChildNodes.Count - 1
                        Try
                            Select Case cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name
                                Case "W_NAME", "UNIT_TXT", "BAR_CODE"
                                    gooods2.Item(cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name) = Trim(cur_tmp_nd_par0.Item(cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name).InnerText)
                                Case "ID", "UNIT_ID", "A_ID", "VAT_TYPE", "ERROR", "STATUS"
                                    gooods2.Item(cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name) = CInt(cur_tmp_nd_par0.Item(cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name).InnerText)
                                Case "QUANTITY", "PRICE", "AMOUNT"
                                    gooods2.Item(cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name) = CDbl(cur_tmp_nd_par0.Item(cur_tmp_nd_par0.ChildNodes.Item(inxs11).Name).InnerText)
                            End Select
                        Catch ex As System.Exception
                        End Try
                    Next
                    gooods1.Rows.Add(gooods2)
                    If cur_tmp_nd_par0.Item("STATUS").InnerText = -1 Then
                        id_t1 = 0
                    Else
                        id_t1 = CLng(cur_tmp_nd_par0.Item("ID").InnerText)
                    End If
                    Dim id_prd As Integer = 0
                    Dim prod_kd1 As String = ""
                    If saq_kd11 Then
                        id_prd = CInt(cur_tmp_nd_par0.Item("BAR_CODE").InnerText)
                    Else
                        prod_kd1 = conv_geo_times_b(cur_tmp_nd_par0.Item("BAR_CODE").InnerText.Trim)
                        For k_gg As Integer = 0 To UBound(masb_bar) - 1
                            If prod_kd1 = masb_bar(k_gg, 1).Trim Then
                                id_prd = CInt(masb_bar(k_gg, 0))
                                Exit For
                            End If
                        Next
                    End If

                    Dim sum1 As Decimal = 0
                    Try
                        ' A missing or non-numeric AMOUNT leaves sum1 at 0.
                        sum1 = CDec(cur_tmp_nd_par0.Item("AMOUNT").InnerText)
                    Catch ex As System.Exception
                        sum1 = 0
                    End Try
                    If sum1 > 0 Then
                        Select Case zd_tip
                            Case 1, 2, 3, 5, 6
                                txt_con_st1 = String.Format("update qseli{3} set rsge={0} where key_p={1} and key_zd={2}", id_t1, id_prd, cr_roW1("key_zd"), tbl_ind)
                            Case Else
                                txt_con_st1 = String.Format("update qseli_g set rsge={0} where key_p={1} and key_gz={2}", id_t1, id_prd, cr_roW1("key_zd"))
                        End Select
                    Else
                        Select Case zd_tip
                            Case 1, 2, 3, 5, 6
                                txt_con_st1 = String.Format("update qseli{3} set rsge={0} where key_p={1} and key_zd={2}", id_t1, id_prd, cr_roW1("key_zd"), tbl_ind)
                            Case Else
                                txt_con_st1 = String.Format("update qseli_g set rsge={0} where key_p={1} and key_gz={2}", id_t1, id_prd, cr_roW1("key_zd"))
                        End Select
                    End If
                    Dim cmd As New OleDbCommand(txt_con_st1, VFP_con)
                    cmd.ExecuteNonQuery()
                Next

                Dim w_nom1 As String
                Try
                    ' A missing WAYBILL_NUMBER gives an empty w_nom1. Type 4 reads the element
                    ' again below, so for that type the same absence throws into the post-save
                    ' Catch.
                    w_nom1 = tmp_nd1("WAYBILL_NUMBER").InnerText
                Catch ex As System.Exception
                    w_nom1 = ""
                End Try

                Dim nom_val1 As String = w_nom1
                Select Case zd_tip
                    Case 1, 2, 3, 5, 6

                        txt_con_st1 = String.Format("update synotec{2} set rsge={0},synotec_nom=?,stat_rs={3},key_gz={4},zd_tp1={5} where key_zd={1}", CLng(tmp_nd1("ID").InnerText), cr_roW1("key_zd"), tbl_ind, bd_end1, cr_roW1("key_gz"), zd_tip)
                    Case Else
                        nom_val1 = tmp_nd1("WAYBILL_NUMBER").InnerText
                        txt_con_st1 = String.Format("update gzis set rsge={0},synotec_nom=?,stat_rs={2} where key_gz={1}", CLng(tmp_nd1("ID").InnerText), cr_roW1("key_zd"), bd_end1)
                End Select
                Dim cmd1 As New OleDbCommand(txt_con_st1, VFP_con)
                cmd1.Parameters.AddWithValue("?", nom_val1)
                cmd1.ExecuteNonQuery()
                cr_roW1("shen2") = "შესრულდა"
                cr_roW1("synotec_nom") = w_nom1
            Catch ex As System.Exception
                is_nom_err += 1
                cr_roW1("shen2") = "დაშვებულია შეცდომა!!! ზედნადები აიტვირთა, მაგრამ მისი ბაზაში გადმოტანისას მოხდა შეცდომა. არ ატვირთოთ ზედნადები ხელახლა!!! შეატყობინეთ ბუღალტერს ან ოპერატორს"
                fat_err1 = -2
            End Try

        Catch ex As System.Exception
            cr_roW1("shen2") = ex.Message
            fat_err1 = -7
        Finally
            VFP_con.Close()
        End Try

    End Function

    ''' <summary>
    ''' Loads the configuration and logs in. With stored credentials the result is the service check
    ''' from shem11. When nothing could be copied from the registry, the login form is shown and the
    ''' result is False if either ID is still 0. When registry values were just copied, the ini is
    ''' read again and checked. The data paths and barcode mode are read after all this, whatever
    ''' the login outcome.
    ''' </summary>
    Public Function flags1(ByVal ini_fl_name As String) As Boolean
        Dim pp1 As String = Application.StartupPath
        ' Under a debugger the ini, data and temp folders come from fixed development paths
        ' instead of the startup folder.
        If Debugger.IsAttached Then
            pp1 = "D:\DISTRIBUCIA"
        End If
        fl_nm_ini = pp1 & "\" & ini_fl_name
        ini = New IniReader.Org.Mentalis.Files.IniReader(fl_nm_ini)
        RS_su1 = ini.ReadString("Def_Us", "user", "")
        RS_un_id1 = Val(ini.ReadString("Def_Us", "un_id", ""))
        rs_s_user_id1 = Val(ini.ReadString("Def_Us", "s_user_id1", ""))
        ' The password is stored encrypted and decrypted with the module's Simple3Des wrapper, so
        ' an empty or undecryptable value leads to the login branches below.
        RS_sp1 = wrapper.DecryptData(Trim(ini.ReadString("Def_Us", "pass", "")))
        tr_ekon1 = Convert.ToBoolean(ini.ReadString("FENLEREN_R_RS", "tr_ekonom", "true"))
        Us_Rd1 = CInt(ini.ReadString("users", "numbs1", "0"))

        flags1 = True

        If Len(RS_sp1) > 0 And Len(RS_su1) > 0 Then
            flags1 = shem11()
        ElseIf flg2() Then
            ' Both IDs are cleared before the login form opens, so only values set during the
            ' login count as success.
            RS_un_id1 = 0
            rs_s_user_id1 = 0
            LoginForm1.ShowDialog()
            If RS_un_id1 = 0 Or rs_s_user_id1 = 0 Then
                flags1 = False
            End If
        Else
            ' flg2 has just copied the registry values into the ini, so the credentials are read
            ' again before the service check.
            RS_su1 = ini.ReadString("Def_Us", "user", "")
            RS_un_id1 = Val(ini.ReadString("Def_Us", "un_id", ""))
            rs_s_user_id1 = Val(ini.ReadString("Def_Us", "s_user_id1", ""))
            RS_sp1 = wrapper.DecryptData(Trim(ini.ReadString("Def_Us", "pass", "")))
            flags1 = shem11()
        End If
        vfp__dz_dir = ini.ReadString("path", "DirSrv", pp1 & "\data")
        vfp__tmp_dir = ini.ReadString("path", "serv_tmp", pp1 & "\data")
        m_bnk_ang = ini.ReadString("path", "serv_tmp", "")
        vfp_dstr_dir = pp1 & "\DATA"
        If Debugger.IsAttached Then
            vfp_app_tmp8 = "d:\Temp"
        Else
            ' Temp folder at the root of the program's drive: a startup path on C:\ gives C:\Temp.
            vfp_app_tmp8 = Mid(Application.StartupPath, 1, 3) & "Temp"
        End If
        ' An ini bar_kd_send of 1, which is also the default, selects barcode mode (False). Any
        ' other value selects key mode (True).
        saq_kd11 = IIf(ini.ReadInteger("parametrebi", "bar_kd_send", 1) = 1, False, True)
    End Function

    ''' <summary>
    ''' Checks the credentials with the service. On success the current un_id and s_user_id1 values
    ''' are saved to the ini. On failure the error message and login form appear only when more than
    ''' 10 seconds have passed since the tm_error stamp, and the stamp is renewed every time. A
    ''' failure 4 seconds after the previous one therefore shows nothing.
    ''' </summary>
    Private Function shem11() As Boolean
        shem11 = Prox_zd.chek_service_user(RS_su1, RS_sp1, RS_un_id1, rs_s_user_id1)

        If Not shem11 Then
            Dim tmp_dt1 As DateTime = Convert.ToDateTime(ini.ReadString("Def_Us", "tm_error", DateTime.Now.ToString("yyyy.MM.ddTHH:mm:ss")))
            Dim dd_ss As Integer = DateDiff(DateInterval.Second, tmp_dt1, DateTime.Now)
            If dd_ss > 10 Then
                MsgBox("სერვისის მომხმარებლის სახელი ან პაროლი არასწორია", MsgBoxStyle.OkOnly, "")
                LoginForm1.ShowDialog()
            End If
            ini.Write("Def_Us", "tm_error", DateTime.Now.ToString("yyyy.MM.ddTHH:mm:ss"))
        Else
            ini.Write("Def_Us", "s_user_id1", rs_s_user_id1)
            ini.Write("Def_Us", "un_id", RS_un_id1)
        End If
    End Function
    ''' <summary>
    ''' Returns the 1-based index of the saved user entry whose trimmed name equals txtUser, or 0
    ''' when none matches.
    ''' </summary>
    Public Function findUsers(ByVal txtUser As String)
        Dim pt1 As String
        For k1 = 1 To Us_Rd1
            pt1 = ini.ReadString("users", "user" & Trim(k1.ToString), "").Trim
            If pt1 = txtUser Then
                Return k1
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Builds a VFP date() expression from a text laid out as yyyy-MM-dd..., taking characters 1–4,
    ''' 6–7 and 9–10. Blank input uses the current date.
    ''' </summary>
    Public Function dt_to_vfp(ByVal dt1 As String) As String
        If Len(dt1.Trim) = 0 Then
            dt1 = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss")
        End If
        dt_to_vfp = "date(" & Mid(dt1, 1, 4) & "," & Mid(dt1, 6, 2) & "," & Mid(dt1, 9, 2) & ")"
    End Function

    ''' <summary>
    ''' Reformats by position, taking characters 1–2, 4–5, 7–10, 12–13 and 15–16. Input laid out as
    ''' dd.MM.yyyy HH:mm comes back as dd.MM.yyyy (HH:mm).
    ''' </summary>
    Public Function dt_st2(ByVal dt1 As String) As String
        dt_st2 = ""
        dt_st2 = dt_st2 & Mid(dt1, 1, 2) & "." & Mid(dt1, 4, 2) & "." & Mid(dt1, 7, 4) & " (" & Mid(dt1, 12, 2) & ":" & Mid(dt1, 15, 2) & ")"
    End Function

    ''' <summary>
    ''' Returns the first run of digits and dots in the text as a number, or 0 if there is none. Val
    ''' stops at a second dot. "ობ:125,დაჯგ:3" gives 125, and "x1.2.3" gives 1.2.
    ''' </summary>
    Public Function fnd_cfr1(ByRef txt_fnd1 As String) As Double
        Dim cfr1 As Double = 0
        Dim ex1 As Boolean
        Dim cfr_txt1 As String = ""
        Try
            ex1 = False
            For i1 = 1 To txt_fnd1.Length
                Dim s1 As String = Mid(txt_fnd1, i1, 1)
                If IsNumeric(s1) OrElse s1 = "." Then
                    If Not ex1 Then
                        ex1 = True
                    End If
                    cfr_txt1 = cfr_txt1 & s1
                Else
                    If ex1 Then
                        Exit For
                    End If
                End If
            Next
            cfr1 = Val(cfr_txt1)
        Catch ex As System.Exception

        End Try
        fnd_cfr1 = cfr1
    End Function

    ''' <summary>
    ''' Reads numbers that follow markers in a comment text. ობ: goes to key_m1, დისტ: to key_rl1
    ''' and გად: to tanxa1. key_m1 and key_rl1 are reset to 0, but tanxa1 keeps its value when its
    ''' marker is absent. "ობ:125,დაჯგ:3" gives key_m1 125 and key_rl1 0. The function always
    ''' returns True.
    ''' </summary>
    Public Function txt_to_val(ByVal txt1 As String, ByRef key_m1 As Integer, ByRef tanxa1 As Double, ByRef key_rl1 As Integer) As Boolean
        key_rl1 = 0
        key_m1 = 0
        Dim in1 As Integer = 0
        Dim in2 As Integer = 0
        Dim in3 As Integer = 0
        Try
            in1 = InStr(txt1, "ობ:")
            If in1 > 0 Then
                key_m1 = fnd_cfr1(Mid(txt1, in1))
            End If
        Catch ex As System.Exception
        End Try
        Try
            in2 = InStr(txt1, "დისტ:")
            If in2 > 0 Then
                key_rl1 = fnd_cfr1(Mid(txt1, in2))
            End If
        Catch ex As System.Exception
        End Try
        Try
            in3 = InStr(txt1, "გად:")
            If in3 > 0 Then
                tanxa1 = fnd_cfr1(Mid(txt1, in3))
            End If
        Catch ex As System.Exception
        End Try

        txt_to_val = True
    End Function

    Public Sub main()

    End Sub

    ''' <summary>
    ''' Builds a Date from the positions yyyy-MM-ddTHH:mm, with seconds forced to 0. Text too short
    ''' or not numeric throws.
    ''' </summary>
    Public Function dt_xml_conv(ByVal dt_txt As String) As Date
        dt_xml_conv = New Date(CInt(Mid(dt_txt, 1, 4)), CInt(Mid(dt_txt, 6, 2)), CInt(Mid(dt_txt, 9, 2)), CInt(Mid(dt_txt, 12, 2)), CInt(Mid(dt_txt, 15, 2)), 0)
    End Function
    ''' <summary>
    ''' Ensures the error-code cache exists. If needed it creates errors.mdb next to the program
    ''' through ADOX and then creates the ERROR_CODES table. It finally looks up code -102, which
    ''' fills the table from the service if that code is not stored yet.
    ''' </summary>
    Public Sub baz_add_tbl()


        Dim errors_dr As String = Application.StartupPath & "\errors.mdb"
        If Not My.Computer.FileSystem.FileExists(errors_dr) Then
            Dim tbl_tp As Object
            tbl_tp = CreateObject("ADOX.Catalog")
            tbl_tp.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & errors_dr & ";")
            tbl_tp = Nothing
        End If

        Access_con = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & errors_dr)
        Access_con.Open()
        Try
            ' Running the SELECT serves only as an existence test: it throws when the table is
            ' missing, and the Catch creates the table.
            txt_sql = "Select id1 from ERROR_CODES where id1=-1001"
            dcmd_ac = New OleDbCommand(txt_sql, Access_con)
            dcmd_ac.ExecuteNonQuery()
        Catch ex As System.Exception
            Try
                txt_sql = "create table ERROR_CODES (ID1 long,TEXT1 varchar (250),TYPE1 long,primary key(ID1))"
                dcmd_ac = New OleDbCommand(txt_sql, Access_con)
                dcmd_ac.ExecuteNonQuery()
            Catch ex2 As System.Exception
                MsgBox(ex2.Message + vbCrLf + ex2.StackTrace)
            End Try
        Finally
            Access_con.Close()
        End Try
        error_val_search("-102", "")
    End Sub
    ''' <summary>
    ''' Returns the text for a service error code. It reads the local cache first. On a miss it
    ''' downloads the full code list, inserts or updates every code in the cache, and returns the
    ''' matching text. If the code is still unknown, it returns the code itself. Errors are shown in
    ''' a message box, and the result stays empty when the lookup fails before a download.
    ''' </summary>
    Public Function error_val_search(ByVal err_nm As String, ByVal dam_pr As String) As String
        error_val_search = ""
        Access_con = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\errors.mdb")
        Access_con.Open()
        Try
            txt_sql = "SELECT TEXT1 FROM ERROR_CODES WHERE id1=?"
            dcmd_ac = New OleDbCommand(txt_sql, Access_con)
            ' err_nm must be numeric. A non-numeric value makes CInt throw into the outer Catch,
            ' which shows a message and returns an empty string.
            dcmd_ac.Parameters.AddWithValue("?", CInt(err_nm))
            drdr_ac = dcmd_ac.ExecuteReader
            Dim flg3 As Boolean = True
            Do While drdr_ac.Read
                flg3 = False
                error_val_search = drdr_ac(0)
            Loop
            drdr_ac.Close()
            drdr_ac.Dispose()
            If flg3 Then
                Dim tmp_er1 As System.Xml.XmlNode = Nothing
                If RS_su1.Length > 0 And RS_sp1.Length > 0 Then
                    tmp_er1 = Prox_zd.get_error_codes(RS_su1, RS_sp1)
                Else
                    ' With no stored user or password, the code list is fetched with a fixed pair
                    ' of credentials.
                    tmp_er1 = Prox_zd.get_error_codes("<service-user>", "<service-password>")
                End If
                error_val_search = err_nm
                Try
                    For Each tmp_nd_c0 As System.Xml.XmlNode In tmp_er1.ChildNodes
                        txt_sql = "SELECT TEXT1 FROM ERROR_CODES WHERE id1=?"
                        dcmd_ac = New OleDbCommand(txt_sql, Access_con)
                        dcmd_ac.Parameters.AddWithValue("?", CInt(tmp_nd_c0("ID").InnerText))
                        drdr_ac = dcmd_ac.ExecuteReader
                        flg3 = True
                        Do While drdr_ac.Read
                            flg3 = False
                            ' Matching compares the ID text with err_nm as strings, so "-102"
                            ' matches only that exact text.
                            If tmp_nd_c0("ID").InnerText = err_nm Then error_val_search = drdr_ac(0)
                        Loop
                        drdr_ac.Close()
                        drdr_ac.Dispose()

                        Dim tp1 As Integer = 0
                        Try
                            tp1 = CInt(tmp_nd_c0("TYPE").InnerText)
                        Catch ex As System.Exception

                        End Try
                        ' A code missing from the cache is inserted with its TYPE, which is 0 when
                        ' TYPE cannot be parsed. A cached code has its text and type refreshed.
                        If flg3 Then
                            txt_sql = "INSERT INTO ERROR_CODES (id1,text1,TYPE1) VALUES (?,?,?)"
                            dcmd_ac = New OleDbCommand(txt_sql, Access_con)
                            dcmd_ac.Parameters.AddWithValue("?", CInt(tmp_nd_c0("ID").InnerText))
                            dcmd_ac.Parameters.AddWithValue("?", tmp_nd_c0("TEXT").InnerText)
                            dcmd_ac.Parameters.AddWithValue("?", tp1)
                            dcmd_ac.ExecuteNonQuery()
                            If tmp_nd_c0("ID").InnerText = err_nm Then
                                error_val_search = tmp_nd_c0("TEXT").InnerText
                            End If
                        Else
                            txt_sql = "UPDATE ERROR_CODES SET text1=?,TYPE1=? WHERE id1=?"
                            dcmd_ac = New OleDbCommand(txt_sql, Access_con)
                            dcmd_ac.Parameters.AddWithValue("?", tmp_nd_c0("TEXT").InnerText)
                            dcmd_ac.Parameters.AddWithValue("?", tp1)
                            dcmd_ac.Parameters.AddWithValue("?", CInt(tmp_nd_c0("ID").InnerText))
                            dcmd_ac.ExecuteNonQuery()
                        End If
                    Next
                Catch ex As System.Exception
                    MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                End Try
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
        Finally
            Access_con.Close()

        End Try

    End Function
    ''' <summary>
    ''' Fills saq_ert1, synotec_tp1 and trans_tp1 with the units, waybill types and transport types.
    ''' The data comes from the service when tr_ekon1 is False and from built-in lists when it is
    ''' True. Each array has one row per item, in the order ID, name.
    ''' </summary>
    Public Sub siebi()

        Dim wayBill_Units, wayBill_types, trans_types As System.Xml.XmlNode
        Dim sh1 As Integer
        Dim temp, temp1 As String
        wayBill_Units = Nothing

        If Not tr_ekon1 Then
            wayBill_Units = Prox_zd.get_waybill_units(RS_su1, RS_sp1)
            ReDim saq_ert1(wayBill_Units.ChildNodes.Count - 1, 1)

            sh1 = 0
            For Each tmp_nod1 As System.Xml.XmlNode In wayBill_Units
                ' Each service item's first child is read as the ID and its second as the name.
                saq_ert1(sh1, 0) = tmp_nod1.ChildNodes.Item(0).InnerText
                saq_ert1(sh1, 1) = tmp_nod1.ChildNodes.Item(1).InnerText
                sh1 += 1
            Next

            ' Exchange sort on the ID column, swapping both columns together. IDs are compared as
            ' strings, so "10" sorts before "2".
            For i = 0 To UBound(saq_ert1) - 1
                For j = i + 1 To UBound(saq_ert1)
                    If saq_ert1(i, 0) > saq_ert1(j, 0) Then
                        temp = saq_ert1(i, 0)
                        temp1 = saq_ert1(i, 1)

                        saq_ert1(i, 0) = saq_ert1(j, 0)
                        saq_ert1(i, 1) = saq_ert1(j, 1)
                        saq_ert1(j, 0) = temp
                        saq_ert1(j, 1) = temp1
                    End If
                Next
            Next


            wayBill_types = Prox_zd.get_waybill_types(RS_su1, RS_sp1)
            ReDim synotec_tp1(wayBill_types.ChildNodes.Count - 1, 1)

            sh1 = 0
            For Each tmp_nod2 As System.Xml.XmlNode In wayBill_types
                synotec_tp1(sh1, 0) = tmp_nod2.ChildNodes.Item(0).InnerText
                synotec_tp1(sh1, 1) = tmp_nod2.ChildNodes.Item(1).InnerText
                sh1 += 1
            Next

            For i = 0 To UBound(synotec_tp1) - 1
                For j = i + 1 To UBound(synotec_tp1)
                    If synotec_tp1(i, 0) > synotec_tp1(j, 0) Then
                        temp = synotec_tp1(i, 0)
                        temp1 = synotec_tp1(i, 1)

                        synotec_tp1(i, 0) = synotec_tp1(j, 0)
                        synotec_tp1(i, 1) = synotec_tp1(j, 1)
                        synotec_tp1(j, 0) = temp
                        synotec_tp1(j, 1) = temp1
                    End If
                Next
            Next


            ' Transport types are stored in the order the service returns them, without sorting.
            trans_types = Prox_zd.get_trans_types(RS_su1, RS_sp1)
            ReDim trans_tp1(trans_types.ChildNodes.Count - 1, 1)

            sh1 = 0
            For Each tmp_nod2 As System.Xml.XmlNode In trans_types
                trans_tp1(sh1, 0) = tmp_nod2.ChildNodes.Item(0).InnerText
                trans_tp1(sh1, 1) = tmp_nod2.ChildNodes.Item(1).InnerText
                sh1 += 1
            Next


        Else
            Dim wayBill_Units1 As XElement

            ' Built-in unit list, used when tr_ekon1 is True. It is already ordered by ID.
            wayBill_Units1 = <WAYBILL_UNITS>
                                 <WAYBILL_UNIT><ID>1</ID><NAME>ცალი</NAME></WAYBILL_UNIT>
                                 <WAYBILL_UNIT><ID>2</ID><NAME>კილო</NAME></WAYBILL_UNIT>
                                 <WAYBILL_UNIT><ID>3</ID><NAME>გრამი</NAME></WAYBILL_UNIT>
                                 <WAYBILL_UNIT><ID>4</ID><NAME>ლიტრი</NAME></WAYBILL_UNIT>
                                 <WAYBILL_UNIT><ID>5</ID><NAME>ტონა</NAME></WAYBILL_UNIT>
                                 <WAYBILL_UNIT><ID>7</ID><NAME>სანტიმეტრი</NAME></WAYBILL_UNIT>
                                 <WAYBILL_UNIT><ID>8</ID><NAME>მეტრი</NAME></WAYBILL_UNIT>
                                 <WAYBILL_UNIT><ID>9</ID><NAME>კილომეტრი</NAME></WAYBILL_UNIT>
                                 <WAYBILL_UNIT><ID>10</ID><NAME>სმ²</NAME></WAYBILL_UNIT>
                                 <WAYBILL_UNIT><ID>11</ID><NAME>მ²</NAME></WAYBILL_UNIT>
                                 <WAYBILL_UNIT><ID>12</ID><NAME>მ³</NAME></WAYBILL_UNIT>
                                 <WAYBILL_UNIT><ID>13</ID><NAME>მილილიტრი</NAME></WAYBILL_UNIT>
                                 <WAYBILL_UNIT><ID>99</ID><NAME>სხვა</NAME></WAYBILL_UNIT>
                             </WAYBILL_UNITS>


            sh1 = 0
            ReDim saq_ert1(wayBill_Units1.Elements.Count - 1, 1)
            For Each tmp_nod1 As XElement In wayBill_Units1.Elements
                saq_ert1(sh1, 0) = tmp_nod1.<ID>.Value
                saq_ert1(sh1, 1) = tmp_nod1.<NAME>.Value
                sh1 += 1
            Next
            Dim wayBill_types0 As XElement

            wayBill_types0 = <WAYBILL_TYPES>
                                 <WAYBILL_TYPE><ID>1</ID><NAME>შიდა გადაზიდვა</NAME></WAYBILL_TYPE>
                                 <WAYBILL_TYPE><ID>2</ID><NAME>ტრანსპორტირებით</NAME></WAYBILL_TYPE>
                                 <WAYBILL_TYPE><ID>3</ID><NAME>ტრანსპორტირების გარეშე</NAME></WAYBILL_TYPE>
                                 <WAYBILL_TYPE><ID>4</ID><NAME>დისტრიბუცია</NAME></WAYBILL_TYPE>
                                 <WAYBILL_TYPE><ID>5</ID><NAME>უკან დაბრუნება</NAME></WAYBILL_TYPE>
                                 <WAYBILL_TYPE><ID>6</ID><NAME>ქვე-ზედნადები</NAME></WAYBILL_TYPE>
                             </WAYBILL_TYPES>

            sh1 = 0
            ReDim synotec_tp1(wayBill_types0.Elements.Count - 1, 1)
            For Each tmp_nod1 As XElement In wayBill_types0.Elements
                synotec_tp1(sh1, 0) = tmp_nod1.<ID>.Value
                synotec_tp1(sh1, 1) = tmp_nod1.<NAME>.Value
                sh1 += 1
            Next

            Dim trans_types1 As XElement

            trans_types1 = <TRANSPORT_TYPES>
                               <TRANSPORT_TYPE><ID>1</ID><NAME>საავტომობილო</NAME></TRANSPORT_TYPE>
                               <TRANSPORT_TYPE><ID>2</ID><NAME>სარკინიგზო</NAME></TRANSPORT_TYPE>
                               <TRANSPORT_TYPE><ID>3</ID><NAME>საავიაციო</NAME></TRANSPORT_TYPE>
                               <TRANSPORT_TYPE><ID>4</ID><NAME>სხვა</NAME></TRANSPORT_TYPE>
                           </TRANSPORT_TYPES>

            sh1 = 0
            ReDim trans_tp1(trans_types1.Elements.Count - 1, 1)
            For Each tmp_nod1 As XElement In trans_types1.Elements
                trans_tp1(sh1, 0) = tmp_nod1.<ID>.Value
                trans_tp1(sh1, 1) = tmp_nod1.<NAME>.Value
                sh1 += 1
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns the first index whose value equals sh_txt, or -1 when none does. A cl_ind of -1
    ''' searches a one-dimensional array; any other value searches that column of a two-dimensional
    ''' array.
    ''' </summary>
    Public Function search_in_array(ByVal sh_txt As String, ByVal arr_nm As Array, ByVal cl_ind As Integer) As Integer
        If cl_ind = -1 Then
            For inn_1 = 0 To UBound(arr_nm)
                If sh_txt = arr_nm(inn_1) Then
                    Return inn_1
                End If
            Next
        Else
            For inn_1 = 0 To UBound(arr_nm)
                If sh_txt = arr_nm(inn_1, cl_ind) Then
                    Return inn_1
                End If
            Next
        End If
        Return -1
    End Function
    ''' <summary>
    ''' Builds a VFP Date(y,m,d) expression without zero padding, so March 7 gives
    ''' Date(&lt;year&gt;,3,7).
    ''' </summary>
    Public Function f_Date(ByVal d_vl1 As Date) As String
        f_Date = "Date(" & Year(d_vl1).ToString & "," & Month(d_vl1).ToString & "," & Day(d_vl1).ToString & ")"
    End Function

    ''' <summary>
    ''' Trims the number, removes spaces and dashes, and uppercases it, so "ab-12 3" becomes
    ''' "AB123". Because the parameter is ByRef, a variable passed in keeps the trimmed, stripped
    ''' text in its original case.
    ''' </summary>
    Public Function car_nom_conv1(ByRef txt_nom1 As String)
        txt_nom1 = Trim(txt_nom1)
        txt_nom1 = txt_nom1.Replace(" ", "")
        txt_nom1 = txt_nom1.Replace("-", "")
        Return txt_nom1.ToUpper
    End Function
    ''' <summary>
    ''' Loads the element into an XmlDocument and returns the first child node. The element's reader
    ''' produces no declaration, so that child is the root element.
    ''' </summary>
    Public Function XElement_to_xmlNode1(ByVal xel11 As XElement) As System.Xml.XmlNode
        Dim xrd_xcomp1 As System.Xml.XmlReader = xel11.CreateReader
        Dim xmp_doc1 As New System.Xml.XmlDocument
        xmp_doc1.Load(xrd_xcomp1)
        XElement_to_xmlNode1 = xmp_doc1.ChildNodes(0)
    End Function

    ''' <summary>
    ''' Shifts each character code down by 848. An offset from 192 to 228 is replaced by the table
    ''' entry, and every other character is kept. Code 1040 gives offset 192 and becomes 4304.
    ''' Offsets 199, 206, 213 and 226 keep their identity entries, so code 1047 becomes code 199. On
    ''' Error Resume Next skips any failing statement.
    ''' </summary>
    Public Function conv_geoTimes(ByVal txt As String) As String
        On Error Resume Next
        Dim mas1(228) As Integer
        For i1 = 0 To 228
            mas1(i1) = i1
        Next
        mas1(192) = 4304
        mas1(193) = 4305
        mas1(194) = 4306
        mas1(195) = 4307
        mas1(196) = 4308
        mas1(197) = 4309
        mas1(198) = 4310
        mas1(200) = 4311
        mas1(201) = 4312
        mas1(202) = 4313
        mas1(203) = 4314
        mas1(204) = 4315
        mas1(205) = 4316
        mas1(207) = 4317
        mas1(208) = 4318
        mas1(209) = 4319
        mas1(210) = 4320
        mas1(211) = 4321
        mas1(212) = 4322
        mas1(214) = 4323
        mas1(215) = 4324
        mas1(216) = 4325
        mas1(217) = 4326
        mas1(218) = 4327
        mas1(219) = 4328
        mas1(220) = 4329
        mas1(221) = 4330
        mas1(222) = 4331
        mas1(223) = 4332
        mas1(224) = 4333
        mas1(225) = 4334
        mas1(227) = 4335
        mas1(228) = 4336
        Dim sh2 As Integer
        Dim ii As Integer
        Dim tmp_str As String
        tmp_str = ""
        sh2 = 848
        For ii = 1 To Len(txt)
            Dim inn As Integer = AscW(Mid(txt, ii, 1)) - sh2
            If inn > 191 And inn < 229 Then
                tmp_str = tmp_str & ChrW(mas1(inn))
            ElseIf inn = -4294 Or inn = -4265 Then
                tmp_str = tmp_str & " "
            Else
                tmp_str = tmp_str & Mid(txt, ii, 1)
            End If
        Next
        Return tmp_str
    End Function
    ''' <summary>
    ''' Reverses conv_geoTimes. A code from 4304 to 4336 becomes its table entry plus 848, so 4304
    ''' gives 192 + 848 = 1040 and 4336 gives 1076. All other characters are kept. The upload
    ''' routines rely on this to match returned barcodes with the stored ones.
    ''' </summary>
    Public Function conv_geo_times_b(ByVal txt As String) As String
        On Error Resume Next
        Dim mas1(228) As Integer
        Dim sh2 As Integer
        Dim ii As Integer
        Dim tmp_str As String
        For i1 = 0 To 32
            mas1(i1) = i1
        Next
        ii = 4304
        mas1(0) = 192
        mas1(1) = 193
        mas1(2) = 194
        mas1(3) = 195
        mas1(4) = 196
        mas1(5) = 197
        mas1(6) = 198
        mas1(7) = 200
        mas1(8) = 201
        mas1(9) = 202
        mas1(10) = 203
        mas1(11) = 204
        mas1(12) = 205
        mas1(13) = 207
        mas1(14) = 208
        mas1(15) = 209
        mas1(16) = 210
        mas1(17) = 211
        mas1(18) = 212
        mas1(19) = 214
        mas1(20) = 215
        mas1(21) = 216
        mas1(22) = 217
        mas1(23) = 218
        mas1(24) = 219
        mas1(25) = 220
        mas1(26) = 221
        mas1(27) = 222
        mas1(28) = 223
        mas1(29) = 224
        mas1(30) = 225
        mas1(31) = 227
        mas1(32) = 228
        tmp_str = ""
        sh2 = 848
        For i2 = 1 To Len(txt)
            Dim inn As Integer = AscW(Mid(txt, i2, 1)) - ii
            If inn >= 0 And inn < 33 Then
                tmp_str = tmp_str & ChrW(mas1(inn) + sh2)
            ElseIf inn = -4294 Or inn = -4265 Then
                tmp_str = tmp_str & " "
            Else
                tmp_str = tmp_str & Mid(txt, i2, 1)
            End If
        Next
        Return tmp_str
    End Function

    ''' <summary>
    ''' Maps codes 1072 to 1105 to the table, and all other characters are kept. 1072 becomes 4304,
    ''' and 1078 (offset 6) becomes 4311. Offset 33 is folded into 32, so 1105 becomes 4310.
    ''' </summary>
    Public Function conv_medea(ByVal txt As String) As String
        On Error Resume Next
        Dim mas1(32) As Integer
        Dim sh2 As Integer = 1072
        mas1(0) = 4304
        mas1(1) = 4305
        mas1(2) = 4306
        mas1(3) = 4307
        mas1(4) = 4308
        mas1(5) = 4309
        mas1(6) = 4311
        mas1(7) = 4312
        mas1(8) = 4313
        mas1(9) = 4314
        mas1(10) = 4315
        mas1(11) = 4316
        mas1(12) = 4317
        mas1(13) = 4318
        mas1(14) = 4319
        mas1(15) = 4320
        mas1(16) = 4321
        mas1(17) = 4322
        mas1(18) = 4323
        mas1(19) = 4324
        mas1(20) = 4325
        mas1(21) = 4326
        mas1(22) = 4327
        mas1(23) = 4328
        mas1(24) = 4329
        mas1(25) = 4330
        mas1(26) = 4331
        mas1(27) = 4332
        mas1(28) = 4333
        mas1(29) = 4334
        mas1(30) = 4335
        mas1(31) = 4336
        mas1(32) = 4310
        Dim tmp_str As String = ""
        Dim sh22 As Integer
        sh22 = Len(txt)
        For ii As Integer = 1 To sh22
            Dim inn As Integer = AscW(Mid(txt, ii, 1)) - sh2
            If inn = 33 Then
                inn = 32
            End If
            If inn >= 0 And inn < 33 Then
                tmp_str = tmp_str & ChrW(mas1(inn))
            ElseIf inn = -4294 Or inn = -4265 Then
                tmp_str = tmp_str & " "
            Else
                tmp_str = tmp_str & Mid(txt, ii, 1)
            End If
        Next
        Return tmp_str
    End Function
    ''' <summary>
    ''' Maps codes 4304 to 4336 through the table, so 4304 gives 1072, 4310 (offset 6) gives 1112
    ''' and 4311 gives 1078. The character with code 179 becomes the two-character text ^3.
    ''' </summary>
    Public Function conv_medea_b(ByVal txt As String) As String
        On Error Resume Next
        Dim mas1(32) As Integer
        Dim sh2 As Integer
        Dim ii As Integer
        Dim tmp_str As String
        For i1 = 0 To 32
            mas1(i1) = i1
        Next
        ii = 4304
        mas1(0) = 1072
        mas1(1) = 1073
        mas1(2) = 1074
        mas1(3) = 1075
        mas1(4) = 1076
        mas1(5) = 1077
        mas1(6) = 1112
        mas1(7) = 1078
        mas1(8) = 1079
        mas1(9) = 1080
        mas1(10) = 1081
        mas1(11) = 1082
        mas1(12) = 1083
        mas1(13) = 1084
        mas1(14) = 1085
        mas1(15) = 1086
        mas1(16) = 1087
        mas1(17) = 1088
        mas1(18) = 1089
        mas1(19) = 1090
        mas1(20) = 1091
        mas1(21) = 1092
        mas1(22) = 1093
        mas1(23) = 1094
        mas1(24) = 1095
        mas1(25) = 1096
        mas1(26) = 1097
        mas1(27) = 1098
        mas1(28) = 1099
        mas1(29) = 1100
        mas1(30) = 1101
        mas1(31) = 1110
        mas1(32) = 1111
        tmp_str = ""
        sh2 = 224
        For i2 = 1 To Len(txt)
            Dim inn As Integer = AscW(Mid(txt, i2, 1)) - ii
            If inn >= 0 And inn < 33 Then
                tmp_str = tmp_str & ChrW(mas1(inn))
            ElseIf inn = -4125 Then
                tmp_str = tmp_str & "^3"
            ElseIf inn = -4294 Or inn = -4265 Then
                tmp_str = tmp_str & " "
            Else
                tmp_str = tmp_str & Mid(txt, i2, 1)
            End If
        Next
        Return tmp_str

    End Function


    ''' <summary>
    ''' Maps single ASCII letters to the code points in the table, so "a" becomes 4304 and "T"
    ''' becomes 4311. Only codes 67 to 122 go through the table. Letters in that range with no
    ''' entry, such as "D", keep their identity entry, and anything below 67, such as "A" or a
    ''' digit, is copied unchanged.
    ''' </summary>
    Public Function con_acadnusx(ByVal txt As String) As String
        On Error Resume Next
        Dim mas1(122) As Integer
        Dim sh2 As Integer
        Dim ii As Integer
        Dim tmp_str As String
        For i1 = 0 To 122
            mas1(i1) = i1
        Next

        mas1(Asc("a")) = 4304
        mas1(Asc("b")) = 4305
        mas1(Asc("g")) = 4306
        mas1(Asc("d")) = 4307
        mas1(Asc("e")) = 4308
        mas1(Asc("v")) = 4309
        mas1(Asc("z")) = 4310
        mas1(Asc("T")) = 4311
        mas1(Asc("i")) = 4312
        mas1(Asc("k")) = 4313
        mas1(Asc("l")) = 4314
        mas1(Asc("m")) = 4315
        mas1(Asc("n")) = 4316
        mas1(Asc("o")) = 4317
        mas1(Asc("p")) = 4318
        mas1(Asc("J")) = 4319
        mas1(Asc("r")) = 4320
        mas1(Asc("s")) = 4321
        mas1(Asc("t")) = 4322
        mas1(Asc("u")) = 4323
        mas1(Asc("f")) = 4324
        mas1(Asc("q")) = 4325
        mas1(Asc("R")) = 4326
        mas1(Asc("y")) = 4327
        mas1(Asc("S")) = 4328
        mas1(Asc("C")) = 4329
        mas1(Asc("c")) = 4330
        mas1(Asc("Z")) = 4331
        mas1(Asc("w")) = 4332
        mas1(Asc("W")) = 4333
        mas1(Asc("x")) = 4334
        mas1(Asc("j")) = 4335
        mas1(Asc("h")) = 4336

        tmp_str = ""

        sh2 = Len(txt)
        For ii = 1 To sh2
            Dim inn As Integer = AscW(Mid(txt, ii, 1))
            If inn >= 67 And inn <= 122 Then
                tmp_str = tmp_str & ChrW(mas1(inn))
            Else
                tmp_str = tmp_str & Mid(txt, ii, 1)
            End If
        Next
        Return tmp_str

    End Function

End Module
