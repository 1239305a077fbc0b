' Runs the RS_faq frm_status operations over a FoxPro folder whose faqt, synotec, qseli, produqti,
' erteuli and klients tables are created from schema.sql lines. Results are checked in the grid,
' in faqt, in the global dt_tmp_dt1 and on the service through moduli.Proxy. Run resets the
' globals, calls start1, shows the form and pumps until Timer1 stops, so each operation has
' finished before the asserts. Codes 111, 112 and 113 upload, send and check, and tests that need
' an earlier step run and dispose it first. View opens the invoice window from a row's context
' menu.
Imports System.Reflection
Imports System.Windows.Forms
Imports RS_faq

' RSfaq (009): each operation started as the program starts it (command line code|year|month,
' main.ini), over a FoxPro folder built here and the NtosService stand-in (stubs/serve start).
' A clean send or check ends the program (End); the tests keep a counted error (flg_err1) so that
' the test host goes on.
Public Class RSfaqTests
    ''' <summary>
    ''' The Proxy calls below pass the same user and password that main.ini gives the program.
    ''' </summary>
    Private Const Su As String = "seller1", Sp As String = "seller1pass", Buyer As String = "204000002"
    Private ReadOnly dir As String = TempFolder()
    Private ReadOnly data As String = Path.Combine(dir, "data")

    Public Sub New()
        Directory.CreateDirectory(data)
        For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql"))
            ' Only the CREATE TABLE lines for these six tables run. The trailing space in the
            ' pattern keeps a longer name such as klients2 from matching.
            If System.Text.RegularExpressions.Regex.IsMatch(line, "^CREATE TABLE (faqt|synotec|qseli|produqti|erteuli|klients) ") Then Sql(line)
        Next
        ' Water's unit 1 is found in erteuli as bottle; Bread's unit 99 maps to other and carries
        ' its own text, loaf.
        Sql("INSERT INTO produqti (key_p,name,ert_kd,ert,dgg,ak_ktg) VALUES (10,'Water',1,'',.T.,.F.)")
        Sql("INSERT INTO produqti (key_p,name,ert_kd,ert,dgg,ak_ktg) VALUES (11,'Bread',99,'loaf',.F.,.F.)")
        Sql("INSERT INTO erteuli (ert_kd,ert) VALUES (1,'bottle')")
        Sql("INSERT INTO erteuli (ert_kd,ert) VALUES (99,'other')")
        ' The password is stored encrypted with moduli.wrapper, the form in which the program
        ' reads it.
        File.WriteAllText(Path.Combine(dir, "main.ini"),
            "[Def_Us]" & vbLf & "user=" & Su & vbLf & "pass=" & moduli.wrapper.EncryptData(Sp) & vbLf & "un_id=1001" & vbLf &
            "[path]" & vbLf & "DirSrv=" & data & vbLf)
    End Sub

    Private Function Sql(text As String, ParamArray values() As Object) As Object
        ' A SELECT of one value comes back as a single object, which the tests convert with CInt
        ' or CDec.
        Return Fox(data, text, values)
    End Function

    ' Invoice key_f of May 2024 for the buyer, with two waybills: 2 Water for 118 and 1 Bread for 50.
    Private Sub Invoice(key_f As Integer, Optional tin As String = Buyer, Optional dk_f_nmb As Integer = 0, Optional fq_nmb As Integer = 0)
        ' tanxa_sr 168 is the sum of the two waybills, 118 + 50. dk_f_nmb names the service number
        ' of the invoice being corrected, and fq_nmb is a number the invoice already holds.
        Sql("INSERT INTO faqt (key_f,key_mk,name_mk,tanxa_sr,stat,weli,tve,dk_f_nmb,fq_nmb,sv_us_id) VALUES (?,?,'Buyer Ltd',168,0,2024,5,?,?,0)", key_f, tin, dk_f_nmb, fq_nmb)
        For i As Integer = 1 To 2
            ' Invoice 1 gets waybills 11 and 12. Product 9 + i and quantity 3 − i give products 10
            ' and 11 with quantities 2 and 1.
            Dim key_zd As Integer = key_f * 10 + i
            Sql("INSERT INTO synotec (key_zd,date,oper,synotec_nom,rsge,key_f) VALUES (?,?,1,?,0,?)", key_zd, New Date(2024, 5, i), "A-" & key_zd, key_f)
            Sql("INSERT INTO qseli (key_zd,key_p,raod,tanxa_2,fasd) VALUES (?,?,?,?,0)", key_zd, 9 + i, 3 - i, If(i = 1, 118, 50))
        Next
    End Sub

    ' Starts the program with code|2024|5 and waits until the operation has run.
    Private Function Run(code As Integer, Optional during As Action(Of frm_status) = Nothing) As frm_status
        ' Resets the error flags and the close flag, which an earlier run or the closing test may
        ' have changed.
        flg_err1 = 1 : fat_err1 = 0 : flg_sheckveta = False
        Assert.True(RS_faq.My.MyApplication.start1(code & "|2024|5", Path.Combine(dir, "main.ini")))
        Dim f As New frm_status()
        Answering(Sub()
                      f.Show()
                      ' during runs right after Show and before the wait, so it can set up
                      ' something that acts while the operation is running.
                      If during IsNot Nothing Then during(f)
                      Dim until = Date.Now.AddSeconds(60)
                      Do
                          Pump()
                          Threading.Thread.Sleep(20)
                      Loop While f.Timer1.Enabled AndAlso Date.Now < until
                  End Sub)
        Return f
    End Function

    Private Function Cell(f As frm_status, row As Integer, column As String) As Object
        Return f.DataGridView1.Rows(row).Cells(column).Value
    End Function

    ' Right-clicks the row, chooses View and hands the invoice window to look, then closes it.
    Private Sub View(f As frm_status, row As Integer, look As Action(Of frm_faqt))
        ' OnCellMouseDown is protected, so it is invoked by reflection with a right-button event
        ' on column 1 of the row, the way a right-click would raise it.
        GetType(DataGridView).GetMethod("OnCellMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.DataGridView1,
            {New DataGridViewCellMouseEventArgs(1, row, 1, 1, New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0))})
        Dim seen As Boolean = False
        Dim t As New Timer With {.Interval = 100}
        ' The timer finds the invoice window once it is visible, hands it to look and closes it,
        ' so PerformClick returns even if View shows the window modally.
        AddHandler t.Tick, Sub()
                               Dim v = Application.OpenForms.OfType(Of frm_faqt)().FirstOrDefault()
                               If v IsNot Nothing AndAlso v.Visible Then
                                   t.Stop()
                                   seen = True
                                   look(v)
                                   If Not v.IsDisposed Then v.Close()
                               End If
                           End Sub
        t.Start()
        f.NaxvaToolStripMenuItem.PerformClick()
        t.Stop()
        ' Fails when no invoice window appeared during the click.
        Assert.True(seen)
    End Sub

    <Fact>
    Public Sub Upload_saves_the_invoice_its_waybill_numbers_and_goods()
        Invoice(1)
        Using f = Run(111)
            Assert.Equal("აიტვირთა", Trim(Cell(f, 0, "Column6")))
            ' st_atv is 1 after a plain upload. The other tests expect 5 after a correction's
            ' upload, 0 after a check, and −1 when the service lacks the invoice.
            Assert.Equal(1, CInt(dt_tmp_dt1(0)("st_atv")))
            Assert.True(f.bt_snd1.Visible)
            Dim id As Integer = CInt(Cell(f, 0, "Column7"))
            Assert.True(id > 0)
            ' The service's invoice id is written back into faqt.fq_nmb, and the sum 168 into
            ' tanxa_rs.
            Assert.Equal(id, CInt(Sql("SELECT fq_nmb FROM faqt WHERE key_f=1")))
            Assert.Equal(168D, CDec(Sql("SELECT tanxa_rs FROM faqt WHERE key_f=1")))
            Dim goods = moduli.Proxy.get_invoice_desc(RS_dek_un1, id, Su, Sp)
            Assert.Equal({"Bread", "Water"}, goods.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("goods"))).OrderBy(Function(s) s))
            ' Both waybill numbers reached the service with the invoice.
            Assert.Equal(2, moduli.Proxy.get_ntos_invoices_inv_nos(RS_dek_un1, id, Su, Sp).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Upload_of_a_correction_links_it_to_the_corrected_invoice()
        Invoice(1)
        ' The corrected invoice is uploaded and sent before a correction points at it.
        Run(111).Dispose()
        Run(112).Dispose()
        Dim first As Integer = CInt(Sql("SELECT fq_nmb FROM faqt WHERE key_f=1"))
        Invoice(2, dk_f_nmb:=first)
        Using f = Run(111)
            Assert.Equal("აიტვირთა", Trim(Cell(f, 0, "Column6")))
            Assert.Equal(5, CInt(dt_tmp_dt1(0)("st_atv")))
            Dim k_id As Integer = 0
            ' get_makoreqtirebeli returns through k_id the id of the invoice that corrects first,
            ' which must be the one stored for key_f 2.
            Assert.True(moduli.Proxy.get_makoreqtirebeli(RS_dek_un1, first, Su, Sp, k_id))
            Assert.Equal(k_id, CInt(Sql("SELECT fq_nmb FROM faqt WHERE key_f=2")))
        End Using
    End Sub

    <Fact>
    Public Sub Send_and_check_bring_the_service_status_into_the_grid_and_faqt()
        Invoice(1)
        Run(111).Dispose()
        Using f = Run(112)
            Assert.Equal("გადაიგზავნა", Trim(Cell(f, 0, "Column6")))
            ' Sending sets faqt.stat to 1.
            Assert.Equal(1, CInt(Sql("SELECT stat FROM faqt WHERE key_f=1")))
        End Using
        Using f = Run(113)
            Assert.Equal("გადამოწმდა", Trim(Cell(f, 0, "Column6")))
            Assert.Equal(0, CInt(dt_tmp_dt1(0)("st_atv")))
        End Using
    End Sub

    <Fact>
    Public Sub Stop_leaves_the_remaining_invoices()
        Invoice(1)
        Invoice(2)
        Using f = Run(111, Sub(w)
                               Dim t As New Timer With {.Interval = 10}
                               AddHandler t.Tick, Sub()
                                                      ' Polls every 10 ms and presses stop once the
                                                      ' progress bar shows one invoice done, so invoice 1
                                                      ' is uploaded and invoice 2 keeps an empty status
                                                      ' and fq_nmb 0.
                                                      If w.ToolStripProgressBar1.Value >= 1 Then t.Stop() : w.bt_break.PerformClick()
                                                  End Sub
                               t.Start()
                           End Sub)
            Assert.Equal("აიტვირთა", Trim(Cell(f, 0, "Column6")))
            Assert.Equal("", Trim(Cell(f, 1, "Column6")))
            Assert.Equal(0, CInt(Sql("SELECT fq_nmb FROM faqt WHERE key_f=2")))
        End Using
    End Sub

    <Fact>
    Public Sub Closing_asks_only_while_the_operation_runs()
        Invoice(1)
        flg_err1 = 1 : fat_err1 = 0 : flg_sheckveta = False
        Assert.True(RS_faq.My.MyApplication.start1("111|2024|5", Path.Combine(dir, "main.ini")))
        Dim f As New frm_status()
        Answering(Sub()
                      f.Show()
                      ' Closing straight after Show catches the operation still running. The box
                      ' is answered, flg_sheckveta is set and invoice 1 is not uploaded.
                      f.Close()
                  End Sub)
        Assert.Contains(Messages, Function(m) m.Contains("ოპერაცია არ დამთავრებულა"))
        Assert.True(flg_sheckveta)
        Assert.Equal(0, CInt(Sql("SELECT fq_nmb FROM faqt WHERE key_f=1")))
        Dim g = Run(111)
        ' After a finished run, closing asks nothing and disposes the form.
        Answering(Sub() g.Close())
        Assert.Empty(Messages)
        Assert.True(g.IsDisposed)
    End Sub

    <Fact>
    Public Sub View_shows_the_invoice_its_waybill_numbers_and_goods()
        Invoice(1)
        Using f = Run(111)
            View(f, 0, Sub(v)
                           Assert.Equal(1, v.DataGridView1.Rows.Count)
                           Assert.Equal(2, v.DataGridView2.Rows.Count)
                           Assert.Equal(2, v.DataGridView3.Rows.Count)
                           Assert.False(v.bt_mibma.Visible)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Unknown_buyer_tin_uploads_nothing()
        Invoice(1, tin:="999999999")
        Using f = Run(111)
            ' The service does not know the buyer's code, so no id comes back and faqt keeps 0.
            Assert.Equal(0, CInt(Cell(f, 0, "Column7")))
            Assert.Equal(0, CInt(Sql("SELECT fq_nmb FROM faqt WHERE key_f=1")))
        End Using
    End Sub

    <Fact>
    Public Sub Check_of_an_invoice_the_service_lacks_marks_it_not_found()
        ' fq_nmb is preset to a number the service never issued, so the check cannot find it.
        Invoice(1, fq_nmb:=987654)
        Using f = Run(113)
            Assert.Equal("ჩანაწერი ვერ მოიძებნა mof.ge-ზე", Trim(Cell(f, 0, "Column6")))
            Assert.Equal(-1, CInt(dt_tmp_dt1(0)("st_atv")))
        End Using
    End Sub

    <Fact>
    Public Sub An_invoice_corrected_already_is_reported_and_its_correction_can_be_taken()
        Invoice(1)
        Run(111).Dispose()
        Run(112).Dispose()
        Dim first As Integer = CInt(Sql("SELECT fq_nmb FROM faqt WHERE key_f=1"))
        Invoice(2, dk_f_nmb:=first)
        ' Invoice 2 becomes the correction of first, and its id is what invoice 3 later takes.
        Run(111).Dispose()
        Dim k_id As Integer = CInt(Sql("SELECT fq_nmb FROM faqt WHERE key_f=2"))
        Invoice(3, dk_f_nmb:=first)
        Using f = Run(111)
            ' A second correction of the same invoice is refused with a message about the existing
            ' correction.
            Assert.StartsWith("ანგარიშფაქტურა უკვე დაკორექტირებულია:", Trim(Cell(f, 0, "Column6")))
            View(f, 0, Sub(v)
                           Assert.True(v.bt_mibma.Visible)
                           ' bt_mibma, visible in this case, takes the existing correction's id
                           ' into invoice 3 and sets st_atv to 5.
                           v.bt_mibma.PerformClick()
                       End Sub)
            Assert.Equal(k_id, CInt(Sql("SELECT fq_nmb FROM faqt WHERE key_f=3")))
            Assert.Equal(5, CInt(dt_tmp_dt1(0)("st_atv")))
        End Using
    End Sub
End Class
