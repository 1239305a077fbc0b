' Manages a table of service users kept in a users.dbf file, read and written through OLE DB and
' edited in a form with a grid and input fields. On load the form fixes the data folder, records
' it in an ini file when not under the debugger, and either loads the table through upd_tbl or
' offers Button3, which creates the table and reruns the load. Clicking a grid row copies it into
' the fields via cr_chan; bt_new switches between entering a new record and showing the selected
' one, and bt_save then inserts or updates by trimmed user name and reloads. The shared connection
' conn1 and the row index cr_rw_ind1 link these handlers; conn1 is built only by upd_tbl or
' Button3_Click, and every other handler opens and closes it. sn passes through conv_geo_times_b
' on every write and conv_geoTimes on every read.
Imports System.Data.OleDb
Public Class Mtavari
    ''' <summary>
    ''' Used only to encrypt passwords before they are written; no stored password is ever decrypted
    ''' or shown here.
    ''' </summary>
    Dim M_pass As New Simple3Des("ENCRYPTION_KEY_PLACEHOLDER")
    ''' <summary>
    ''' Created by upd_tbl or Button3_Click; the save and delete handlers only open and close it, so
    ''' one of those must have run first.
    ''' </summary>
    Dim conn1 As OleDbConnection
    Dim dcd As OleDbCommand
    Dim dAd As OleDbDataAdapter
    Dim txt1 As String
    Dim str_pth1 As String = ""
    Dim txt_rs1 As String = ""
    ''' <summary>
    ''' Bound to DataGridView1 and reused across reloads, so its Boolean flag columns are added once
    ''' and later fills land in them.
    ''' </summary>
    Dim dt_1 As New DataTable("users")
    ''' <summary>
    ''' Index of the grid row last pressed; -1 means none, and cr_chan and the delete handler then
    ''' do nothing.
    ''' </summary>
    Dim cr_rw_ind1 As Integer = -1
    Dim ini As IniReader.Org.Mentalis.Files.IniReader
