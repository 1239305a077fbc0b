' Runs RsGe_d.mtavari jobs as the command line would, by setting Par_1 (the job code) and Par_2
' (the record key) and showing the form. The FoxPro folder is seeded with shops, a region, one
' buyer, a driver, a car, two products, one gzis distribution waybill and six synotec waybills,
' each built for one outcome. Ini writes main.ini beside the program. While a form shows,
' dialogCloser saves or closes the login and settings forms and records them in seen. Results come
' from the form's labels and grid, from synotec, gzis and erteuli, and from the service through
' Prox_zd.
Imports System.Windows.Forms

' RsGed (007): waybills from a FoxPro folder to the WayBills stand-in (stubs/serve), each job started
' through the program's form with main.ini (seller1) beside the program.
Public Class RsGedTests
    Implements IDisposable
    ''' <summary>
    ''' main.ini and errors.mdb live beside the program, and Dispose removes both.
    ''' </summary>
    Private ReadOnly program As String = Application.StartupPath
    Private ReadOnly data As String = FoxFolder()
    Private WithEvents dialogCloser As New Timer With {.Interval = 100}
    ''' <summary>
    ''' Holds the form name and user name of each login or settings form met, for example
    ''' "User1:seller1".
    ''' </summary>
    Private ReadOnly seen As New List(Of String)

    Public Sub New()
        ' Shop 2's name and address end in ChrW(1040) and ChrW(1041), which the upload test
        ' expects on the form as ChrW(4304) and ChrW(4305). Its shen note "call before" appears in
        ' the comment only with code 1. Shop 3 has an 11-digit code, and shop 4 a code the service
        ' rejects.
        For Each sql As String In {
            "INSERT INTO momcod (key_m, key_kl, name, misam, city, key_rg, ucxo, shen) VALUES (1, '204000001', 'Sawyobi', 'Rustaveli 1', 'Tbilisi', 1, .F., '')",
            "INSERT INTO momcod (key_m, key_kl, name, misam, city, key_rg, ucxo, shen) VALUES (2, '204000002', 'Maghazia " & ChrW(1040) & "', 'Tsereteli 5" & ChrW(1041) & "', 'Kutaisi', 1, .F., 'call before')",
            "INSERT INTO momcod (key_m, key_kl, name, misam, city, key_rg, ucxo, shen) VALUES (4, '204999999', 'Unknown', 'Poti', 'Poti', 1, .F., '')",
            "INSERT INTO momcod (key_m, key_kl, name, misam, city, key_rg, ucxo, shen) VALUES (3, '12345678910', 'Refused', 'Gori', 'Gori', 1, .F., '')",
            "INSERT INTO region (key_rg, name) VALUES (1, 'Imereti')",
            "INSERT INTO klients (key_kl, name, fasd, dgg_tav, spc_kod) VALUES ('204000002', 'Maghazia', 0, .F., .F.)",
            "INSERT INTO tanamsh (key_t, name, key_m, key_k, firmis, pirad_nom, ucxo) VALUES (1, 'Mdzgoli', 0, 0, .F., '01001000005', .F.)",
            "INSERT INTO manq (key_mn, nomeri, firmis, ucxo) VALUES (1, 'AB-123-CD', .F., .F.)",
            "INSERT INTO produqti (key_p, bar_kod, name, ert_kd, ert, dgg) VALUES (10, '4860001', 'Puri', 1, 'cali', .T.)",
            "INSERT INTO produqti (key_p, bar_kod, name, ert_kd, ert, dgg) VALUES (11, '4860002', 'Rdze', 4, 'litri', .T.)",
            "INSERT INTO gzis (key_gz, key_rl, key_mn, key_md, date, synotec_nom, rsge, stat_rs) VALUES (200, 1, 1, 1, DATE(2024,5,12), '', 0, 1)",
            "INSERT INTO qseli_g (key_gz, key_p, prise1, prise2, raod, tanxa_2, rsge) VALUES (200, 11, 2, 2.5, 10, 25, 0)"}
            Fox(data, sql)
        Next
        ' key_zd, buyer, driver, type, status to send (1 active, 0 saved)
        For Each w As Integer() In {New Integer() {100, 2, 1, 2, 1}, New Integer() {101, 2, 1, 2, 0}, New Integer() {102, 2, 9, 2, 1},
                                    New Integer() {103, 2, 1, 0, 1}, New Integer() {104, 3, 1, 2, 1}, New Integer() {105, 4, 1, 2, 1}}
            ' Waybill 100 is the plain active one and 101 is only saved. 102 has driver 9, which
            ' tanamsh lacks; 103 has type 0; 104 has buyer shop 3 and 105 buyer shop 4. w(4) fills
            ' stat_rs and w(3) fills zd_tp1.
            Fox(data, "INSERT INTO synotec (key_zd, date, oper, key_gm, key_mk, key_mn, key_md, key_dg, synotec_nom, rsge, stat_rs, key_gz, zd_tp1) VALUES (?, DATE(2024,5,10), 1, 1, ?, 1, ?, 0, '', 0, ?, 0, ?)", w(0), w(1), w(2), w(4), w(3))
            ' Every waybill gets the same two lines, 4 Puri at 1.5 = 6 and 2 Rdze at 2.5 = 5, 11
            ' in all, the total the upload test reads.
            Fox(data, "INSERT INTO qseli (key_chq, key_zd, key_p, prise1, prise2, raod, tanxa_2, rsge) VALUES (1, ?, 10, 1, 1.5, 4, 6, 0)", w(0))
            Fox(data, "INSERT INTO qseli (key_chq, key_zd, key_p, prise1, prise2, raod, tanxa_2, rsge) VALUES (2, ?, 11, 2, 2.5, 2, 5, 0)", w(0))
        Next
        ' A valid password and no extra lines, for the default start.
        Ini("seller1pass", "")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        dialogCloser.Stop()
        File.Delete(Path.Combine(program, "main.ini"))
        File.Delete(Path.Combine(program, "errors.mdb"))
    End Sub

    Private Sub Ini(ByVal pass As String, ByVal extra As String)
        ' extra lands inside [Def_Us] before [path], which is how a test adds tm_error. The
        ' password is encrypted with Simple3Des and My_Ps1, the way the program reads it.
        File.WriteAllText(Path.Combine(program, "main.ini"), "[Def_Us]" & vbLf & "user=seller1" & vbLf & "pass=" &
            New DALRIVEX.Simple3Des(RsGe_d.moduli.My_Ps1).EncryptData(pass) & vbLf & extra & "[path]" & vbLf & "DirSrv=" & data & vbLf)
    End Sub

    ' Starts the program's form with the command line code|key, closing the dialogs it opens.
    Private Function Run(ByVal code As Integer, Optional ByVal key As Integer = 0) As RsGe_d.mtavari
        RsGe_d.moduli.Par_1 = code
        RsGe_d.moduli.Par_2 = key
        ' Cleared so a table left by the previous run cannot reach this one.
        RsGe_d.moduli.dt_tmp_dt1 = Nothing
        Dim f As New RsGe_d.mtavari
        ' Started before Show because the form's load may open login or settings forms modally,
        ' and those block Show until they are closed.
        dialogCloser.Start()
        Answering(Sub() f.Show())
        dialogCloser.Stop()
        Return f
    End Function

    Private Sub dialogCloser_Tick(sender As Object, e As EventArgs) Handles dialogCloser.Tick
        ' Copied because saving or closing a form removes it from OpenForms.
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If f.Name = "LoginForm1" OrElse f.Name = "User1" Then
                seen.Add(f.Name & ":" & f.Controls.Find("UsernameTextBox", True)(0).Text)
                If f.Name = "User1" Then
                    ' Unchecking chk_tr1 and saving is what makes tr_ekon1 False at the next
                    ' start.
                    CType(f.Controls.Find("chk_tr1", True)(0), CheckBox).Checked = False
                    CType(f.Controls.Find("Button3", True)(0), Button).PerformClick()      ' save
                Else
                    f.Close()
                End If
            End If
        Next
    End Sub

    Private Function Row(ByVal key As Integer) As DataRow
        ' Rows(0) throws when no synotec row has that key.
        Return FoxRows(data, "SELECT * FROM synotec WHERE key_zd=" & key).Rows(0)
    End Function

    <Fact>
    Public Sub Upload_gets_ID_and_number_writes_them_back_and_shows_the_goods()
        Dim f = Run(1, 100)
        Assert.Equal("შესრულდა", f.Label3.Text)
        ' The service id goes back into synotec.rsge and the number into synotec_nom, and the form
        ' shows both.
        Assert.Equal(CStr(Row(100)("rsge")), f.ID1.Text)
        Assert.NotEqual("0", f.ID1.Text)
        Assert.Equal(Trim(Row(100)("synotec_nom")), f.waybill_number1.Text)
        Assert.StartsWith("10", f.waybill_number1.Text)
        Assert.Equal("204000002 - Maghazia " & ChrW(4304), f.mkidv.Text)
        Assert.Equal("Tsereteli 5" & ChrW(4305), f.misam.Text)
        ' 11 is the total, 6 + 5, of the two goods lines.
        Assert.Equal("11", f.TextBox1.Text)
        Assert.Equal(2, f.DataGridView1.Rows.Count)
        Assert.Equal("Puri", f.DataGridView1.Rows(0).Cells("W_NAME").Value)
        ' After the upload, every goods line of waybill 100 has a nonzero rsge.
        Assert.Equal(0, FoxRows(data, "SELECT * FROM qseli WHERE key_zd=100 AND rsge=0").Rows.Count)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Upload_without_note_leaves_the_clients_note_out_of_the_comment()
        Dim f = Run(2, 100)
        Assert.Equal("შესრულდა", f.Label3.Text)
        Dim w = RsGe_d.moduli.Prox_zd.get_waybill("seller1", "seller1pass", CInt(f.ID1.Text))
        ' Code 2 leaves the buyer's shen note out of the comment. Uploading again with code 1
        ' changes the same waybill id and adds the note.
        Assert.Equal("ობ:2", w.SelectSingleNode("//COMMENT").InnerText)
        Run(1, 100).Dispose()
        Assert.Contains("call before", RsGe_d.moduli.Prox_zd.get_waybill("seller1", "seller1pass", CInt(f.ID1.Text)).SelectSingleNode("//COMMENT").InnerText)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Distribution_waybill_from_gzis_is_uploaded_with_its_goods()
        Dim f = Run(11, 200)
        Assert.Equal("შესრულდა", f.Label3.Text)
        Dim g = FoxRows(data, "SELECT * FROM gzis WHERE key_gz=200").Rows(0)
        Assert.Equal(CStr(g("rsge")), f.ID1.Text)
        Assert.Equal(Trim(g("synotec_nom")), f.waybill_number1.Text)
        ' 25 is the single gzis line, 10 × 2.5.
        Assert.Equal("25", f.TextBox1.Text)
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        ' Code 13 closes the distribution waybill, setting gzis.stat_rs to 2.
        Assert.Equal("დასრულდა", Run(13, 200).Label3.Text)
        Assert.Equal(2, FoxRows(data, "SELECT * FROM gzis WHERE key_gz=200").Rows(0)("stat_rs"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Close_ends_an_uploaded_waybill()
        Run(1, 100).Dispose()
        ' Code 3 closes the uploaded waybill, and stat_rs becomes 2.
        Dim f = Run(3, 100)
        Assert.Equal("დასრულდა", f.Label3.Text)
        Assert.Equal(2, Row(100)("stat_rs"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Cancel_revokes_an_active_waybill_and_deletes_a_saved_one()
        Run(1, 100).Dispose()
        Run(1, 101).Dispose()
        Dim f = Run(4, 100)
        Assert.Equal("გაუქმდა", f.Label3.Text)
        ' Waybill 101 went up with status 0, so code 4 deletes it instead of revoking it. Both
        ' waybills end at stat_rs −2.
        Dim f2 = Run(4, 101)
        Assert.Equal("წაიშალა", f2.Label3.Text)
        Assert.Equal(-2, Row(100)("stat_rs"))
        Assert.Equal(-2, Row(101)("stat_rs"))
        f.Dispose() : f2.Dispose()
    End Sub

    <Fact>
    Public Sub Refresh_units_fills_erteuli_from_the_service()
        Run(5).Dispose()
        ' Code 5 fills erteuli with the 12 units the service returns.
        Assert.Equal(12, FoxRows(data, "SELECT * FROM erteuli").Rows.Count)
    End Sub

    <Fact>
    Public Sub Settings_open_User1_with_the_service_user_and_save_traffic_economy_for_the_next_start()
        ' Code 6 opens User1 with the service user, and the tick saves it with chk_tr1 unchecked.
        Run(6).Dispose()
        Assert.Contains("User1:seller1", seen)
        Run(0).Dispose()
        Assert.False(RsGe_d.moduli.tr_ekon1)
    End Sub

    <Fact>
    Public Sub Service_user_check_saves_the_ids_and_a_wrong_password_brings_up_the_login_form()
        ' Code 0 checks the service user and stores un_id and s_user_id1 in main.ini.
        Run(0).Dispose()
        Dim saved As New IniReader.Org.Mentalis.Files.IniReader(Path.Combine(program, "main.ini"))
        Assert.Equal("1001", saved.ReadString("Def_Us", "un_id", ""))
        Assert.Equal("101", saved.ReadString("Def_Us", "s_user_id1", ""))

        ' With a wrong password, the start shows the password box and then LoginForm1, which the
        ' tick closes. The job form is then disposed, and waybill 100 gets no id.
        Ini("wrongpass", "tm_error=2020.01.01T00:00:00" & vbLf)
        Dim f = Run(1, 100)
        Assert.Contains(Messages, Function(m) m.Contains("პაროლი არასწორია"))
        Assert.Contains("LoginForm1:seller1", seen)
        Assert.True(f.IsDisposed)
        Assert.Equal(0, Row(100)("rsge"))
    End Sub

    <Fact>
    Public Sub Error_texts_are_cached_in_errors_mdb()
        Run(0).Dispose()
        ' The first lookup of code −1 fills errors.mdb. The direct edit below then shows that the
        ' second lookup returns the stored text.
        Assert.Equal("ოპერაცია არ შესრულდა", RsGe_d.moduli.error_val_search("-1", ""))
        Using conn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(program, "errors.mdb"))
            conn.Open()
            Dim cmd As New OleDb.OleDbCommand("UPDATE ERROR_CODES SET TEXT1='cached' WHERE ID1=-1", conn)
            cmd.ExecuteNonQuery()
        End Using
        Assert.Equal("cached", RsGe_d.moduli.error_val_search("-1", ""))
    End Sub

    <Fact>
    Public Sub Upload_refuses_a_missing_record_a_missing_type_and_a_refused_buyer_id()
        ' 999 has no row and 102's driver is missing, and both are reported as a missing record.
        ' 103 has no type, 104's 11-digit code is refused, and 105's buyer code is reported wrong.
        Assert.Equal("ჩანაწერი ვერ მოინახა", Run(1, 999).Label3.Text)
        Assert.Equal("ჩანაწერი ვერ მოინახა", Run(1, 102).Label3.Text)
        Assert.Equal("მიუთითეთ ზედნადების ტიპი", Run(1, 103).Label3.Text)
        Assert.Equal("სააიდენტიფიკაციო კოდი -12345678910 არასწორია", Run(1, 104).Label3.Text)
        Assert.Contains("მყიდველის საიდენტიფიკაციო კოდი არასწორი", Run(1, 105).Label3.Text)
        ' None of these runs wrote a service id into synotec.
        Assert.Equal(0, FoxRows(data, "SELECT * FROM synotec WHERE rsge<>0").Rows.Count)
    End Sub
End Class
