''' <summary>
''' Lists the rows of dt_tmp_dt1 in a grid and works through them on a timer tick, choosing the
''' action by the global Par_1. Mode 111 calls upload_faqt for every row. Mode 112 calls send_faqt
''' only for rows whose st_atv is 1 or 5. Mode 113 calls cnt_faqt only for rows whose st_atv is
''' positive. After mode 111, bt_snd1 starts mode 112 and bt_cont starts mode 113; after mode 112,
''' bt_cont starts mode 113. The globals flg_sheckveta and fat_err1 stop the loops, and frm_cl1
''' marks a running operation.
''' </summary>
Public Class frm_status

    ''' <summary>
    ''' Starts True because Load enables the timer straight away, so the first operation counts as
    ''' running from the moment the form opens.
    ''' </summary>
    Dim frm_cl1 As Boolean = True
    ''' <summary>
    ''' Grid row under the last mouse press, or -1 when there is none; the context menu uses it.
    ''' </summary>
    Dim rw_indx1 As Integer = -1

    Private Sub frm_status_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If frm_cl1 Then
            ' Answering No keeps the form open. Answering Yes raises the stop flag, so the loop in
            ' Timer1_Tick skips the rows it has not reached yet.
            If MsgBox("ოპერაცია არ დამთავრებულა. შევწყვიტო?", MsgBoxStyle.YesNo) = vbNo Then
                e.Cancel = True
            Else
                flg_sheckveta = True
                e.Cancel = False
            End If
        Else
            e.Cancel = False
        End If
    End Sub

    Private Sub frm_status_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        ' Any other Par_1 value leaves the columns unbound, but the timer is still enabled below.
        Select Case Par_1
            Case 111, 112, 113
                Column1.DataPropertyName = "date"
                Column2.DataPropertyName = "faq_nom"
                Column3.DataPropertyName = "key_mk"
                Column4.DataPropertyName = "name_mk"
                Column5.DataPropertyName = "tanxa_sr"
                Column6.DataPropertyName = "shen2"
                Column7.DataPropertyName = "id_f"
                stat.DataPropertyName = "stat"

                Column1.HeaderText = "თარიღი"
                Column2.HeaderText = "ნომერი"
                Column3.HeaderText = "ს/ნ"
                Column4.HeaderText = "დასახელება"
                Column5.HeaderText = "თანხით"
                Column6.HeaderText = "შენიშვნა"
                stat.HeaderText = ""

                DataGridView1.AutoGenerateColumns = False

                DataGridView1.DataSource = dt_tmp_dt1

                ToolStripProgressBar1.Minimum = 0
                ' The maximum is the full row count even in modes 112 and 113, which process only
                ' some rows, so the bar may stop short of the end.
                ToolStripProgressBar1.Maximum = dt_tmp_dt1.Rows.Count
        End Select


        Timer1.Enabled = True

    End Sub

    Private Sub bt_break_Click(sender As System.Object, e As System.EventArgs) Handles bt_break.Click
        ' Because DoEvents runs inside the loops, this handler can fire mid-run. It also clears
        ' frm_cl1, so closing the form no longer asks for confirmation.
        flg_sheckveta = True
        frm_cl1 = False
        Timer1.Enabled = False
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so the tick runs only once; otherwise DoEvents inside the loop could let
        ' the timer fire again and re-enter.
        Timer1.Enabled = False

        Select Case Par_1
            Case 111 ' ატვირთვა
                For Each dr1 As DataRow In dt_tmp_dt1.Rows
                    ' The check is made for every row instead of leaving the loop, so after a stop
                    ' or fatal error the remaining rows are only skipped.
                    If Not flg_sheckveta And fat_err1 = 0 Then
                        upload_faqt(dr1)
                        ToolStripProgressBar1.Value += 1
                        My.Application.DoEvents()
                    End If
                Next
                bt_snd1.Visible = True
                bt_cont.Visible = True

            Case 112
                For Each dr1 As DataRow In dt_tmp_dt1.Rows
                    ' A row with st_atv 3, for example, is skipped and does not advance the bar.
                    If Not flg_sheckveta And fat_err1 = 0 And ((dr1("st_atv") = 1) Or (dr1("st_atv") = 5)) Then
                        send_faqt(dr1)
                        ToolStripProgressBar1.Value += 1
                        My.Application.DoEvents()
                    End If
                Next
                bt_cont.Visible = True

            Case 113
                For Each dr1 As DataRow In dt_tmp_dt1.Rows
                    If Not flg_sheckveta And fat_err1 = 0 And dr1("st_atv") > 0 Then
                        cnt_faqt(dr1)
                        ToolStripProgressBar1.Value += 1
                        My.Application.DoEvents()
                    End If
                Next

        End Select

        frm_cl1 = False
        ' End exits the whole application after a clean run of mode 112 or 113. After mode 111 the
        ' form stays open so the next step can be chosen.
        If flg_err1 = 0 And Not flg_sheckveta And fat_err1 = 0 And Par_1 <> 111 Then
            End
        End If
        If fat_err1 <> 0 Then MsgBox(err_txt1, MsgBoxStyle.Exclamation)
    End Sub

    Private Sub bt_snd1_Click(sender As System.Object, e As System.EventArgs) Handles bt_snd1.Click
        ' Refuses to start while another operation is still running.
        If frm_cl1 Then Exit Sub
        bt_snd1.Enabled = False
        frm_cl1 = True
        ToolStripProgressBar1.Value = 0
        Par_1 = 112
        Timer1.Enabled = True
    End Sub

    Private Sub bt_cont_Click(sender As System.Object, e As System.EventArgs) Handles bt_cont.Click
        If frm_cl1 Then Exit Sub
        frm_cl1 = True
        Par_1 = 113
        ToolStripProgressBar1.Value = 0
        Timer1.Enabled = True
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellMouseDown(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        Try
            rw_indx1 = e.RowIndex
        Catch
            rw_indx1 = -1
        End Try

    End Sub

    Private Sub NaxvaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NaxvaToolStripMenuItem.Click
        Try
            ' A missing row index (-1) or an empty cell throws here, and the empty Catch below
            ' silently ignores it.
            man_f_id = DataGridView1.Rows(rw_indx1).Cells("Column7").Value
            Dim txt1 As String = DataGridView1.Rows(rw_indx1).Cells("Column6").Value
            Dim key_fx As Integer = DataGridView1.Rows(rw_indx1).Cells("key_f").Value

            If txt1.Contains("ანგარიშფაქტურა უკვე დაკორექტირებულია:") Then mflg_bt_vis = True Else mflg_bt_vis = False
            ' Exactly one row with that key_f must exist; zero or duplicate matches show the error
            ' box instead.
            Dim flds() As DataRow = dt_tmp_dt1.Select("key_f=" & key_fx)
            If flds.Count = 1 Then
                mfldr_tmp = flds(0)
                Dim frm1 As New frm_faqt
                frm1.ShowDialog()
                frm1.Dispose()
            Else
                MsgBox("შეცდომა")
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