#Region "ფორმის ჩატვირთვა"
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.FENLEREN
        ' File names are appended straight to this path, so it keeps a trailing backslash.
        str_pth1 = Application.StartupPath & "\"
        If IO.Directory.Exists(My.Settings.VelroZo_dir) Then
            ' An empty ini file is created so the reader below has a file to write into; Dispose
            ' releases the handle that Create leaves open.
            If Not IO.File.Exists(My.Settings.VelroZo_dir & "\myinfo.ini") Then
                IO.File.Create(My.Settings.VelroZo_dir & "\myinfo.ini").Dispose()
            End If
        End If
        ' Under the debugger a fixed folder is used and the ini file is not written; otherwise the
        ' startup path is stored under section "path", key "users".
        If System.Diagnostics.Debugger.IsAttached = True Then
            str_pth1 = "D:\DISTRIBUCIA\"
        Else
            ini = New IniReader.Org.Mentalis.Files.IniReader(My.Settings.VelroZo_dir & "\myinfo.ini")
            ini.Write("path", "users", str_pth1)
        End If
        ' Without users.dbf the edit panel is disabled and only the table-creating Button3 is
        ' offered.
        If IO.File.Exists(str_pth1 & "users.dbf") Then
            Button3.Visible = False
            SplitContainer1.Panel1.Enabled = True
            upd_tbl()
        Else
            Button3.Visible = True
            SplitContainer1.Panel1.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Reloads dt_1 from the users table and rebinds the grid; the grid is detached first so it
    ''' does not react while the table is cleared and refilled.
    ''' </summary>
    Private Sub upd_tbl()
        Try
            dt_1.Clear()
        Catch ex As Exception
        End Try
        DataGridView1.DataSource = Nothing
        conn1 = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & str_pth1)
        conn1.Open()
        Try
            txt1 = String.Format("")
            dAd = New OleDbDataAdapter("SELECT * FROM users", conn1)
            ' The five flag columns are declared Boolean before the first Fill, so the 0/1
            ' integers stored in the file arrive as Boolean values for the checkboxes and
            ' CellFormatting.
            If dt_1.Columns.Count = 0 Then
                For Each c_nm As String In New String() {"enb1", "admin_ufl", "red_ufl", "wak_ufl", "stum_ufl"}
                    dt_1.Columns.Add(c_nm, GetType(Boolean))
                Next
            End If
            dAd.Fill(dt_1)

        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)

        Finally
            conn1.Close()
        End Try
        ' Character fields come back padded to their fixed widths, so each is trimmed; sn is also
        ' passed through conv_geoTimes to undo the conversion applied on save.
        For Each dr1 As DataRow In dt_1.Rows
            dr1("sn") = conv_geoTimes(Trim(dr1("sn")))
            dr1("user") = Trim(dr1("user"))
            dr1("pass") = Trim(dr1("pass"))
            dr1("baza") = Trim(dr1("baza"))
            dr1("ini_fl") = Trim(dr1("ini_fl"))
            dr1("flg_ufl") = Trim(dr1("flg_ufl"))

        Next
        ' Only the grid columns defined in the designer are shown, matched to dt_1 by name.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.DataSource = dt_1


    End Sub



    Private Sub bt_new_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_new.Click
        bt_new_Click()
    End Sub
    ''' <summary>
    ''' bt_new.Tag holds the mode: in "New" a click blanks the fields, unlocks the user name and
    ''' disables the grid; in "Clear" a click abandons the entry and redisplays the selected row.
    ''' bt_save reads the same Tag to choose INSERT or UPDATE.
    ''' </summary>
    Private Sub bt_new_Click()
        If bt_new.Tag.ToString.Equals("New") Then
            bt_new.BackgroundImage = My.Resources.undo_png_image_100710
            ' With the index reset, cancelling leaves the fields as they are because cr_chan
            ' ignores -1, and delete does nothing until a row is pressed again.
            cr_rw_ind1 = -1
            'CREATE BLANK RECORD
            T_sn.Text = ""
            T_user.Text = ""
            T_pass.Text = ""
            T_baza.Text = ""
            T_ini_fl.Text = ""
            T_flg_ufl.Text = ""
            Ch_admin_ufl.Checked = False
            Ch_red_ufl.Checked = False
            Ch_wak_ufl.Checked = False
            Ch_stum_ufl.Checked = False
            Ch_enb1.Checked = False
            'End CREATE BLANK RECORD
            T_user.ReadOnly = False
            bt_new.Tag = "Clear"
            DataGridView1.Enabled = False
            SplitContainer1.Panel1.BackColor = Color.Yellow
            T_sn.Focus()
        Else
            bt_new.BackgroundImage = My.Resources.new_user
            bt_new.Tag = "New"
            DataGridView1.Enabled = True
            SplitContainer1.Panel1.BackColor = Color.Transparent
            cr_chan(cr_rw_ind1)

        End If
    End Sub
    ''' <summary>
    ''' Copies grid row cr_in3 into the input fields. With On Error Resume Next, a missing column or
    ''' a null cell skips only that field. The password field is cleared rather than filled, so
    ''' saving with it empty keeps the stored value.
    ''' </summary>
    Private Sub cr_chan(ByVal cr_in3 As Integer)
        If cr_in3 < 0 Then
            Exit Sub
        End If

        T_user.ReadOnly = True
        On Error Resume Next
        T_sn.Text = DataGridView1.Rows(cr_in3).Cells("sn").Value
        T_user.Text = DataGridView1.Rows(cr_in3).Cells("user").Value
        T_pass.Text = ""
        T_baza.Text = DataGridView1.Rows(cr_in3).Cells("baza").Value
        T_ini_fl.Text = DataGridView1.Rows(cr_in3).Cells("ini_fl").Value
        ' flg_ufl is taken from the bound DataRowView instead of a grid cell, so no grid column is
        ' needed for it.
        T_flg_ufl.Text = CType(DataGridView1.Rows(cr_in3).DataBoundItem, DataRowView)("flg_ufl").ToString
        Ch_enb1.Checked = DataGridView1.Rows(cr_in3).Cells("enb1").Value
        Ch_admin_ufl.Checked = DataGridView1.Rows(cr_in3).Cells("admin_ufl").Value
        Ch_red_ufl.Checked = DataGridView1.Rows(cr_in3).Cells("red_ufl").Value
        Ch_wak_ufl.Checked = DataGridView1.Rows(cr_in3).Cells("wak_ufl").Value
        Ch_stum_ufl.Checked = DataGridView1.Rows(cr_in3).Cells("stum_ufl").Value
        On Error GoTo 0

    End Sub

