''' <summary>
''' Collects a username and password, checks them with Prox_zd.chek_service_user and closes the form
''' whatever the outcome. On success it writes the user and settings to the INI file, then reloads
''' the shared globals from it and calls erteulebis_ganaxleba. On load and whenever a saved name is
''' picked, it refills the fields from that file. TextBox1 feeds PasswordTextBox unless it holds the
''' saved-password marker text.
''' </summary>
Public Class LoginForm1

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        RS_sp1 = Trim(PasswordTextBox.Text)
        RS_su1 = Trim(UsernameTextBox.Text)


        ' If either trimmed field is empty, nothing is checked or written and the form simply
        ' closes.
        If (Len(RS_sp1) > 0 And Len(RS_su1) > 0) Then
            Dim ch_log As Boolean = Prox_zd.chek_service_user(RS_su1, RS_sp1, RS_un_id1, rs_s_user_id1)
            If ch_log Then

                writeIni(fl_nm_ini, "Def_Us", "un_id", (RS_un_id1).ToString)
                ' An index of 0 means the name is not yet in the users section.
                Dim indx1 As Integer = findUsers(RS_su1)
                writeIni(fl_nm_ini, "Def_Us", "user", (RS_su1).Trim)
                If indx1 = 0 Then
                    ' A new name is appended after the saved ones. With Us_Rd1 = 3 it is stored as
                    ' user4 and numbs1 becomes 4.
                    Us_Rd1 = Us_Rd1 + 1

                    writeIni(fl_nm_ini, "users", "numbs1", (Us_Rd1).ToString)
                    writeIni(fl_nm_ini, "users", "user" & Trim((Us_Rd1).ToString), Trim(RS_su1))
                    indx1 = Us_Rd1
                End If
                If CheckBox1.Checked Then
                    ' The password is written to both the default slot and the per-user slot, so
                    ' load and selection can each restore it.
                    writeIni(fl_nm_ini, "Def_Us", "pass", wrapper.EncryptData(Trim(RS_sp1)))
                    writeIni(fl_nm_ini, "users", "us_ps" & Trim(indx1.ToString), wrapper.EncryptData(Trim(RS_sp1)))
                Else
                    writeIni(fl_nm_ini, "Def_Us", "pass", "")
                    writeIni(fl_nm_ini, "users", "us_ps" & Trim(indx1.ToString), "")
                End If
                writeIni(fl_nm_ini, "Def_Us", "Pass_Save", (CheckBox1.Checked).ToString)
                writeIni(fl_nm_ini, "users", "us_P_ck" & Trim(indx1.ToString), (CheckBox1.Checked).ToString)
                writeIni(fl_nm_ini, "Def_Us", "avT_Con", (CheckBox2.Checked).ToString)
                writeIni(fl_nm_ini, "Def_Us", "s_user_id1", (rs_s_user_id1).ToString)

                ' The globals are reread from the INI file so they match what was just saved.
                RS_su1 = ini.ReadString("Def_Us", "user", "").Trim
                RS_un_id1 = ini.ReadInteger("Def_Us", "un_id", 0)
                avT_Con1 = CheckBox2.Checked
                erteulebis_ganaxleba()
            Else
                ' A failed check clears both ids, so callers see no active user.
                RS_un_id1 = 0
                rs_s_user_id1 = 0
            End If

        End If
        Me.Close()

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub LoginForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim indx2 As Integer
        UsernameTextBox.Items.Clear()
        Dim sv_user As String
        ' When Us_Rd1 is 0 the loop does not run and the list stays empty.
        For indx2 = 1 To Us_Rd1
            sv_user = (ini.ReadString("users", "user" & Trim((indx2).ToString), "")).Trim
            UsernameTextBox.Items.Add(sv_user)
        Next
        UsernameTextBox.Text = RS_su1
        TextBox1.Text = ""
        PasswordTextBox.Text = ""
        ' The stored "True"/"False" text converts implicitly to Boolean. A missing key counts as
        ' saved.
        If ini.ReadString("Def_Us", "Pass_Save", "True") Then
            CheckBox1.Checked = True
            PasswordTextBox.Text = wrapper.DecryptData(Trim((ini.ReadString("Def_Us", "pass", "")).Trim))
            TextBox1.Text = "paroli shenaxulia"
        Else
            CheckBox1.Checked = False
        End If

        ' This box is always checked on open, whatever avT_Con holds.
        CheckBox2.Checked = True

    End Sub

    Private Sub UsernameTextBox_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles UsernameTextBox.SelectionChangeCommitted
        RS_su1 = Trim(UsernameTextBox.SelectedItem.ToString)
        Dim indx1 As Integer = findUsers(RS_su1)
        If indx1 = 0 Then
            MsgBox("ჩანაწერი ვერ მოინახა", MsgBoxStyle.Exclamation, "შეცდომა")
            Exit Sub
        End If
        TextBox1.Text = ""
        PasswordTextBox.Text = ""
        ' When no flag is stored for this user, the fields stay cleared and CheckBox1 keeps its
        ' state.
        If ini.ReadString("users", "us_P_ck" & Trim((indx1).ToString), "False") Then
            CheckBox1.Checked = True
            PasswordTextBox.Text = wrapper.DecryptData(Trim(ini.ReadString("users", "us_ps" & Trim(indx1.ToString), "")))
            TextBox1.Text = "paroli shenaxulia"

        End If

    End Sub

    Private Sub UsernameTextBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsernameTextBox.SelectedIndexChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' The marker text is skipped so that showing it does not overwrite the restored password.
        If TextBox1.Text <> "paroli shenaxulia" Then
            PasswordTextBox.Text = TextBox1.Text
        End If

    End Sub
End Class
