''' <summary>
''' Shows one invoice from the service (man_f_id): its header, its waybill numbers and its goods.
''' When the row's invoice was already corrected (mflg_bt_vis), the button links the correction
''' shown here to the faqt row mfldr_tmp.
''' </summary>
Public Class frm_faqt

    Dim f_status As Integer = 0

    Private Sub frm_faqt_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim faq_ser As String = "", faq_nom As Integer = 0
        Dim f_d1 As Date = Nothing, s_f_stat As Date = Nothing
        Dim s_n_t_ts As Integer = 0, s_n_t_t As Integer = 0, s_k_pir_v As String = "", ver_ti As Date = Nothing
        Dim s_c_pr As String = "", s_b_pr As String = ""
        Dim s_105 As Integer = 0, s_r_un As Integer = 0, s_d_type As Integer = 0, s_c_new_p As Integer = 0, s_cage As Integer = 0

        dt_faqs1 = New DataTable
        dt_faqs1.Columns.Add("f_series", GetType(String))
        dt_faqs1.Columns.Add("f_number", GetType(Integer))
        dt_faqs1.Columns.Add("operation_dt", GetType(Date))
        dt_faqs1.Columns.Add("reg_dt", GetType(Date))
        dt_faqs1.Columns.Add("seller_un_id", GetType(Integer))
        dt_faqs1.Columns.Add("buyer_un_id", GetType(Integer))
        dt_faqs1.Columns.Add("status", GetType(Integer))
        dt_faqs1.Columns.Add("k_id", GetType(Integer))
        dt_faqs1.Columns.Add("k_type", GetType(Integer))
        If Proxy.get_invoice(RS_dek_un1, man_f_id, RS_su1, RS_sp1, faq_ser, faq_nom, f_d1, s_f_stat, s_n_t_ts, s_n_t_t,
                             s_k_pir_v, ver_ti, f_status, s_c_pr, s_b_pr, s_105, s_r_un, s_d_type, s_c_new_p, s_cage) Then
            dt_faqs1.Rows.Add(faq_ser, faq_nom, f_d1, s_f_stat, s_n_t_ts, s_n_t_t, f_status, s_105, s_d_type)
        End If
        dt_faq_zedds1 = Proxy.get_ntos_invoices_inv_nos(RS_dek_un1, man_f_id, RS_su1, RS_sp1)
        dt_faq_goods1 = Proxy.get_invoice_desc(RS_dek_un1, man_f_id, RS_su1, RS_sp1)

        DataGridView1.DataSource = dt_faqs1
        DataGridView2.DataSource = dt_faq_zedds1
        DataGridView3.DataSource = dt_faq_goods1
        bt_mibma.Visible = mflg_bt_vis
    End Sub

    Private Sub bt_mibma_Click(sender As System.Object, e As System.EventArgs) Handles bt_mibma.Click
        ' The correction becomes the row's invoice: still saved (status 4) it is sent next with
        ' status 5, otherwise it only needs checking.
        VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
        VFP_con.Open()
        Try
            Dim cmd1 As New OleDb.OleDbCommand("update faqt set fq_nmb=? where key_f=?", VFP_con)
            cmd1.Parameters.AddWithValue("fq_nmb", CInt(man_f_id))
            cmd1.Parameters.AddWithValue("key_f", mfldr_tmp("key_f"))
            cmd1.ExecuteNonQuery()
        Finally
            VFP_con.Close()
        End Try
        mfldr_tmp("fq_nmb") = man_f_id
        mfldr_tmp("st_atv") = IIf(f_status = 4, 5, 2)
        Me.Close()
    End Sub
End Class
