''' <summary>
''' Edits default user settings stored in the INI file named by moduli.fl_nm_ini; on load it fills
''' the ID fields, username and checkbox from the Def_Us and FENLEREN_R_RS sections. Button6 checks
''' the credentials held in moduli through Prox_zd, then writes the resulting IDs back to the INI
''' and the form. Button7 reloads the fields after LoginForm1 closes.
''' </summary>
Public Class User1
    Private Sub User1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox3.Text = modINI.ReadIni(moduli.fl_nm_ini, "Def_Us", "s_user_id1", "")
        TextBox2.Text = modINI.ReadIni(moduli.fl_nm_ini, "Def_Us", "un_id", "")
        UsernameTextBox.Text = modINI.ReadIni(moduli.fl_nm_ini, "Def_Us", "user", "")

        ' Convert.ToBoolean throws FormatException if the stored text is not True or False.
        chk_tr1.Checked = Convert.ToBoolean(modINI.ReadIni(moduli.fl_nm_ini, "FENLEREN_R_RS", "tr_ekonom", "true"))
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Button2.Text = moduli.Prox_zd.what_is_my_ip
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The username goes only to moduli.RS_su1 in memory; s_user_id1 is not saved here.
        moduli.RS_su1 = Trim(UsernameTextBox.Text)
        modINI.writeIni(moduli.fl_nm_ini, "Def_Us", "un_id", Trim(TextBox2.Text))

        modINI.writeIni(moduli.fl_nm_ini, "FENLEREN_R_RS", "tr_ekonom", chk_tr1.Checked.ToString)
        Me.Close()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If moduli.Prox_zd.chek_service_user(moduli.RS_su1, moduli.RS_sp1, moduli.RS_un_id1, moduli.rs_s_user_id1) Then
            modINI.writeIni(moduli.fl_nm_ini, "Def_Us", "un_id", moduli.RS_un_id1.ToString)
            TextBox2.Text = moduli.RS_un_id1
            modINI.writeIni(moduli.fl_nm_ini, "Def_Us", "s_user_id1", moduli.rs_s_user_id1.ToString)
            TextBox3.Text = moduli.rs_s_user_id1
            MsgBox("მონაცემები სწორია")
            moduli.erteulebis_ganaxleba()
        Else
            MsgBox("მონაცემები არასწორია", MsgBoxStyle.Critical)
            ' Unlike Button7, this path does not refresh the text boxes after the dialog closes.
            LoginForm1.ShowDialog()

        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        LoginForm1.ShowDialog()

        UsernameTextBox.Text = moduli.RS_su1
        TextBox3.Text = modINI.ReadIni(moduli.fl_nm_ini, "Def_Us", "s_user_id1", "")
        TextBox2.Text = modINI.ReadIni(moduli.fl_nm_ini, "Def_Us", "un_id", "")
    End Sub


End Class