#End Region

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Colours rows green-yellow when enb1 is set and yellow otherwise; it runs once per formatted
    ''' cell, setting the row style again each time.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If DataGridView1.Rows(e.RowIndex).Cells("enb1").Value Then
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.GreenYellow
        Else
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub DataGridView1_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        ' A press on the header row gives -1, which cr_chan ignores.
        cr_rw_ind1 = e.RowIndex
        cr_chan(cr_rw_ind1)
    End Sub

    ''' <summary>
    ''' Checks user name, password (for new records only), ini file and database folder in that
    ''' order, focusing the first empty one, then inserts or updates and reloads the grid.
    ''' </summary>
    Private Sub bt_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_save.Click
        Dim key1 As String
        Dim found1 As Object
        Dim key2 As String
        Dim prm1() As Object
        Dim d_r1() As DataRow
        If T_user.Text.Trim.Length = 0 Then
            MsgBox("მიუთითე სერვისის მომხმარებელი")
            T_user.Focus()
            Exit Sub
        End If
        If T_pass.Text.Trim.Length = 0 And bt_new.Tag = "Clear" Then
            MsgBox("მიუთითე მომხმარებელი პაროლი")
            T_pass.Focus()
            Exit Sub
        End If
        If T_ini_fl.Text.Trim.Length = 0 Then
            MsgBox("მიუთითე კონფიგურაციის ფაილი")
            T_ini_fl.Focus()
            Exit Sub
        End If
        If T_baza.Text.Trim.Length = 0 Then
            MsgBox("მიუთითე მონაცემთა ბაზა")
            T_baza.Focus()
            Exit Sub
        End If
        txt_rs1 = T_user.Text.Trim


        ' Insert path: a lookup by trimmed user name rejects duplicates first; the Exit Sub inside
        ' Try still runs Finally, so the connection is closed.
        If bt_new.Tag = "Clear" Then

            'START INSERT
            conn1.Open()
            Try
                txt1 = "SELECT key_u FROM users WHERE TRIM(user)=?"
                dcd = New OleDbCommand(txt1, conn1)
                dcd.Parameters.AddWithValue("?", T_user.Text.Trim)
                found1 = dcd.ExecuteScalar
                If found1 IsNot Nothing Then
                    MsgBox("ასეთი მომხმარებელი უკვე არის ბაზაში", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                key1 = conv_geo_times_b(T_sn.Text.Trim)
                If T_pass.Text.Trim.Length > 0 Then
                    ' OLE DB parameters are positional and the "?" names are ignored, so the value
                    ' array must follow the column list order exactly.
                    txt1 = "INSERT INTO users (sn,user,pass,enb1,baza,ini_fl,admin_ufl,red_ufl,wak_ufl,stum_ufl,flg_ufl) VALUES (?,?,?,?,?,?,?,?,?,?,?)"
                    ' Checkboxes are written as 1/0 to match the integer columns made by
                    ' Button3_Click; sn is encoded with conv_geo_times_b and the password is
                    ' stored only as EncryptData output.
                    prm1 = New Object() {conv_geo_times_b(T_sn.Text.Trim), T_user.Text.Trim, M_pass.EncryptData(T_pass.Text.Trim), IIf(Ch_enb1.Checked, 1, 0), T_baza.Text.Trim, T_ini_fl.Text.Trim, IIf(Ch_admin_ufl.Checked, 1, 0), IIf(Ch_red_ufl.Checked, 1, 0), IIf(Ch_wak_ufl.Checked, 1, 0), IIf(Ch_stum_ufl.Checked, 1, 0), T_flg_ufl.Text.Trim}
                Else
                    txt1 = "INSERT INTO users (sn,user,enb1,baza,ini_fl,admin_ufl,red_ufl,wak_ufl,stum_ufl,flg_ufl) VALUES (?,?,?,?,?,?,?,?,?,?)"
                    prm1 = New Object() {conv_geo_times_b(T_sn.Text.Trim), T_user.Text.Trim, IIf(Ch_enb1.Checked, 1, 0), T_baza.Text.Trim, T_ini_fl.Text.Trim, IIf(Ch_admin_ufl.Checked, 1, 0), IIf(Ch_red_ufl.Checked, 1, 0), IIf(Ch_wak_ufl.Checked, 1, 0), IIf(Ch_stum_ufl.Checked, 1, 0), T_flg_ufl.Text.Trim}

                End If

                dcd = New OleDbCommand(txt1, conn1)
                For Each prm_v As Object In prm1
                    dcd.Parameters.AddWithValue("?", prm_v)
                Next
                dcd.ExecuteNonQuery()
                ' The form returns to "New" mode only after a successful insert; on an error it
                ' stays in entry mode so the input can be corrected and saved again.
                bt_new.BackgroundImage = My.Resources.new_user
                T_user.ReadOnly = True
                bt_new.Tag = "New"
                DataGridView1.Enabled = True
                SplitContainer1.Panel1.BackColor = Color.Transparent

            Catch ex As Exception
                MsgBox(ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, "შეცდომა")

            Finally
                conn1.Close()
            End Try

            'STOP INSERT
        Else
            'START UPDATE

            key2 = conv_geo_times_b(T_sn.Text.Trim)
            If T_user.Text.Trim.Length >= 0 Then

                conn1.Open()
                Try
                    ' Update path: the row is found by trimmed user name, which cr_chan filled and
                    ' locked. The pass column is set only when a new password was typed, so a
                    ' blank field leaves the stored one unchanged.
                    If T_pass.Text.Trim.Length > 0 Then
                        ' The user name goes last because it fills the WHERE placeholder after the
                        ' nine or ten SET values.
                        txt1 = "UPDATE users SET sn=?,enb1=?,baza=?,ini_fl=?,admin_ufl=?,red_ufl=?,wak_ufl=?,stum_ufl=?,flg_ufl=?,pass=? WHERE TRIM(user)=?"
                        prm1 = New Object() {conv_geo_times_b(T_sn.Text.Trim), IIf(Ch_enb1.Checked, 1, 0), T_baza.Text.Trim, T_ini_fl.Text.Trim, IIf(Ch_admin_ufl.Checked, 1, 0), IIf(Ch_red_ufl.Checked, 1, 0), IIf(Ch_wak_ufl.Checked, 1, 0), IIf(Ch_stum_ufl.Checked, 1, 0), T_flg_ufl.Text.Trim, M_pass.EncryptData(T_pass.Text.Trim), T_user.Text.Trim}
                    Else
                        txt1 = "UPDATE users SET sn=?,enb1=?,baza=?,ini_fl=?,admin_ufl=?,red_ufl=?,wak_ufl=?,stum_ufl=?,flg_ufl=? WHERE TRIM(user)=?"
                        prm1 = New Object() {conv_geo_times_b(T_sn.Text.Trim), IIf(Ch_enb1.Checked, 1, 0), T_baza.Text.Trim, T_ini_fl.Text.Trim, IIf(Ch_admin_ufl.Checked, 1, 0), IIf(Ch_red_ufl.Checked, 1, 0), IIf(Ch_wak_ufl.Checked, 1, 0), IIf(Ch_stum_ufl.Checked, 1, 0), T_flg_ufl.Text.Trim, T_user.Text.Trim}
                    End If
                    dcd = New OleDbCommand(txt1, conn1)
                    For Each prm_v As Object In prm1
                        dcd.Parameters.AddWithValue("?", prm_v)
                    Next
                    dcd.ExecuteNonQuery()

                Catch ex As Exception
                    MsgBox(ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, "შეცდომა")

                Finally
                    conn1.Close()
                End Try
            Else
                MsgBox("მიუთითე ჩანაწერი")
                Exit Sub
            End If
            'STOP UPDATE
        End If
        ' Reached after either path, even after an error message, so the grid shows what the file
        ' now holds; only the duplicate check skips it.
        upd_tbl()
        Try
            ' Single quotes are doubled for the DataTable filter syntax, so O'Neil becomes
            ' 'O''Neil'.
            d_r1 = dt_1.Select("trim(user)='" & Replace(T_user.Text.Trim, "'", "''") & "'")
        Catch ex As Exception
        End Try

    End Sub
#Region ""
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim fbd As FolderBrowserDialog = New FolderBrowserDialog()
        fbd.Description = "მიუთითედ მონაცემთა ბაზის დირექტორია"
        fbd.ShowNewFolderButton = False
        If fbd.ShowDialog() = DialogResult.OK Then
            ' A backslash is appended so the stored folder ends with a separator.
            T_baza.Text = fbd.SelectedPath.Trim & "\"
        End If


    End Sub

    ''' <summary>
    ''' Picks the configuration ini file, starting in the data folder.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fbd As OpenFileDialog = New OpenFileDialog()
        fbd.InitialDirectory = str_pth1
        fbd.Filter = "txt files (*.ini)|*.ini"
        fbd.FilterIndex = 1
        fbd.RestoreDirectory = True
        fbd.Multiselect = False
        If fbd.ShowDialog() = DialogResult.OK Then
            T_ini_fl.Text = fbd.FileName.Trim
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Reverses conv_geo_times_b: each character code minus 848 that falls between 192 and 228 is
    ''' replaced through the table, and every other character is copied. The table is the identity
    ''' apart from the listed entries, so 199, 206, 213 and 226 map to themselves. Example: code
    ''' 1040 gives 192, which becomes 4304; code 1047 gives 199 and stays 199.
    ''' </summary>
    Public Function conv_geoTimes(ByVal txt As String) As String
        On Error Resume Next
        Dim s_hear(0 To 228) As Integer, rm_target, rm_or As Integer
        Dim x9, x8, x7 As Integer
        For x9 = 0 To 228
            s_hear(x9) = x9
        Next



        s_hear(192) = 4304
        s_hear(193) = 4305
        s_hear(194) = 4306
        s_hear(195) = 4307
        s_hear(196) = 4308
        s_hear(197) = 4309
        s_hear(198) = 4310
        s_hear(200) = 4311
        s_hear(201) = 4312
        s_hear(202) = 4313
        s_hear(203) = 4314
        s_hear(204) = 4315
        s_hear(205) = 4316
        s_hear(207) = 4317
        s_hear(208) = 4318
        s_hear(209) = 4319
        s_hear(210) = 4320
        s_hear(211) = 4321
        s_hear(212) = 4322
        s_hear(214) = 4323
        s_hear(215) = 4324
        s_hear(216) = 4325
        s_hear(217) = 4326
        s_hear(218) = 4327
        s_hear(219) = 4328
        s_hear(220) = 4329
        s_hear(221) = 4330
        s_hear(222) = 4331
        s_hear(223) = 4332
        s_hear(224) = 4333
        s_hear(225) = 4334
        s_hear(227) = 4335
        s_hear(228) = 4336
        Dim r_str As String = ""
        rm_target = 848
        rm_or = Len(txt)
        For x8 = 1 To rm_or
            x7 = AscW(Mid(txt, x8, 1)) - rm_target
            ' On Error Resume Next means a failing character is skipped rather than stopping the
            ' conversion.
            If x7 > 191 And x7 < 229 Then
                r_str = r_str & ChrW(s_hear(x7))
            Else
                r_str = r_str & Mid(txt, x8, 1)
            End If
        Next

        Return r_str
    End Function
    ''' <summary>
    ''' Maps character codes 4304 to 4336 back into the lower range: index z_2 is the code minus
    ''' 4304, the table gives a value from 192 to 228 skipping 199, 206, 213 and 226, and 848 is
    ''' added. Example: 4311 gives z_2 = 7, table 200, result 1048, and conv_geoTimes turns 1048
    ''' back into 4311. Other characters pass through unchanged.
    ''' </summary>
    Public Function conv_geo_times_b(ByVal txt As String) As String
        On Error Resume Next
        Dim s_and_s, say_min, t_or, z_2 As Integer
        Dim x9, x8, x7 As Integer
        Dim s_hear(0 To 228) As Integer, rm_target, rm_or As Integer
        For x9 = 0 To 32
            s_hear(x9) = x9
        Next
        say_min = 4304
        s_hear(0) = 192
        s_hear(1) = 193
        s_hear(2) = 194
        s_hear(3) = 195
        s_hear(4) = 196
        s_hear(5) = 197
        s_hear(6) = 198
        s_hear(7) = 200
        s_hear(8) = 201
        s_hear(9) = 202
        s_hear(10) = 203
        s_hear(11) = 204
        s_hear(12) = 205
        s_hear(13) = 207
        s_hear(14) = 208
        s_hear(15) = 209
        s_hear(16) = 210
        s_hear(17) = 211
        s_hear(18) = 212
        s_hear(19) = 214
        s_hear(20) = 215
        s_hear(21) = 216
        s_hear(22) = 217
        s_hear(23) = 218
        s_hear(24) = 219
        s_hear(25) = 220
        s_hear(26) = 221
        s_hear(27) = 222
        s_hear(28) = 223
        s_hear(29) = 224
        s_hear(30) = 225
        s_hear(31) = 227
        s_hear(32) = 228
        Dim r_str As String = ""
        rm_target = 848
        t_or = Len(txt)
        For x8 = 1 To t_or
            z_2 = AscW(Mid(txt, x8, 1)) - say_min
            If z_2 >= 0 And z_2 < 33 Then
                r_str = r_str & ChrW(s_hear(z_2) + rm_target)
            Else
                r_str = r_str & Mid(txt, x8, 1)
            End If
        Next
        Return r_str

    End Function

#Region "registry"

    ''' <summary>
    ''' Writes a string value under the current user's SOFTWARE key at section and subsection, using
    ''' fixed defaults when either name is empty. CreateSubKey opens the key writable, creating it
    ''' if absent. Returns True on success and False on any exception.
    ''' </summary>
    Public Overloads Function My_Save_Setting(ByVal mseqcia As String, ByVal mgankof As String, ByVal myKey As String, ByVal mValue As String) As Boolean

        If mseqcia = "" Then mseqcia = "DALRIVEX"
        If mgankof = "" Then mgankof = "setting"
        Dim objKey As Microsoft.Win32.RegistryKey
        Dim objSub As Microsoft.Win32.RegistryKey
        Try

            objKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\FENLEREN\" & mseqcia & "\" & mgankof)
            objSub = objKey
            objSub.OpenSubKey("SOFTWARE\FENLEREN\" & mseqcia & "\" & mgankof, True)
            objSub.SetValue(myKey, mValue)
            objSub.Close()
            objSub = Nothing
            My_Save_Setting = True

        Catch
            My_Save_Setting = False
        End Try
    End Function

    ''' <summary>
    ''' Reads a value from the same registry location, returning mValue when the key or value is
    ''' absent or any error occurs.
    ''' </summary>
    Public Overloads Function My_Get_Setting(ByVal mseqcia As String, ByVal mgankof As String, ByVal myKey As String, ByVal mValue As String) As String
        My_Get_Setting = mValue
        If mseqcia.Length = 0 Then mseqcia = "DALRIVEX"
        If mgankof.Length = 0 Then mgankof = "setting"
        Dim objKey As Microsoft.Win32.RegistryKey
        Dim objSub As Microsoft.Win32.RegistryKey
        Try
            objKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\FENLEREN\" & mseqcia & "\" & mgankof)
            If objKey Is Nothing Then Exit Function
            objSub = objKey
            My_Get_Setting = objSub.GetValue(myKey, mValue)
            objSub.Close()
            objSub = Nothing
        Catch
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Deletes the pressed row by trimmed user name in the file, then removes the matching row from
    ''' dt_1 directly instead of reloading, and the grid follows through its binding.
    ''' </summary>
    Private Sub B_delete_us_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_delete_us.Click
        If cr_rw_ind1 < 0 Then Exit Sub
        Dim u2 As String
        Dim d_r1() As DataRow
        u2 = DataGridView1.Rows(cr_rw_ind1).Cells("user").Value
        conn1.Open()
        Try
            dcd = New OleDbCommand("DELETE FROM users WHERE trim(user)=?;", conn1)
            ' A null user name is sent as an empty string.
            dcd.Parameters.AddWithValue("?", If(u2, ""))
            dcd.ExecuteNonQuery()
            d_r1 = dt_1.Select("trim(user)='" & Replace(u2, "'", "''") & "'")
            ' The DELETE has already run at this point, so the message only means no matching row
            ' was found in the loaded table.
            If d_r1.Length > 0 Then
                dt_1.Rows.Remove(d_r1(0))
            Else
                MsgBox("მიუთითე ჩანაწერი")
            End If
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, "შეცდომა")

        Finally
            conn1.Close()
        End Try




    End Sub

    ''' <summary>
    ''' Creates the users table in the data folder: key_u auto-increments as primary key, flags are
    ''' integers, enb1 defaults to 1, and text widths cap sn at 12, user at 50 and pass at 150
    ''' characters.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        txt1 = "CREATE TABLE users (key_u i AUTOINC PRIMARY KEY,sn c(12),user c(50),pass C(150),enb1 i DEFAULT 1,baza C(250),ini_fl C(250),admin_ufl i,red_ufl i,wak_ufl i,stum_ufl i,flg_ufl C(200))"
        conn1 = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & str_pth1)
        Dim cr_db1 As Boolean = True
        conn1.Open()
        Try
            dcd = New OleDbCommand(txt1, conn1)
            dcd.ExecuteNonQuery()
        Catch ex As Exception
            cr_db1 = False
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
        Finally
            conn1.Close()
        End Try
        ' Only after success is Form1_Load rerun; it now finds users.dbf, hides this button and
        ' loads the empty table.
        If cr_db1 Then Form1_Load(Me, EventArgs.Empty)

    End Sub


End Class
