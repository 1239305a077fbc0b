' Loads stored settings into the form's controls, lets the user test a database connection or an
' rs.ge account, and writes everything back on save. Every value is read through My_Get_Setting
' and written through My_Save_Setting under the same section and key, so load and save must be
' kept in step. Five database slots share one server address, user, password and port, while five
' rs.ge accounts each have their own user and password. Stored passwords are loaded decrypted into
' one set of boxes, and new ones are typed into another. Saving and both test buttons prefer the
' typed box and fall back to the loaded one.
Imports System.Data.OleDb
Public Class frm_Setting

    Private Sub frm_Setting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Database names and their labels are each stored as one string of five fields joined by
        ' "|", and are split back here by position.
        Dim baza() As String
        Dim baza_nm() As String
        Dim vls As String = My_Get_Setting("", "", "baza", "").Trim
        baza = vls.Split("|"c)

        Me.T_serv_ip.Text = My_Get_Setting("", "", "serv_ip", "")
        Try
            ' If fewer than five fields are stored, the first missing index throws. The empty
            ' Catch swallows it, so "db1|db2" fills T_baza1 and T_baza2 and leaves boxes 3 to 5 as
            ' they were. A missing key splits to one empty string, so only T_baza1 is set, to "".
            Me.T_baza1.Text = baza(0)
            Me.T_baza2.Text = baza(1)
            Me.T_baza3.Text = baza(2)
            Me.T_baza4.Text = baza(3)
            Me.T_baza5.Text = baza(4)
        Catch
        End Try


        Dim vls1 As String = My_Get_Setting("", "", "baza_nm", "").Trim
        baza_nm = vls1.Split("|"c)

        Try
            ' Same positional fill as for the databases, with the same partial result on short
            ' input.
            Me.T_bnm1.Text = baza_nm(0)
            Me.T_bnm2.Text = baza_nm(1)
            Me.T_bnm3.Text = baza_nm(2)
            Me.T_bnm4.Text = baza_nm(3)
            Me.T_bnm5.Text = baza_nm(4)
        Catch
        End Try

        ' This checkbox reflects whether the product name is registered to run at startup, not a
        ' value from the settings store.
        Me.chk_avt.Checked = readAtStartup(Application.ProductName, Application.ExecutablePath)
        Me.T_serv_user.Text = My_Get_Setting("", "", "serv_use", "")
        ' T_serv_ps0 receives the decrypted stored password and T_serv_ps is left for a new one.
        ' Both save and the connection test look at T_serv_ps first.
        Me.T_serv_ps0.Text = wrapper.DecryptData(My_Get_Setting("", "", "serv_ps", ""))
        Me.T_serv_port.Text = My_Get_Setting("", "", "serv_port", "")

        'int_1 ინტერვალის შევსება

        Me.int_1.Value = CDec(My_Get_Setting("", "Interval", "Int_Vl1", "1"))
        ' A zero interval shows "--:--" in place of the stored times. The stored times are not
        ' touched. CDec throws if the stored value is not numeric.
        If Me.int_1.Value > 0 Then
            Me.tm1_str.Text = My_Get_Setting("", "Interval", "Int_tmstr1", "07:00")
            Me.tm1_stp.Text = My_Get_Setting("", "Interval", "Int_tmstp1", "12:00")
        Else
            Me.tm1_str.Text = "--:--"
            Me.tm1_stp.Text = "--:--"
        End If


        'int_2 ინტერვალის შევსება

        Me.int_2.Value = CDec(My_Get_Setting("", "Interval", "Int_Vl2", "5"))
        If Me.int_2.Value > 0 Then
            Me.tm2_str.Text = My_Get_Setting("", "Interval", "Int_tmstr2", "12:00")
            Me.tm2_stp.Text = My_Get_Setting("", "Interval", "Int_tmstp2", "13:00")
        Else
            Me.tm2_str.Text = "--:--"
            Me.tm2_stp.Text = "--:--"
        End If


        'int_3 ინტერვალის შევსება

        Me.int_3.Value = CDec(My_Get_Setting("", "Interval", "Int_Vl3", "60"))
        If Me.int_3.Value > 0 Then
            Me.tm3_str.Text = My_Get_Setting("", "Interval", "Int_tmstr3", "13:00")
            Me.tm3_stp.Text = My_Get_Setting("", "Interval", "Int_tmstp3", "23:00")
        Else
            Me.tm3_str.Text = "--:--"
            Me.tm3_stp.Text = "--:--"
        End If

        'int_1_rs ინტერვალის შევსება

        Me.int_rs1.Value = CDec(My_Get_Setting("", "Interval", "Int_Vlrs1", "5"))
        If Me.int_rs1.Value > 0 Then
            Me.tm1_rs_str.Text = My_Get_Setting("", "Interval", "Int_rs_tmstr1", "07:00")
            Me.tm1_rs_stp.Text = My_Get_Setting("", "Interval", "Int_rs_tmstp1", "13:00")
        Else
            Me.tm1_rs_str.Text = "--:--"
            Me.tm1_rs_stp.Text = "--:--"
        End If


        'int_rs2 ინტერვალის შევსება

        Me.int_rs2.Value = CDec(My_Get_Setting("", "Interval", "Int_Vlrs2", "60"))
        If Me.int_rs2.Value > 0 Then
            Me.tm2_rs_str.Text = My_Get_Setting("", "Interval", "Int_rs_tmstr2", "13:00")
            Me.tm2_rs_stp.Text = My_Get_Setting("", "Interval", "Int_rs_tmstp2", "23:00")
        Else
            Me.tm2_rs_str.Text = "--:--"
            Me.tm2_rs_stp.Text = "--:--"
        End If


        'int_rs3 ინტერვალის შევსება

        Me.int_rs3.Value = CDec(My_Get_Setting("", "Interval", "Int_Vlrs3", "0"))
        ' This default is 0, so the third rs interval starts switched off and its time defaults
        ' are only placeholders.
        If Me.int_rs3.Value > 0 Then
            Me.tm3_rs_str.Text = My_Get_Setting("", "Interval", "Int_rs_tmstr3", "--:--")
            Me.tm3_rs_stp.Text = My_Get_Setting("", "Interval", "Int_rs_tmstp3", "--:--")
        Else
            Me.tm3_rs_str.Text = "--:--"
            Me.tm3_rs_stp.Text = "--:--"
        End If

        Me.T_rsnm1.Text = My_Get_Setting("", "rs.ge", "rs1_nm", "").Trim
        Me.T_rsnm2.Text = My_Get_Setting("", "rs.ge", "rs2_nm", "").Trim
        Me.T_rsnm3.Text = My_Get_Setting("", "rs.ge", "rs3_nm", "").Trim
        Me.T_rsnm4.Text = My_Get_Setting("", "rs.ge", "rs4_nm", "").Trim
        Me.T_rsnm5.Text = My_Get_Setting("", "rs.ge", "rs5_nm", "").Trim

        ' User and password are filled only for rows whose name is not blank. Other rows keep
        ' whatever the boxes already held.
        If Me.T_rsnm1.Text.Length > 0 Then
            Me.T_rsus1.Text = My_Get_Setting("", "rs.ge", "rs1_us", "").Trim
            Me.T_rsps1.Text = wrapper.DecryptData(My_Get_Setting("", "rs.ge", "rs1_ps", ""))
        End If

        If Me.T_rsnm2.Text.Length > 0 Then
            Me.T_rsus2.Text = My_Get_Setting("", "rs.ge", "rs2_us", "").Trim
            Me.T_rsps2.Text = wrapper.DecryptData(My_Get_Setting("", "rs.ge", "rs2_ps", ""))
        End If

        If Me.T_rsnm3.Text.Length > 0 Then
            Me.T_rsus3.Text = My_Get_Setting("", "rs.ge", "rs3_us", "").Trim
            Me.T_rsps3.Text = wrapper.DecryptData(My_Get_Setting("", "rs.ge", "rs3_ps", ""))
        End If

        If Me.T_rsnm4.Text.Length > 0 Then
            Me.T_rsus4.Text = My_Get_Setting("", "rs.ge", "rs4_us", "").Trim
            Me.T_rsps4.Text = wrapper.DecryptData(My_Get_Setting("", "rs.ge", "rs4_ps", ""))
        End If

        If Me.T_rsnm5.Text.Length > 0 Then
            Me.T_rsus5.Text = My_Get_Setting("", "rs.ge", "rs5_us", "").Trim
            Me.T_rsps5.Text = wrapper.DecryptData(My_Get_Setting("", "rs.ge", "rs5_ps", ""))
        End If

        ' CBool reads the "True"/"False" text that Boolean.ToString writes on save. A missing key
        ' therefore leaves the box checked.
        Me.Ch_b1.Checked = CBool(My_Get_Setting("", "rs.ge", "chk_1", "True"))
        Me.Ch_b2.Checked = CBool(My_Get_Setting("", "rs.ge", "chk_2", "True"))
        Me.Ch_b3.Checked = CBool(My_Get_Setting("", "rs.ge", "chk_3", "True"))
        Me.Ch_b4.Checked = CBool(My_Get_Setting("", "rs.ge", "chk_4", "True"))
        Me.Ch_b5.Checked = CBool(My_Get_Setting("", "rs.ge", "chk_5", "True"))

        ' These reuse the keys chk_1 to chk_5, but under the SqlSrv section. The section is all
        ' that keeps them apart from the rs.ge flags.
        Me.Ch_1.Checked = CBool(My_Get_Setting("", "SqlSrv", "chk_1", "True"))
        Me.Ch_2.Checked = CBool(My_Get_Setting("", "SqlSrv", "chk_2", "True"))
        Me.Ch_3.Checked = CBool(My_Get_Setting("", "SqlSrv", "chk_3", "True"))
        Me.Ch_4.Checked = CBool(My_Get_Setting("", "SqlSrv", "chk_4", "True"))
        Me.Ch_5.Checked = CBool(My_Get_Setting("", "SqlSrv", "chk_5", "True"))


    End Sub

    Private Sub bt_shenaxva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_shenaxva.Click

        My_Save_Setting("", "", "serv_ip", Me.T_serv_ip.Text.Trim)

        ''''''''' შევამოწმოთ ავტომატურად გაეშვას თუ არა

        My_Save_Setting("", "", "baza", Me.T_baza1.Text.Trim.Trim + "|" + Me.T_baza2.Text.Trim.Trim + "|" + Me.T_baza3.Text.Trim.Trim + "|" + Me.T_baza4.Text.Trim.Trim + "|" + Me.T_baza5.Text.Trim.Trim)
        My_Save_Setting("", "", "baza_nm", Me.T_bnm1.Text.Trim.Trim + "|" + Me.T_bnm2.Text.Trim.Trim + "|" + Me.T_bnm3.Text.Trim.Trim + "|" + Me.T_bnm4.Text.Trim.Trim + "|" + Me.T_bnm5.Text.Trim.Trim)

        My_Save_Setting("", "", "serv_use", Me.T_serv_user.Text.Trim)
        ' A blank new-password box leaves the stored password as it is, so the user need not
        ' retype it. This also means the stored password cannot be cleared from this form.
        If Me.T_serv_ps.Text.Trim.Length > 0 Then
            My_Save_Setting("", "", "serv_ps", wrapper.EncryptData(Me.T_serv_ps.Text.Trim))
        End If


        My_Save_Setting("", "", "serv_port", Me.T_serv_port.Text.Trim)

        ' Startup registration is keyed by Application.ProductName, the same key the load reads
        ' through readAtStartup.
        If Me.chk_avt.Checked Then
            RunAtStartup(Application.ProductName, Application.ExecutablePath)
        Else
            RemoveValue(Application.ProductName)
        End If

        'int_1 ინტერვალის შევსება

        My_Save_Setting("", "Interval", "Int_Vl1", CStr(Me.int_1.Value))
        If Me.int_1.Value > 0 Then
            ' If the interval was 0 at load and is raised before saving, the boxes still hold
            ' "--:--". txt_shem turns that into "00:00", and that is what gets saved.
            My_Save_Setting("", "Interval", "Int_tmstr1", txt_shem(Me.tm1_str.Text.Replace(" ", "")))
            My_Save_Setting("", "Interval", "Int_tmstp1", txt_shem(Me.tm1_stp.Text.Replace(" ", "")))
        End If


        'int_2 ინტერვალის შევსება

        My_Save_Setting("", "Interval", "Int_Vl2", CStr(Me.int_2.Value))
        If Me.int_2.Value > 0 Then
            My_Save_Setting("", "Interval", "Int_tmstr2", txt_shem(Me.tm2_str.Text.Replace(" ", "")))
            My_Save_Setting("", "Interval", "Int_tmstp2", txt_shem(Me.tm2_stp.Text.Replace(" ", "")))
        End If


        'int_3 ინტერვალის შევსება

        My_Save_Setting("", "Interval", "Int_Vl3", CStr(Me.int_3.Value))

        If Me.int_3.Value > 0 Then
            My_Save_Setting("", "Interval", "Int_tmstr3", txt_shem(Me.tm3_str.Text.Replace(" ", "")))
            My_Save_Setting("", "Interval", "Int_tmstp3", txt_shem(Me.tm3_stp.Text.Replace(" ", "")))
        End If

        'int_1_rs ინტერვალის შევსება

        My_Save_Setting("", "Interval", "Int_Vlrs1", CStr(Me.int_rs1.Value))
        If Me.int_rs1.Value > 0 Then
            My_Save_Setting("", "Interval", "Int_rs_tmstr1", txt_shem(Me.tm1_rs_str.Text.Replace(" ", "")))
            My_Save_Setting("", "Interval", "Int_rs_tmstp1", txt_shem(Me.tm1_rs_stp.Text.Replace(" ", "")))
        End If


        'int_rs2 ინტერვალის შევსება

        My_Save_Setting("", "Interval", "Int_Vlrs2", CStr(Me.int_rs2.Value))
        If Me.int_rs2.Value > 0 Then
            My_Save_Setting("", "Interval", "Int_rs_tmstr2", txt_shem(Me.tm2_rs_str.Text.Replace(" ", "")))
            My_Save_Setting("", "Interval", "Int_rs_tmstp2", txt_shem(Me.tm2_rs_stp.Text.Replace(" ", "")))
        End If


        'int_rs3 ინტერვალის შევსება

        My_Save_Setting("", "Interval", "Int_Vlrs3", CStr(Me.int_rs3.Value))
        If Me.int_rs3.Value > 0 Then
            My_Save_Setting("", "Interval", "Int_rs_tmstr3", txt_shem(Me.tm3_rs_str.Text.Replace(" ", "")))
            My_Save_Setting("", "Interval", "Int_rs_tmstp3", txt_shem(Me.tm3_rs_stp.Text.Replace(" ", "")))
        End If

        ' Names and user names are saved for all five rows, including blank ones.
        My_Save_Setting("", "rs.ge", "rs1_nm", Me.T_rsnm1.Text.Trim)
        My_Save_Setting("", "rs.ge", "rs2_nm", Me.T_rsnm2.Text.Trim)
        My_Save_Setting("", "rs.ge", "rs3_nm", Me.T_rsnm3.Text.Trim)
        My_Save_Setting("", "rs.ge", "rs4_nm", Me.T_rsnm4.Text.Trim)
        My_Save_Setting("", "rs.ge", "rs5_nm", Me.T_rsnm5.Text.Trim)

        My_Save_Setting("", "rs.ge", "rs1_us", Me.T_rsus1.Text.Trim)
        My_Save_Setting("", "rs.ge", "rs2_us", Me.T_rsus2.Text.Trim)
        My_Save_Setting("", "rs.ge", "rs3_us", Me.T_rsus3.Text.Trim)
        My_Save_Setting("", "rs.ge", "rs4_us", Me.T_rsus4.Text.Trim)
        My_Save_Setting("", "rs.ge", "rs5_us", Me.T_rsus5.Text.Trim)

        ' New rs.ge passwords come from the T_rspss boxes, while the loaded ones sit in T_rsps. A
        ' blank new box keeps the stored value.
        If Me.T_rspss1.Text.Trim.Length > 0 Then
            My_Save_Setting("", "rs.ge", "rs1_ps", wrapper.EncryptData(Me.T_rspss1.Text.Trim))
        End If
        If Me.T_rspss2.Text.Trim.Length > 0 Then
            My_Save_Setting("", "rs.ge", "rs2_ps", wrapper.EncryptData(Me.T_rspss2.Text.Trim))
        End If
        If Me.T_rspss3.Text.Trim.Length > 0 Then
            My_Save_Setting("", "rs.ge", "rs3_ps", wrapper.EncryptData(Me.T_rspss3.Text.Trim))
        End If
        If Me.T_rspss4.Text.Trim.Length > 0 Then
            My_Save_Setting("", "rs.ge", "rs4_ps", wrapper.EncryptData(Me.T_rspss4.Text.Trim))
        End If
        If Me.T_rspss5.Text.Trim.Length > 0 Then
            My_Save_Setting("", "rs.ge", "rs5_ps", wrapper.EncryptData(Me.T_rspss5.Text.Trim))
        End If

        My_Save_Setting("", "rs.ge", "chk_1", Me.Ch_b1.Checked.ToString)
        My_Save_Setting("", "rs.ge", "chk_2", Me.Ch_b2.Checked.ToString)
        My_Save_Setting("", "rs.ge", "chk_3", Me.Ch_b3.Checked.ToString)
        My_Save_Setting("", "rs.ge", "chk_4", Me.Ch_b4.Checked.ToString)
        My_Save_Setting("", "rs.ge", "chk_5", Me.Ch_b5.Checked.ToString)

        My_Save_Setting("", "SqlSrv", "chk_1", Me.Ch_1.Checked.ToString)
        My_Save_Setting("", "SqlSrv", "chk_2", Me.Ch_2.Checked.ToString)
        My_Save_Setting("", "SqlSrv", "chk_3", Me.Ch_3.Checked.ToString)
        My_Save_Setting("", "SqlSrv", "chk_4", Me.Ch_4.Checked.ToString)
        My_Save_Setting("", "SqlSrv", "chk_5", Me.Ch_5.Checked.ToString)

        ' The form closes only after every write above. Times, port and names are not otherwise
        ' checked.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Normalizes "h:m" text to two-digit fields. For example "7:5" gives "07:05", ":3" gives
    ''' "00:03" and "ab:1" gives "00:01".
    ''' </summary>
    Private Function txt_shem(ByVal vl1 As String) As String
        Dim tf() As String
        Dim vl_tr As String = vl1.Replace(" ", "")
        ' Needs at least one colon: "730" splits into a single element, and reading tf(1) then
        ' throws. Fields after a second colon are joined back unchanged.
        tf = vl_tr.Split(":"c)
        If tf(0).Length = 0 Then
            tf(0) = "00"
        Else
            ' Only empty or one-character fields are padded. Longer ones are kept, so "123:4"
            ' becomes "123:04".
            If tf(0).Length = 1 Then
                tf(0) = "0" + tf(0)
            End If
        End If
        If tf(1).Length = 0 Then
            tf(1) = "00"
        Else
            If tf(1).Length = 1 Then
                tf(1) = "0" + tf(1)
            End If
        End If

        ' The numeric check runs after padding, so the "--" placeholder fails it and "--:--"
        ' becomes "00:00".
        If Not IsNumeric(tf(0)) Then
            tf(0) = "00"
        End If
        If Not IsNumeric(tf(1)) Then
            tf(1) = "00"
        End If

        Return String.Join(":", tf)

    End Function

    ''' <summary>
    ''' One handler serves all five test buttons. sender.name is read late-bound to choose which
    ''' database box supplies the catalog. An unmatched name leaves the catalog empty.
    ''' </summary>
    Private Sub bt_mssql_shem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_mssql_shem1.Click, bt_mssql_shem2.Click, bt_mssql_shem3.Click, bt_mssql_shem4.Click, bt_mssql_shem5.Click
        Dim bazas1 As String = ""
        Select Case sender.name
            Case "bt_mssql_shem1"
                bazas1 = Me.T_baza1.Text.Trim
            Case "bt_mssql_shem2"
                bazas1 = Me.T_baza2.Text.Trim
            Case "bt_mssql_shem3"
                bazas1 = Me.T_baza3.Text.Trim
            Case "bt_mssql_shem4"
                bazas1 = Me.T_baza4.Text.Trim
            Case "bt_mssql_shem5"
                bazas1 = Me.T_baza5.Text.Trim

        End Select

        ' Writing {0},{4} puts the port after a comma in Data Source, which is how SQL Server
        ' takes a TCP port. DBMSSOCN selects the TCP/IP network library. The password is the typed
        ' one if present, else the loaded one. connection_string is not local here, so the test
        ' replaces its value.
        connection_string = String.Format("Provider=sqloledb;Data Source={0},{4};Network Library=DBMSSOCN;Initial Catalog={1};User Id={2};Password={3};", _
                                     Me.T_serv_ip.Text.Trim, bazas1, Me.T_serv_user.Text.Trim, _
                                     IIf(Me.T_serv_ps.Text.Trim.Length > 0, Me.T_serv_ps.Text.Trim, Me.T_serv_ps0.Text.Trim), Me.T_serv_port.Text.Trim)
        Dim conn1 As New System.Data.OleDb.OleDbConnection(connection_string)
        ' The connection is opened and closed at once only to prove it can connect. Any
        ' exception's message is shown in place of the success box.
        Try
            conn1.Open()
            conn1.Close()
            MsgBox("დაკავშირება შედგა", MsgBoxStyle.OkOnly)
        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.OkOnly)

        End Try


    End Sub

    ''' <summary>
    ''' Same five-button pattern as the database test, but it checks an rs.ge account through
    ''' prox_zd.chek_service_user.
    ''' </summary>
    Private Sub bt_rs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_rs5.Click, bt_rs4.Click, bt_rs3.Click, bt_rs2.Click, bt_rs1.Click

        Dim res As Boolean
        Dim usr_nm As String = ""
        Dim ps As String = ""

        Select Case sender.name
            Case "bt_rs1"
                usr_nm = Me.T_rsus1.Text.Trim
                ' Uses the typed password if one was entered, otherwise the decrypted stored one.
                ' This lets an account be tested before saving.
                ps = IIf(Me.T_rspss1.Text.Trim.Length > 0, Me.T_rspss1.Text.Trim, Me.T_rsps1.Text.Trim)
            Case "bt_rs2"
                usr_nm = Me.T_rsus2.Text.Trim
                ps = IIf(Me.T_rspss2.Text.Trim.Length > 0, Me.T_rspss2.Text.Trim, Me.T_rsps2.Text.Trim)
            Case "bt_rs3"
                usr_nm = Me.T_rsus3.Text.Trim
                ps = IIf(Me.T_rspss3.Text.Trim.Length > 0, Me.T_rspss3.Text.Trim, Me.T_rsps3.Text.Trim)
            Case "bt_rs4"
                usr_nm = Me.T_rsus4.Text.Trim
                ps = IIf(Me.T_rspss4.Text.Trim.Length > 0, Me.T_rspss4.Text.Trim, Me.T_rsps4.Text.Trim)
            Case "bt_rs5"
                usr_nm = Me.T_rsus5.Text.Trim
                ps = IIf(Me.T_rspss5.Text.Trim.Length > 0, Me.T_rspss5.Text.Trim, Me.T_rsps5.Text.Trim)

        End Select
        ' These receive the two output values of the check call. This handler does not read them.
        Dim out_val1 As Integer = 0, out_val2 As Integer = 0

        ' Only the Boolean result decides which message appears: data correct, or wrong service
        ' user or password.
        res = prox_zd.chek_service_user(usr_nm, ps, out_val1, out_val2)
        If res Then
            MsgBox("მონაცემები სწორია", MsgBoxStyle.OkOnly, "")
        Else
            MsgBox("სერვისის მომხმარებელი ან პაროლი არასწორია", MsgBoxStyle.OkOnly, "")
        End If

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub
End Class
