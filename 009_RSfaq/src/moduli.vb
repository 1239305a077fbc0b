' Synchronises invoice records held in a Visual FoxPro database, reached through the VFPOLEDB
' provider, with a remote invoice web service, and provides small text and date helpers. Each of
' the three row functions (cnt_faqt, send_faqt, upload_faqt) takes a DataRow for one invoice and
' calls the service through the shared Proxy and Prox_zd clients. It then rewrites the matching
' faqt record over the module-wide VFP_con connection and reports the outcome in the row's shen2
' and st_atv columns. They need vfp__dz_dir, RS_dek_un1, RS_su1 and RS_sp1 set first, and
' exceptions caught inside their Try blocks are recorded in flg_err1, fat_err1 and err_txt1. The
' conv_ functions remap character codes between the ranges stored locally and those sent to the
' service.
Imports System.Xml
Imports IniReader.Org.Mentalis.Files
Imports RS_faq.mofGE

Module moduli

    ''' <summary>
    ''' Shared service clients; every function below calls through these same instances, passing
    ''' RS_dek_un1, RS_su1 and RS_sp1 unchanged on each call.
    ''' </summary>
    Public Proxy As New NtosService
    Public Prox_zd As New RsGe.WayBills

    ''' <summary>
    ''' Error counter incremented once per failed row by the three row functions; nothing here
    ''' resets it, so a caller wanting a per-batch count must zero it first.
    ''' </summary>
    Public flg_err1 As Integer = 0
    ''' <summary>
    ''' Set to -1 only when a row function catches an exception; err_txt1 then holds that row's
    ''' key_mk, message and stack trace, overwriting any earlier text.
    ''' </summary>
    Public fat_err1 As Integer = 0
    Public man_f_id As Long

    Public RS_un_id1 As Integer = 0
    Public rs_s_user_id1 As Integer = 0
    Public Par_1 As Integer = 0

    Public mfldr_tmp As DataRow
    ''' <summary>
    ''' Replaced by a new connection at the start of each row function and closed in its Finally, so
    ''' it is open only during one of those calls; vfp__dz_dir must hold the FoxPro data source path
    ''' beforehand.
    ''' </summary>
    Public VFP_con As OleDb.OleDbConnection
    Public vfp__dz_dir As String, vfp__tmp_dir As String
    Public tmp_dttable As DataTable = Nothing
    Public dCd As OleDb.OleDbCommand, dAd As OleDb.OleDbDataAdapter
    Public err_txt1 As String
    Public dt_tmp_dt1 As DataTable
    Public wrapper As New Simple3Des(My_Ps1)
    Public dt_faqs1 As DataTable
    Public dt_faq_zedds1 As DataTable
    Public dt_faq_goods1 As DataTable
    Private ds45 As DataSet
    ''' <summary>
    ''' Scratch SQL text reused by the row functions; after a call it holds the last statement
    ''' built.
    ''' </summary>
    Public txt_con_st1 As String = "", sql_txt As String = ""
    Public xml_er1 As XmlNode = Nothing
    Public RS_su1 As String
    Public RS_sp1 As String
    Public RS_dz_zd_ID1 As Integer = 0
    Public RS_dek_un1 As Integer
    Public mflg_bt_vis As Boolean = False
    Public flg_sheckveta As Boolean = False
    Public avT_Con1 As Boolean
    Public tr_ekon1 As Boolean
    Public saw_Par1 As String
    Public par_arr1 As Object()
    Public ini As IniReader.Org.Mentalis.Files.IniReader
    Public Const My_Ps1 As String = "CHANGE_ME_KEY"

    ''' <summary>
    ''' Re-reads invoice fq_nmb from the service and copies its header fields and line totals into
    ''' the faqt record with key_f; st_atv becomes 0 when the write succeeds and -1 when the service
    ''' reports no such invoice.
    ''' </summary>
    Public Function cnt_faqt(ByVal cr_rw1 As DataRow) As Boolean
        Dim flg1 As Boolean = False
        Dim weli1 As Integer = cr_rw1("weli")
        Dim tve1 As Integer = cr_rw1("tve")
        Dim sv_us_id As Integer = cr_rw1("sv_us_id")
        Dim fq_nmb As Integer = cr_rw1("fq_nmb")
        Dim faq_ser As String = ""
        Dim faq_nom As Integer = 0
        Dim f_d1 As Date = Nothing
        Dim s_f_stat As Date = Nothing
        Dim s_n_t_ts As Integer = 0, s_n_t_t As Integer = 0, s_k_pir_v As String = "", ver_ti As Date = Nothing
        Dim f_status As Integer = 0, s_c_pr As String = "", s_b_pr As String = ""
        Dim s_105 As Integer = 0, s_dgg As Integer = 0, s_d_type As Integer = 0, s_c_new_p As Integer = 0, s_cage As Integer = 0
        ' get_invoice returns whether the invoice was found; the variables passed after the
        ' service arguments are the ones written to faqt below as the invoice's series, number,
        ' dates, status and related fields.
        Dim gaw_tandoba As Boolean = Proxy.get_invoice(RS_dek_un1, fq_nmb, RS_su1, RS_sp1, faq_ser, faq_nom, f_d1, s_f_stat, s_n_t_ts, s_n_t_t,
                                                       s_k_pir_v, ver_ti, f_status, s_c_pr, s_b_pr, _
                                                       s_105, s_dgg, s_d_type, s_c_new_p, s_cage)
        If gaw_tandoba Then
            Dim tab1 As DataTable = Proxy.get_invoice_desc(RS_dek_un1, fq_nmb, RS_su1, RS_sp1)
            Dim sawQ1 As Double = 0, s_all_tanxa As Double = 0
            Dim sub_id As Integer = 0, sawn_id As String = ""
            ' Sums drg_amount and full_amount over all line rows; these become dgg and tanxa_rs.
            ' For lines with drg_amount 18 and 36 and full_amount 118 and 236, dgg is 54 and
            ' tanxa_rs 354.
            For Each sr_rw As DataRow In tab1.Rows
                sub_id = sr_rw("id")
                sawn_id = sr_rw("goods")
                sawQ1 += sr_rw("drg_amount")
                s_all_tanxa += sr_rw("full_amount")
            Next
            ' The connection is opened before the Try, so a failure to open reaches the caller
            ' instead of the Catch and flg_err1 is not incremented.
            VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
            VFP_con.Open()
            Try
                ' Placeholders {1}, {7} and {8} are absent from the format string; those three
                ' columns go as ? parameters instead. weli and tve take the year and month of
                ' f_d1, and date takes s_f_stat rendered by f_Date.
                txt_con_st1 = String.Format("update faqt set faq_ser=?,faq_nom='{2}',date={3},stat={4},dgg={5},tanxa_rs={6},dekl_nom=?," & _
                                            "dek_n_mk=?,weli={9},tve={10},dk_f_nmb={11},dk_type={12},fq_nmb={13} where key_f={0}", _
                                            cr_rw1("key_f"), conv_geo_times_b(faq_ser, 0), faq_nom, f_Date(s_f_stat), _
                                            f_status, sawQ1, s_all_tanxa, s_c_pr, s_b_pr, f_d1.Year, f_d1.Month, s_105, s_d_type, fq_nmb)
                Dim dacom1 As New OleDb.OleDbCommand(txt_con_st1, VFP_con)
                ' OleDb binds ? parameters by position, not by name, so these AddWithValue calls
                ' must stay in the order faq_ser, dekl_nom, dek_n_mk used in the SQL; If(x, "")
                ' sends an empty string when the value is Nothing.
                dacom1.Parameters.AddWithValue("faq_ser", conv_geo_times_b(faq_ser, 0))
                dacom1.Parameters.AddWithValue("dekl_nom", If(s_c_pr, ""))
                dacom1.Parameters.AddWithValue("dek_n_mk", If(s_b_pr, ""))
                dacom1.ExecuteNonQuery()
                cr_rw1("shen2") = "გადამოწმდა"
                cr_rw1("st_atv") = 0
            Catch ex As Exception
                flg_err1 += 1
                fat_err1 = -1
                err_txt1 = cr_rw1("key_mk") & "-ის მონაცემების კონტროლისას დაშვებულია შეცდომა: " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
                cr_rw1("shen2") = "მონაცემების კონტროლისას დაშვებულია შეცდომა"
            Finally
                VFP_con.Close()
            End Try
        Else
            cr_rw1("shen2") = "ჩანაწერი ვერ მოიძებნა mof.ge-ზე"
            cr_rw1("st_atv") = -1
        End If
        Return flg1
    End Function

    ''' <summary>
    ''' Sends the row's st_atv value to the service as the new status of invoice fq_nmb, then
    ''' refreshes the local faqt record from the service's copy. Three outcomes: both calls succeed
    ''' and st_atv becomes 2; the reread fails and only fq_nmb is stored with a warning message; or
    ''' the status change fails.
    ''' </summary>
    Public Function send_faqt(ByVal cr_rw1 As DataRow) As Boolean
        Dim flg1 As Boolean = False
        Dim weli1 As Integer = cr_rw1("weli")
        Dim tve1 As Integer = cr_rw1("tve")
        Dim sv_us_id As Integer = cr_rw1("sv_us_id")
        Dim fq_nmb As Integer = cr_rw1("fq_nmb")
        VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
        VFP_con.Open()
        Try
            Dim faq_ser As String = ""
            Dim faq_nom As Integer = 0
            Dim f_d1 As Date = DateSerial(2000, 1, 1)
            Dim s_f_stat As Date = DateSerial(2000, 1, 1)
            Dim s_n_t_ts As Integer = 0
            Dim s_n_t_t As Integer = 0
            Dim s_k_pir_v As String = ""
            Dim ver_ti As Date = DateSerial(2000, 1, 1)
            Dim f_status As Integer = 0
            Dim s_c_pr As String = "", s_b_pr As String = ""
            Dim s_105 As Integer = 0
            Dim s_dgg As Integer = 0
            Dim s_d_type As Integer = 0
            Dim s_c_new_p As Integer = 0
            Dim s_cage As Integer = 0
            ' The status sent is whatever st_atv holds on entry, so the caller must set it to the
            ' wanted state before calling.
            If Proxy.change_invoice_status(RS_dek_un1, fq_nmb, cr_rw1("st_atv"), RS_su1, RS_sp1) Then
                If Proxy.get_invoice(RS_dek_un1, fq_nmb, RS_su1, RS_sp1, faq_ser, faq_nom, f_d1, s_f_stat, s_n_t_ts, s_n_t_t, _
                                     s_k_pir_v, ver_ti, f_status, s_c_pr, s_b_pr, _
                                     s_105, s_dgg, s_d_type, s_c_new_p, s_cage) Then
                    ' Unlike cnt_faqt, this update matches on fq_nmb rather than key_f, so every
                    ' faqt record carrying that service number is changed; faq_ser again goes as
                    ' the single ? parameter.
                    txt_con_st1 = String.Format("update faqt set faq_ser=?,faq_nom='{1}',date={2},stat={3} where fq_nmb={4}", _
                                                conv_geo_times_b(faq_ser, 0), faq_nom, f_Date(s_f_stat), f_status, fq_nmb)
                    Dim cmd1 As New OleDb.OleDbCommand(txt_con_st1, VFP_con)
                    cmd1.Parameters.AddWithValue("faq_ser", conv_geo_times_b(faq_ser, 0))
                    cmd1.ExecuteNonQuery()
                    ' The row's in-memory display columns are updated to match; faq_nom joins
                    ' series and number with a space, so series AB and number 12 give "AB 12".
                    cr_rw1("faq_nom") = faq_ser & " " & faq_nom
                    cr_rw1("date") = s_f_stat
                    cr_rw1("stat") = f_status
                    cr_rw1("shen2") = "გადაიგზავნა"
                    cr_rw1("st_atv") = 2
                Else
                    ' Reread failed after a successful status change: only the service number is
                    ' saved, so the record stays linked to the service invoice.
                    txt_con_st1 = String.Format("update faqt set fq_nmb={1} where key_f={0}", cr_rw1("key_f"), fq_nmb)
                    Dim cmd1 As New OleDb.OleDbCommand(txt_con_st1, VFP_con)
                    cmd1.ExecuteNonQuery()
                    flg_err1 += 1
                    cr_rw1("shen2") = "შესრულდა, მაგრამ საჭიროებს გადამოწმებას!"
                End If
            Else
                flg_err1 += 1
                cr_rw1("shen2") = "შეცდომა. ვერ გადაიგზავნა"
            End If
        Catch ex As Exception
            flg_err1 += 1
            fat_err1 = -1
            err_txt1 = cr_rw1("key_mk") & "-ის მონაცემების ატვირთვისას დაშვებულია შეცდომა: " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
            cr_rw1("shen2") = "მონაცემების ატვირთვისას დაშვებულია შეცდომა"
        Finally
            VFP_con.Close()
        End Try
        Return flg1
    End Function

    ''' <summary>
    ''' Creates or corrects an invoice on the service for one faqt record, mirrors its waybill
    ''' numbers and goods lines from the local tables, and rereads the result into faqt. Returns
    ''' True only when the invoice was saved and every waybill and goods call succeeded; otherwise
    ''' False, with shen2 describing the stage that failed.
    ''' </summary>
    Public Function upload_faqt(ByVal cr_rw1 As DataRow) As Boolean
        Dim flg1 As Boolean = False
        Dim weli1 As Integer = cr_rw1("weli")
        Dim tve1 As Integer = cr_rw1("tve")
        Dim sv_us_id As Integer = cr_rw1("sv_us_id")
        Dim fq_nmb As Integer = cr_rw1("fq_nmb")
        Dim dk_f_nmb As Integer = 0
        VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
        VFP_con.Open()
        Try
            Dim s_n_t_t As String = ""
            ' Resolves the trimmed key_mk to the service's numeric id, which save_invoice receives
            ' below.
            Dim s_n_t_ts As Integer = Proxy.get_un_id_from_tin(RS_dek_un1, Trim(cr_rw1("key_mk")), RS_su1, RS_sp1, s_n_t_t)

            Dim CmpAr1 As Boolean = False
            Dim tab_zd1 As New DataTable
            Dim dede3 = cr_rw1("dk_f_nmb")
            ' The row's dk_f_nmb column is distinct from the local dk_f_nmb variable, which ends
            ' up holding the service invoice id; the column chooses between the correction branch
            ' and creating a new invoice.
            If cr_rw1("dk_f_nmb") > 0 Then
                ' When this call leaves the local dk_f_nmb positive, nothing is uploaded: CmpAr1
                ' stays False and the row only gets a message with that invoice's series and
                ' number.
                Dim flg_mak1 As Boolean = Proxy.get_makoreqtirebeli(RS_dek_un1, cr_rw1("dk_f_nmb"), RS_su1, RS_sp1, dk_f_nmb)
                If dk_f_nmb > 0 Then
                    Dim weri As Boolean
                    Dim s_n_t_ts2 As Integer = 0
                    Dim s_n_t_t2 As Integer = 0
                    Dim s_k_pir_v As String = ""
                    Dim ver_ti As Date = DateSerial(2000, 1, 1)
                    Dim s_dekl_nom As String = ""
                    Dim s_dekl_zdr As Integer = 0
                    Dim f_d1 As Date = DateSerial(2000, 1, 1)
                    Dim s_f_stat As Date = DateSerial(2000, 1, 1)
                    Dim f_status As Integer = 0
                    Dim s_c_pr As String = ""
                    Dim s_b_pr As String = ""
                    Dim s_105 As Integer = 0
                    Dim s_dgg As Integer = 0
                    Dim s_d_type As Integer = 0
                    Dim s_c_new_p As Integer = 0
                    Dim s_cage As Integer = 0
                    weri = Proxy.get_invoice(RS_dek_un1, dk_f_nmb, RS_su1, RS_sp1, s_dekl_nom, s_dekl_zdr, f_d1, _
                                             s_f_stat, s_n_t_ts2, s_n_t_t2, s_k_pir_v, ver_ti, f_status, s_c_pr, s_b_pr, _
                                             s_105, s_dgg, s_d_type, s_c_new_p, s_cage)
                    cr_rw1("shen2") = "ანგარიშფაქტურა უკვე დაკორექტირებულია: " & s_dekl_nom & "-" & s_dekl_zdr
                Else
                    ' k_invoice is called with code 4 and dk_f_nmb, which save_invoice then fills
                    ' with the first day of period weli/tve, RS_un_id1, the resolved id and
                    ' sv_us_id.
                    CmpAr1 = Proxy.k_invoice(RS_dek_un1, cr_rw1("dk_f_nmb"), 4, RS_su1, RS_sp1, dk_f_nmb)
                    If CmpAr1 Then
                        CmpAr1 = Proxy.save_invoice(RS_dek_un1, dk_f_nmb, DateSerial(weli1, tve1, 1), RS_un_id1, s_n_t_ts, "", DateSerial(2000, 1, 1), sv_us_id, RS_su1, RS_sp1)
                    Else
                        cr_rw1("shen2") = "ანგარიშფაქტურის დაკორექტირება ვერ მოხერხდა"
                    End If
                End If
            Else
                ' New invoice: dk_f_nmb is still 0 when passed, and the code afterwards uses it as
                ' the created invoice's id.
                CmpAr1 = Proxy.save_invoice(RS_dek_un1, dk_f_nmb, DateSerial(weli1, tve1, 1), RS_un_id1, s_n_t_ts, "", DateSerial(2000, 1, 1), sv_us_id, RS_su1, RS_sp1)
            End If
            ' Written on every path, so id_f can be 0 or the id returned by get_makoreqtirebeli
            ' even when nothing was uploaded.
            cr_rw1("id_f") = dk_f_nmb
            If CmpAr1 Then
                'amoviwyot zednadebis nomrebi
                sql_txt = String.Format("select date,synotec_nom,.T. flg1,rsge from synotec " & _
                                        " where key_f={0}", cr_rw1("key_f"))
                Dim tab_zd1_ad As New OleDb.OleDbDataAdapter(sql_txt, VFP_con)
                tab_zd1_ad.Fill(tab_zd1)
                ' When the stored client name is shorter than 7 characters and key_mk has 11, the
                ' name is taken from the service's waybill for the first local row and written to
                ' klients. This call sits outside the inner Try, so a record with no synotec rows
                ' throws into the outer Catch; errors inside the inner Try are ignored.
                If Len(Trim(cr_rw1("name_mk"))) < 7 And Len(Trim(cr_rw1("key_mk"))) = 11 Then
                    Dim xml_zd As XmlNode = Prox_zd.get_waybill(RS_su1, RS_sp1, tab_zd1.Rows(0)("rsge"))
                    Dim s_buyer_name As String = ""
                    Try
                        s_buyer_name = Trim(conv_geo_times_b(xml_zd("BUYER_NAME").InnerText, 0))
                        ' FoxPro's allt(key_kl)==? compares the trimmed key exactly, so padding in
                        ' key_kl does not prevent the match.
                        Dim dacom3 As New OleDb.OleDbCommand("UPDATE klients SET name=? WHERE allt(key_kl)==?", VFP_con)
                        dacom3.Parameters.AddWithValue("name", s_buyer_name.Trim)
                        dacom3.Parameters.AddWithValue("key_kl", Trim(cr_rw1("key_mk")))
                        dacom3.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End If

                ' Waybill numbers are reconciled by trimmed text: each service entry without a
                ' local match is deleted, and each local row already present has flg1 cleared so
                ' it is not added again.
                Dim tab_zd2 As DataTable = Proxy.get_ntos_invoices_inv_nos(RS_dek_un1, dk_f_nmb, RS_su1, RS_sp1)
                Dim mzad_CmpAr1 = True
                For Each row1 As DataRow In tab_zd2.Rows
                    Dim sxv_da_foo As Boolean = True
                    For Each row2 As DataRow In tab_zd1.Rows
                        If Trim(row1("OVERHEAD_NO")) = Trim(row2("synotec_nom")) Then
                            sxv_da_foo = False
                            row2("flg1") = False
                            Exit For
                        End If
                    Next
                    ' VB's And evaluates both operands, so the service call still runs after an
                    ' earlier failure; mzad_CmpAr1 only records whether any call returned False.
                    If sxv_da_foo Then mzad_CmpAr1 = mzad_CmpAr1 And Proxy.delete_ntos_invoices_inv_nos(RS_dek_un1, row1("ID"), dk_f_nmb, RS_su1, RS_sp1)
                Next
                For Each row2 As DataRow In tab_zd1.Rows
                    ' Only local numbers not yet on the service are saved, converted by
                    ' conv_geoTimes to the service's character range.
                    If row2("flg1") Then mzad_CmpAr1 = mzad_CmpAr1 And Proxy.save_ntos_invoices_inv_nos(dk_f_nmb, RS_dek_un1, conv_geoTimes(Trim(row2("synotec_nom"))), row2("date"), RS_su1, RS_sp1)
                Next

                If mzad_CmpAr1 Then
                    'amoviKitxot sawonlebi
                    Dim tab_goods As New DataTable
                    ' Aggregates goods over this record's waybills: each qseli line with raod > 0
                    ' counts +1 when its waybill's oper is 1, 21, 31 or 41, else -1; per product
                    ' tanxa_2 sums sign*(tanxa_2 - fasd*raod) and raod sums sign*raod. Products
                    ' flagged ak_ktg or with negative net tanxa_2 are dropped; ert comes from the
                    ' product when ert_kd is 99, else from erteuli. Example: (oper 1, raod 10,
                    ' tanxa_2 100, fasd 2) and (oper 5, raod 3, tanxa_2 30, fasd 2) give raod 7,
                    ' tanxa_2 80 - 24 = 56.
                    txt_con_st1 = String.Format("SELECT k.name,IIF(k.ert_kd=99,k.ert,g.ert) ert,k.raod,k.tanxa_2,k.dgg,k.ert_kd,.T. flg1 FROM (SELECT q.key_p,q.tanxa_2,q.raod,s.ert_kd,s.name,s.dgg,s.ert " & _
                    "FROM (SELECT c.key_p,SUM(c.nish1*(c.tanxa_2-c.fasd*c.raod)) tanxa_2,SUM(c.nish1*c.raod) raod FROM (SELECT IIF(inlist(a.oper,1,21,31,41),01,-1) nish1,b.key_p,b.raod,b.tanxa_2,b.fasd " & _
                                                "FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE a.key_f={0} AND b.raod>0) c GROUP BY c.key_p ORDER BY c.key_p) q INNER JOIN produqti s ON q.key_p=s.key_p WHERE !s.ak_ktg AND q.tanxa_2>=0) k " & _
                                                "INNER JOIN erteuli g ON k.ert_kd=g.ert_kd", cr_rw1("key_f"))
                    Dim tab_goods_ad As New OleDb.OleDbDataAdapter(txt_con_st1, VFP_con)
                    tab_goods_ad.Fill(tab_goods)
                    ' Converted here because service lines are matched against these names by
                    ' exact trimmed text.
                    For Each kk As DataRow In tab_goods.Rows
                        kk("name") = conv_geoTimes(kk("name"))
                        kk("ert") = conv_geoTimes(kk("ert"))
                    Next
                    Dim tab_faq_desc As DataTable = Proxy.get_invoice_desc(RS_dek_un1, dk_f_nmb, RS_su1, RS_sp1)
                    Dim mflg2 As Boolean = True
                    Dim r_veri1 As DataRow
                    ' Each service line is matched to the first local product with the same
                    ' trimmed name: a match is updated with the local quantity and amount, an
                    ' unmatched line is deleted. Two service lines with one name both match the
                    ' same product.
                    For Each row2 As DataRow In tab_faq_desc.Rows
                        mflg2 = True : Dim s_goz As String = Trim(row2("goods"))
                        For Each row4 As DataRow In tab_goods.Rows
                            If s_goz = Trim(row4("name")) Then
                                r_veri1 = row4
                                row4("flg1") = False
                                mflg2 = False
                                Exit For
                            End If
                        Next
                        If mflg2 Then
                            mzad_CmpAr1 = mzad_CmpAr1 And Proxy.delete_invoice_desc(RS_dek_un1, row2("ID"), dk_f_nmb, RS_su1, RS_sp1)
                            Continue For
                        Else
                            ' With dgg set, the amount sent after tanxa_2 is tanxa_2 -
                            ' tanxa_2/1.18 rounded to 2 places, so 118 gives 18; without dgg, -1
                            ' is sent.
                            mzad_CmpAr1 = mzad_CmpAr1 And Proxy.save_invoice_desc(RS_dek_un1, row2("ID"), RS_su1, RS_sp1, dk_f_nmb, s_goz, Trim(row2("g_unit")), r_veri1("raod"), r_veri1("tanxa_2"), Math.Round(IIf(r_veri1("dgg"), r_veri1("tanxa_2") - r_veri1("tanxa_2") / 1.18, -1), 2), 0D, 0)
                        End If
                    Next
                    'axla uwyebs saqonls
                    For Each row2 As DataRow In tab_goods.Rows
                        ' Products still flagged were not on the service and are added as new
                        ' lines with id 0.
                        If row2("flg1") Then
                            Dim id2 As Integer = 0
                            mzad_CmpAr1 = mzad_CmpAr1 And Proxy.save_invoice_desc(RS_dek_un1, id2, RS_su1, RS_sp1, dk_f_nmb, Trim(row2("name")), Trim(row2("ert")), row2("raod"), row2("tanxa_2"), Math.Round(IIf(row2("dgg"), row2("tanxa_2") - row2("tanxa_2") / 1.18, -1), 2), 0D, 0)
                        End If
                    Next

                    If mzad_CmpAr1 Then
                        Dim faq_ser As String = ""
                        Dim faq_nom As Integer = 0
                        Dim f_d1 As Date = Nothing, s_f_stat As Date = Nothing
                        Dim s_n_t_ts2 As Integer = 0
                        Dim s_n_t_t2 As Integer = 0
                        Dim s_k_pir_v As String = ""
                        Dim ver_ti As Date = Nothing
                        Dim f_status As Integer = 0
                        Dim s_c_pr As String = "", s_b_pr As String = ""
                        Dim s_105 As Integer = 0
                        Dim s_dgg As Integer = 0
                        Dim s_d_type As Integer = 0
                        Dim s_c_new_p As Integer = 0
                        Dim s_cage As Integer = 0
                        ' Rereads the finished invoice and stores the same fields as cnt_faqt,
                        ' except that fq_nmb gets dk_f_nmb, the id just used.
                        If Proxy.get_invoice(RS_dek_un1, dk_f_nmb, RS_su1, RS_sp1, faq_ser, faq_nom, _
                                             f_d1, s_f_stat, s_n_t_ts2, s_n_t_t2, s_k_pir_v, ver_ti, f_status, _
                                             s_c_pr, s_b_pr, s_105, s_dgg, s_d_type, s_c_new_p, s_cage) Then
                            Dim tab1 As DataTable = Proxy.get_invoice_desc(RS_dek_un1, dk_f_nmb, RS_su1, RS_sp1)
                            Dim sawQ1 As Double = 0, s_all_tanxa As Double = 0
                            Dim sub_id As Integer = 0, sawn_id As String = ""
                            For Each sr_rw As DataRow In tab1.Rows
                                sub_id = sr_rw("id")
                                sawn_id = sr_rw("goods")
                                sawQ1 += sr_rw("drg_amount")
                                s_all_tanxa += sr_rw("full_amount")
                            Next
                            Dim dek_name1 As String = Proxy.get_org_name_from_un_id(RS_dek_un1, s_n_t_ts2, RS_su1, RS_sp1)
                            txt_con_st1 = String.Format("update faqt set faq_ser=?,faq_nom='{2}',date={3},stat={4},dgg={5},tanxa_rs={6},dekl_nom=?," & _
                                                        "dek_n_mk=?,weli={9},tve={10},dk_f_nmb={11},dk_type={12},fq_nmb={13} where key_f={0}", _
                                                        cr_rw1("key_f"), conv_geo_times_b(faq_ser, 0), faq_nom, f_Date(s_f_stat), _
                                                        f_status, sawQ1, s_all_tanxa, s_c_pr, s_b_pr, f_d1.Year, f_d1.Month, s_105, s_d_type, dk_f_nmb)
                            Dim dacom1 As New OleDb.OleDbCommand(txt_con_st1, VFP_con)
                            dacom1.Parameters.AddWithValue("faq_ser", conv_geo_times_b(faq_ser, 0))
                            dacom1.Parameters.AddWithValue("dekl_nom", If(s_c_pr, ""))
                            dacom1.Parameters.AddWithValue("dek_n_mk", If(s_b_pr, ""))
                            dacom1.ExecuteNonQuery()
                            cr_rw1("shen2") = "აიტვირთა"
                        Else
                            ' If the reread fails, only the service id is saved locally and the
                            ' row gets a different message; flg1 still becomes True.
                            txt_con_st1 = String.Format("update faqt set fq_nmb={1} where key_f={0}", cr_rw1("key_f"), dk_f_nmb)
                            Dim cmd1 As New OleDb.OleDbCommand(txt_con_st1, VFP_con)
                            cmd1.ExecuteNonQuery()
                            cr_rw1("shen2") = "აიტვირთა გადამოწმების გარეშე"
                        End If
                        ' st_atv becomes 5 when the row's dk_f_nmb column is nonzero and 1
                        ' otherwise.
                        cr_rw1("st_atv") = IIf(cr_rw1("dk_f_nmb"), 5, 1)
                        cr_rw1("fq_nmb") = dk_f_nmb
                        flg1 = True
                    Else
                        flg_err1 += 1
                        cr_rw1("shen2") = "საქონლის სიის ატვირთვისას mof.ge-ზე დაშვებულია შეცდომა"
                    End If
                Else
                    flg_err1 += 1
                    cr_rw1("shen2") = "ზედნადების ნომრების ატვირთვა mof.ge-ზე ვერ მოხერხდა"
                End If

                ' After any waybill or goods failure on an invoice with an id, its service status
                ' is set to -1; that call's result is not checked.
                If Not mzad_CmpAr1 And dk_f_nmb > 0 Then
                    Proxy.change_invoice_status(RS_dek_un1, dk_f_nmb, -1, RS_su1, RS_sp1)
                End If
            Else
                ' Reached when save_invoice or k_invoice failed or an existing invoice was found
                ' at the start; shen2 was set only in the latter two cases.
                flg_err1 += 1
            End If
        Catch ex As Exception
            flg_err1 += 1
            fat_err1 = -1
            err_txt1 = cr_rw1("key_mk") & "-ის მონაცემების ატვირთვისას დაშვებულია შეცდომა: " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace
            cr_rw1("shen2") = "მონაცემების ატვირთვისას დაშვებულია შეცდომა"

        Finally
            VFP_con.Close()
        End Try
        Return flg1
    End Function

    ''' <summary>
    ''' Validates a barcode check digit: the weighted digit sum must be a multiple of 10. For 13
    ''' digits, odd positions weigh 1 and even 3; for 8 digits, odd weigh 3 and even 1. Any other
    ''' length leaves sum1 at 1 and returns False, and a non-digit makes CInt throw to the caller.
    ''' </summary>
    Public Function barkod_kntr1(ByVal B_kd3 As String) As Boolean
        B_kd3 = Trim(B_kd3)
        Dim len1 As Integer = Len(B_kd3)
        ' A 12-digit code gets a leading 0, keeping its digits' weights counted from the end.
        If len1 = 12 Then len1 = 13 : B_kd3 = "0" & B_kd3 'amat gadavakeToT 13 simbolod
        Dim sum1 As Integer = 1
        ' Examples: "1000000000009" gives 1 + 9 = 10, valid; "10000007" gives 1*3 + 7*1 = 10,
        ' valid.
        Select Case len1 - 8
            Case 5
                sum1 = 0
                For i = 1 To len1 Step 2
                    sum1 += CInt(Mid(B_kd3, i, 1)) * 1
                Next
                For i = 2 To len1 Step 2
                    sum1 += CInt(Mid(B_kd3, i, 1)) * 3
                Next
            Case 0
                sum1 = 0
                For i = 1 To len1 Step 2
                    sum1 += CInt(Mid(B_kd3, i, 1)) * 3
                Next
                For i = 2 To len1 Step 2
                    sum1 += CInt(Mid(B_kd3, i, 1)) * 1
                Next
        End Select
        If sum1 Mod 10 = 0 Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Builds a FoxPro date(...) expression from fixed characters 1-4, 6-7 and 9-10, so
    ''' "1234-56-78" becomes "date(1234,56,78)"; nothing is validated.
    ''' </summary>
    Public Function dt_to_vfp(ByVal dt1 As String) As String
        Dim rs1 As String = "date(" & Mid(dt1, 1, 4) & "," & Mid(dt1, 6, 2) & "," & Mid(dt1, 9, 2) & ")"
        Return rs1
    End Function

    ''' <summary>
    ''' Reorders fixed characters 1-2, 4-5, 7-10, 12-13 and 15-16, so "12.34.5678 90:12" becomes
    ''' "12.34.5678 (90:12)"; the input's separators are not read.
    ''' </summary>
    Public Function dt_st2(ByVal dt1 As String) As String
        Dim rs1 As String = "" & Mid(dt1, 1, 2) & "." & Mid(dt1, 4, 2) & "." & Mid(dt1, 7, 4) & " (" & Mid(dt1, 12, 2) & ":" & Mid(dt1, 15, 2) & ")"
        Return rs1
    End Function

    ''' <summary>
    ''' Returns the first index whose element equals sh_txt, or -1. With cl_ind = -1 the array is
    ''' one-dimensional; otherwise column cl_ind of a two-dimensional array is searched along its
    ''' first dimension, the one UBound returns. Element access is late bound, so a wrong rank fails
    ''' at run time.
    ''' </summary>
    Public Function search_in_array(ByVal sh_txt As String, ByVal arr_nm As System.Array, ByVal cl_ind As Integer) As Integer
        If cl_ind = -1 Then
            For i1 = 0 To UBound(arr_nm)
                If sh_txt = arr_nm(i1) Then
                    Return i1
                End If
            Next
        Else
            For i1 = 0 To UBound(arr_nm)
                If sh_txt = arr_nm(i1, cl_ind) Then
                    Return i1
                End If
            Next
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Renders a date as a FoxPro Date(y,m,d) expression without leading zeros: year 2000, month 3,
    ''' day 7 gives "Date(2000,3,7)".
    ''' </summary>
    Public Function f_Date(ByVal d_vl1 As Date) As String
        Return "Date(" & Year(d_vl1).ToString & "," & Month(d_vl1).ToString & "," & Day(d_vl1).ToString & ")"
    End Function

    ''' <summary>
    ''' Maps each character whose code minus 848 is 192..228 through the ar1 table and copies the
    ''' rest; for the 33 codes conv_geo_times_b produces with cor_kod1 0 it is the inverse: 4304
    ''' goes to 1040 there and back here. On Error Resume Next skips any failing statement instead
    ''' of throwing.
    ''' </summary>
    Public Function conv_geoTimes(ByVal txt As String) As String
        On Error Resume Next
        Dim ar1(228) As Integer, i1 As Integer
        For i1 = 0 To 228
            ar1(i1) = i1
        Next
        ar1(192) = 4304 : ar1(193) = 4305 : ar1(194) = 4306 : ar1(195) = 4307 : ar1(196) = 4308 : ar1(197) = 4309 : ar1(198) = 4310
        ar1(200) = 4311 : ar1(201) = 4312 : ar1(202) = 4313 : ar1(203) = 4314 : ar1(204) = 4315 : ar1(205) = 4316
        ar1(207) = 4317 : ar1(208) = 4318 : ar1(209) = 4319 : ar1(210) = 4320 : ar1(211) = 4321 : ar1(212) = 4322
        ar1(214) = 4323 : ar1(215) = 4324 : ar1(216) = 4325 : ar1(217) = 4326 : ar1(218) = 4327 : ar1(219) = 4328 : ar1(220) = 4329 : ar1(221) = 4330 : ar1(222) = 4331 : ar1(223) = 4332 : ar1(224) = 4333 : ar1(225) = 4334
        ar1(227) = 4335 : ar1(228) = 4336
        Dim rs_txt As String = "", gad_ik As Integer = 848
        Dim len_txt As Integer = Len(txt)
        Dim a1 As Integer
        For i1 = 1 To len_txt
            a1 = AscW(Mid(txt, i1, 1)) - gad_ik
            If a1 > 191 And a1 < 229 Then
                rs_txt = rs_txt & ChrW(ar1(a1))
            Else
                rs_txt = rs_txt & Mid(txt, i1, 1)
            End If
        Next
        Return rs_txt
    End Function

    ''' <summary>
    ''' A character whose code minus 4304 is 0..32 becomes ar1(index) + 848 - cor_kod1, so cor_kod1
    ''' shifts the whole output range down; a line feed (code 10, giving -4294) becomes a space, and
    ''' everything else is copied. With cor_kod1 0, code 4310 (index 6) gives 198 + 848 = 1046.
    ''' </summary>
    Public Function conv_geo_times_b(ByVal txt As String, ByVal cor_kod1 As Integer) As String
        On Error Resume Next
        Dim ar1(228) As Integer, i1 As Integer, dif_ik As Integer = 4304
        ' Every index 0..32 is overwritten by the assignments below.
        For i1 = 0 To 32
            ar1(i1) = i1
        Next
        ar1(0) = 192 : ar1(1) = 193 : ar1(2) = 194 : ar1(3) = 195 : ar1(4) = 196 : ar1(5) = 197 : ar1(6) = 198
        ar1(7) = 200 : ar1(8) = 201 : ar1(9) = 202 : ar1(10) = 203 : ar1(11) = 204 : ar1(12) = 205
        ar1(13) = 207 : ar1(14) = 208 : ar1(15) = 209 : ar1(16) = 210 : ar1(17) = 211 : ar1(18) = 212
        ar1(19) = 214 : ar1(20) = 215 : ar1(21) = 216 : ar1(22) = 217 : ar1(23) = 218 : ar1(24) = 219 : ar1(25) = 220
        ar1(26) = 221 : ar1(27) = 222 : ar1(28) = 223 : ar1(29) = 224 : ar1(30) = 225 : ar1(31) = 227 : ar1(32) = 228
        Dim rs_txt As String = "", gad_ik As Integer = 848 - cor_kod1
        Dim len_txt As Integer = Len(txt)
        Dim a1 As Integer
        Dim xx2 As String
        For i1 = 1 To len_txt
            xx2 = Mid(txt, i1, 1)
            a1 = AscW(Mid(txt, i1, 1)) - dif_ik
            If a1 >= 0 And a1 < 33 Then
                rs_txt = rs_txt & ChrW(ar1(a1) + gad_ik)
            Else
                If a1 = -4294 Then
                    rs_txt = rs_txt + " "
                Else
                    rs_txt = rs_txt & Mid(txt, i1, 1)
                End If
            End If

        Next
        Return rs_txt
    End Function

    ''' <summary>
    ''' Maps codes 1072..1105 through the table and copies the rest, folding index 33 onto 32. The
    ''' table is out of code order: indices 0-5 and 6-31 take consecutive values, and index 32 takes
    ''' the value between those runs.
    ''' </summary>
    Public Function conv_medea(ByVal txt As String) As String
        On Error Resume Next
        Dim ar1(32) As Integer, i1 As Integer, dif_ik As Integer = 1072
        ar1(0) = 4304 : ar1(1) = 4305 : ar1(2) = 4306 : ar1(3) = 4307 : ar1(4) = 4308 : ar1(5) = 4309 : ar1(6) = 4311 : ar1(7) = 4312 : ar1(8) = 4313 : ar1(9) = 4314 : ar1(10) = 4315 : ar1(11) = 4316 : ar1(12) = 4317 : ar1(13) = 4318 : ar1(14) = 4319 : ar1(15) = 4320 : ar1(16) = 4321 : ar1(17) = 4322 : ar1(18) = 4323 : ar1(19) = 4324 : ar1(20) = 4325 : ar1(21) = 4326 : ar1(22) = 4327 : ar1(23) = 4328 : ar1(24) = 4329 : ar1(25) = 4330 : ar1(26) = 4331 : ar1(27) = 4332 : ar1(28) = 4333 : ar1(29) = 4334 : ar1(30) = 4335 : ar1(31) = 4336 : ar1(32) = 4310
        Dim rs_txt As String = ""
        Dim len_txt As Integer = Len(txt)
        Dim a1 As Integer
        For i1 = 1 To len_txt
            a1 = AscW(Mid(txt, i1, 1)) - dif_ik
            If a1 = 33 Then a1 = 32
            If a1 >= 0 And a1 < 33 Then
                rs_txt = rs_txt & ChrW(ar1(a1))
            Else
                rs_txt = rs_txt & Mid(txt, i1, 1)
            End If
        Next
        Return rs_txt
    End Function

    ''' <summary>
    ''' Remaps letters through the ar1 table: all 26 lowercase letters and uppercase C, J, R, S, T,
    ''' W and Z get new codes; other characters in 67..122 map to themselves, and those outside that
    ''' range are copied. The range starts at 67, the code of C, the lowest reassigned letter.
    ''' </summary>
    Public Function con_acadnusx(ByVal txt As String) As String
        On Error Resume Next
        Dim ar1(122) As Integer, i1 As Integer
        For i1 = 0 To 122
            ar1(i1) = i1
        Next
        ar1(97) = 4304 : ar1(98) = 4305 : ar1(103) = 4306 : ar1(100) = 4307
        ar1(101) = 4308 : ar1(118) = 4309 : ar1(122) = 4310 : ar1(84) = 4311
        ar1(105) = 4312 : ar1(107) = 4313 : ar1(108) = 4314 : ar1(109) = 4315
        ar1(110) = 4316 : ar1(111) = 4317 : ar1(112) = 4318 : ar1(74) = 4319
        ar1(114) = 4320 : ar1(115) = 4321 : ar1(116) = 4322 : ar1(117) = 4323
        ar1(102) = 4324 : ar1(113) = 4325 : ar1(82) = 4326 : ar1(121) = 4327
        ar1(83) = 4328 : ar1(67) = 4329 : ar1(99) = 4330 : ar1(90) = 4331
        ar1(119) = 4332 : ar1(87) = 4333 : ar1(120) = 4334 : ar1(106) = 4335
        ar1(104) = 4336
        Dim rs_txt As String = ""
        Dim len_txt As Integer = Len(txt)
        Dim a1 As Integer
        For i1 = 1 To len_txt
            a1 = AscW(Mid(txt, i1, 1))
            If a1 >= 67 And a1 <= 122 Then
                rs_txt = rs_txt & ChrW(ar1(a1))
            Else
                rs_txt = rs_txt & Mid(txt, i1, 1)
            End If
        Next
        Return rs_txt

    End Function

End Module
