' Moves one day's data from a handheld SQL Server Compact database into Visual FoxPro tables on
' the desktop. Button1 opens the .sdf, either copied off a connected device over RAPI through
' ref_m(1) or picked from disk, and loads its tables into ds_ppc. bt_shop_Click then writes that
' data out over three successive FoxPro connections: client records go to the server directory,
' waybill headers and lines go to the temp directory, and a last step reports success and ends the
' process. The class fields con_str1, dt_momcod1, dt_zedds1, dt_saq1, dt_saq_sia1 and gat_tar
' carry state between handlers, so Button1 must load successfully before bt_shop is enabled.
' Directory paths come from INI files that flags1 reads at load.
Imports OpenNETCF.Desktop.Communication
Imports System.Data.SqlServerCe
Imports System.Data.OleDb
Imports IniReader

Public Class PPC_E
    ''' <summary>
    ''' Set True only when ref_m finds exactly one database file on a connected device; ppk_vs1
    ''' reads it to decide whether device mode may be chosen.
    ''' </summary>
    Dim poc_conn1 As Boolean = True
    Dim ds_ppc As New DataSet
    ''' <summary>
    ''' Filled by Button1_Click from the device database; dt_momcod1 and dt_zedds1 get extra working
    ''' columns there, and bt_shop_Click fills those columns before writing anything to FoxPro.
    ''' </summary>
    Dim dt_sat1 As DataTable = Nothing, dt_momcod1 As DataTable = Nothing, dt_zedds1 As DataTable = Nothing
    ''' <summary>
    ''' dt_saq_sia1 is the server's product list, loaded in bt_shop_Click and searched row by row by
    ''' saq_kd_dzebna to turn a barcode into key_p.
    ''' </summary>
    Dim dt_saq1 As DataTable = Nothing, dt_saq_sia1 As DataTable = Nothing, dt_invent As DataTable = Nothing
    ''' <summary>
    ''' VFP_con is replaced for each phase of bt_shop_Click and points at either vfp_dir_srv or
    ''' vfp_dir_tmp; vfp_cmd always binds to whichever connection is current at that moment.
    ''' </summary>
    Dim VFP_con As OleDbConnection, vfp_dir_tmp As String, vfp_dir_srv As String
    Public cmdF As OleDbCommand = Nothing, drdF As OleDbDataReader = Nothing, dapF As OleDbDataAdapter = Nothing
    ''' <summary>
    ''' con_str1 is built either by ref_m(1) for the copied device file or by Button1_Click for a
    ''' file on disk, and Button1_Click opens it right after.
    ''' </summary>
    Dim conn As SqlCeConnection = Nothing, con_str1 As String

    Public CmdCe As SqlCeCommand = Nothing
    Public dRDce As SqlCeDataReader = Nothing
    Public dAPce As SqlCeDataAdapter = Nothing
    Dim txt_SQL As String = ""
    Dim dt1_fl3 As Boolean
    Dim rp1 As RAPI = Nothing
    ''' <summary>
    ''' Holds the temp copy path in device mode or the chosen file in PC mode; Button1_Click builds
    ''' the PC-mode connection string from T_PC.Text, not from this field.
    ''' </summary>
    Dim tmp_fl_nm1 As String = ""
    Dim fl_nm1 As String

    Dim vfp1_fl1 As Boolean
    ''' <summary>
    ''' Holds FoxPro DATE(y,m,d) source text that is pasted straight into INSERT statements; while
    ''' it is empty, bt_shop_Click refuses to run unless distributor mode is selected.
    ''' </summary>
    Dim gat_tar As String = ""
    Public ini As IniReader.Org.Mentalis.Files.IniReader
    Public fl_nm_ini As String

    ''' <summary>
    ''' Picks the INI file and reads the two FoxPro directories from it. Under the debugger a fixed
    ''' folder replaces the startup path, so both the INI lookup and the default data folders
    ''' resolve there.
    ''' </summary>
    Function flags1() As Boolean
        Dim dir1 As String = System.Windows.Forms.Application.StartupPath

        If System.Diagnostics.Debugger.IsAttached Then
            dir1 = "d:\distribucia"
        End If
        ini = New IniReader.Org.Mentalis.Files.IniReader(dir1 & "\main.ini")
        ' A positive raod value redirects to a second INI file. For example, cur_baza=2 and
        ' baza_2=shop makes fl_nm_ini equal to dir1\shop.ini, and every later read comes from that
        ' file.
        If ini.ReadInteger("baza", "raod", 0) > 0 Then
            fl_nm_ini = dir1 & "\" & ini.ReadString("baza", "baza_" & ini.ReadInteger("baza", "cur_baza", 1).ToString, "main") & ".ini"
            ini = New IniReader.Org.Mentalis.Files.IniReader(fl_nm_ini)
        Else
            fl_nm_ini = dir1 & "\" & "main.ini"
        End If

        ' DirSrv holds the client and product tables, and serv_tmp receives the waybill tables.
        ' When a key is missing, the defaults are the data and DataTemp subfolders of dir1.
        vfp_dir_srv = ini.ReadString("path", "DirSrv", dir1 & "\data")
        vfp_dir_tmp = ini.ReadString("path", "serv_tmp", dir1 & "\DataTemp")

    End Function

    ''' <summary>
    ''' Stores the import mode in the per-user registry so that PPC_E_Load can restore it; "No"
    ''' means rb_pris1 was selected.
    ''' </summary>
    Private Sub PPC_E_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If rb_pris1.Checked Then
            SaveSetting("FENLEREN_R_RS", "imp_tp", "distr", "No")
        Else
            SaveSetting("FENLEREN_R_RS", "imp_tp", "distr", "Yes")
        End If
    End Sub

    ''' <summary>
    ''' Order matters here: the INI paths must be read before the user can export, and ref_m(0) only
    ''' checks for a device without copying anything.
    ''' </summary>
    Private Sub PPC_E_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' String.Format in bt_shop_Click writes Double values such as PRICE and tanxa1 into SQL
        ' text using the current culture, so en-GB keeps the decimal point FoxPro expects.
        Application.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en-GB")
        flags1()
        ref_m(0)
        Dim s1 As String = GetSetting("FENLEREN_R_RS", "imp_tp", "distr", "Yes")
        ' Any stored value other than "No", including a missing one that defaults to "Yes",
        ' selects distributor mode.
        If GetSetting("FENLEREN_R_RS", "imp_tp", "distr", "Yes") = "No" Then
            rb_pris1.Checked = True
        Else
            rb_distr1.Checked = True
        End If
        ' Debug-only presets fill gat_tar, the distributor key and the file path so an export can
        ' start without user input.
        If System.Diagnostics.Debugger.IsAttached Then
            gat_tar = "DATE(" & dt1.Value.Year.ToString & "," & dt1.Value.Month.ToString & "," & dt1.Value.Day.ToString & ")"
            T_key_rl.Text = 2
            T_PC.Text = "D:\Pocket\distr.sdf"
        End If
    End Sub

    ''' <summary>
    ''' Turns text laid out like yyyy-MM-ddTHH:mm:ss into a FoxPro date(yyyy,MM,dd) call by cutting
    ''' fixed positions: characters 1-4, 6-7 and 9-10. Any other layout yields wrong pieces.
    ''' </summary>
    Private Function dt_to_vfp(ByVal dt1 As String) As String
        ' Blank input falls back to the current moment, so the result is today's date.
        If Len(dt1.Trim) = 0 Then
            dt1 = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss")
        End If
        Dim tx1 As String = "date("
        tx1 = tx1 & Mid(dt1, 1, 4) & "," & Mid(dt1, 6, 2) & "," & Mid(dt1, 9, 2) & ")"
        dt_to_vfp = tx1

    End Function

    ''' <summary>
    ''' Probes for a device over RAPI. With index2=1 it also copies the device database to a temp
    ''' file and sets con_str1; with 0 it only updates the status label and poc_conn1.
    ''' </summary>
    Private Sub ref_m(ByVal index2 As Integer)
        Dim s1 As String
        ' poc_conn1 is cleared first, so any early return, a missing device, or a file count other
        ' than one leaves device mode unavailable.
        poc_conn1 = False
        rp1 = New RAPI
        If rp1.DevicePresent Then
            L_ppk.Text = "მოწყობილობა კავშირზეა"
            Dim dyn_fl As FileList
            Dim CEKey As CERegistryKey
            rp1.Connect()
            Try

                If rp1.Connected Then
                    Try
                        ' The device's registry value db_fl_nm1 supplies the path or pattern given
                        ' to EnumFiles and also the source path for the copy.
                        CEKey = CERegistry.CurrentUser.OpenSubKey("RsGe")
                        s1 = CEKey.GetValue("db_fl_nm1")
                        CEKey.Close()
                        CEKey = Nothing

                        dyn_fl = rp1.EnumFiles(s1)
                        ' Exactly one match is required. With several matches or none, the label
                        ' shows a message and poc_conn1 stays False.
                        If dyn_fl.Count = 1 Then
                            If index2 = 1 Then
                                fl_nm1 = dyn_fl.Item(0).FileName
                                L_ppk.Text &= " (" & fl_nm1 & ")"
                                R_pock.Checked = True
                                ' The copy always goes to tmp.sdf in the user temp folder; the
                                ' True argument overwrites the previous export's copy.
                                tmp_fl_nm1 = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "tmp.sdf")
                                rp1.CopyFileFromDevice(tmp_fl_nm1, s1, True)
                                ' The encrypted, exclusive settings match the PC-mode string in
                                ' Button1_Click, so both sources are opened the same way.
                                con_str1 = "Data Source=" & tmp_fl_nm1 & "; Encrypt Database=True;File Mode=Exclusive;Persist Security Info=False;"
                            End If
                            poc_conn1 = True
                        ElseIf dyn_fl.Count > 1 Then
                            L_ppk.Text &= " (პოკეტში რამდენიმე ბაზაა. დატოვეთ მხოლოდ ერთი)"
                        Else
                            L_ppk.Text &= " (პოკეტში მონააცემთა ბაზა ვერ მოინახა)"
                        End If
                    Catch ex3 As Exception
                        MsgBox("ბაზა პოკეტში ვერ მოინახა")
                        Exit Sub
                    End Try
                End If
            Catch ex2 As Exception
                MsgBox(ex2.Message & "" & vbNewLine & ex2.StackTrace)
                Exit Sub
            Finally
                rp1.Disconnect()
            End Try

        Else
            L_ppk.Text = "მოწყობილობა მიერთებული არ არის"
        End If

        rp1 = Nothing
        ppk_vs1()
    End Sub

    ''' <summary>
    ''' Keeps the source radio buttons consistent. Without a device, it forces PC mode. Whichever
    ''' source is checked has its input enabled and the other one's disabled.
    ''' </summary>
    Private Sub ppk_vs1()
        If poc_conn1 Then
            R_pock.Enabled = True
        Else
            R_pock.Enabled = False
            R_pc.Checked = True
        End If
        If R_pock.Checked Then
            L_ppk.Enabled = True
            T_PC.Enabled = False
        Else
            L_ppk.Enabled = False
            T_PC.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Builds the same FoxPro date(y,m,d) text as dt_to_vfp, but from a Date value and without zero
    ''' padding.
    ''' </summary>
    Private Function dt_st1(ByVal dt1 As Date) As String
        Dim tx1 As String = "date("
        tx1 = tx1 & dt1.Year & "," & dt1.Month & "," & dt1.Day & ")"
        dt_st1 = tx1
    End Function

    Private Sub Bt_ppk_ref_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_ppk_ref.Click
        ref_m(0)

    End Sub
    ''' <summary>
    ''' Saves the mode the same way FormClosed does, then End stops the process at once.
    ''' </summary>
    Private Sub bt_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_cancel.Click
        If rb_pris1.Checked Then
            SaveSetting("FENLEREN_R_RS", "imp_tp", "distr", "No")
        Else
            SaveSetting("FENLEREN_R_RS", "imp_tp", "distr", "Yes")
        End If
        End
    End Sub

    ''' <summary>
    ''' The chosen path goes into T_PC.Text, which Button1_Click reads. Cancelling the dialog clears
    ''' both the box and tmp_fl_nm1.
    ''' </summary>
    Private Sub Bt_PC_BD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_PC_BD.Click
        Dim op As New OpenFileDialog
        op.Filter = "ბაზა|*.sdf"
        op.InitialDirectory = GetSetting("FENLEREN_RS", "imp", "cur_bac_dir", System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        op.FilterIndex = 1
        op.RestoreDirectory = True
        op.Multiselect = False
        If op.ShowDialog() = Windows.Forms.DialogResult.OK Then
            T_PC.Text = op.FileName
            tmp_fl_nm1 = op.FileName
        Else
            tmp_fl_nm1 = ""
            T_PC.Text = ""
        End If

        op = Nothing
    End Sub

    ''' <summary>
    ''' Loads the device data in a fixed order. The mtavari header row sets the mode, date and
    ''' distributor key. Then klients joined with zd_ids, zd_ids itself, gzis lines and inventari
    ''' rows are loaded, and the first four are bound to grids.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim good1 As Boolean = False
            If R_pock.Checked Then
                ' ref_m(1) re-checks the device and copies its database before this handler opens
                ' it, so every load reads a fresh copy.
                ref_m(1)
                If poc_conn1 Then
                    good1 = poc_conn1
                Else
                    MsgBox("პოკეტი კავშირზე არ არის")
                    Exit Sub
                End If
            Else
                If Len(Trim(T_PC.Text)) > 0 Then
                    con_str1 = "Data Source=" & Trim(T_PC.Text) & ";Encrypt Database=True;File Mode=Exclusive;Persist Security Info=False;"
                    good1 = True
                Else
                    MsgBox("მიუთითე ბაზა")
                    Exit Sub
                End If
            End If

            If good1 Then

            End If
            ' Uses a fresh DataSet on each load. Filling the old one would append duplicate rows,
            ' and Columns.Add would throw on column names that already exist.
            ds_ppc = New DataSet
            conn = New SqlCeConnection(con_str1)
            conn.Open()
            Try
                txt_SQL = "SELECT zd_id,zd_nom,date,key_rl,name_rl,real_tp,car_nom1,car_nom2,drv1_sn,drv2_sn " &
                        "FROM mtavari"
                dAPce = New System.Data.SqlServerCe.SqlCeDataAdapter(txt_SQL, conn)
                dAPce.Fill(ds_ppc, "satr_id88")
                dt_sat1 = ds_ppc.Tables("satr_id88")
                ' Only the first mtavari row is read. If the table is empty, this line throws, and
                ' the catch below disables bt_shop.
                Dim im1 As Integer = dt_sat1(0)("real_tp")
                ' real_tp 0 selects mode rb_pris1; any other value selects distributor mode.
                If im1 = 0 Then
                    rb_pris1.Checked = True
                Else
                    rb_distr1.Checked = True
                End If
                Dim dmx99 As Date = dt_sat1(0)("date")
                ' Assigning dt1.Value raises ValueChanged only when the date actually changes, and
                ' that handler rebuilds gat_tar.
                dt1.Value = dmx99
                T_key_rl.Text = dt_sat1(0)("key_rl")

                txt_SQL = "SELECT DISTINCT a.key_m,a.key_kl,a.name_m,a.name_kl,a.misam,a.mobile,a.tel2 " &
        "FROM klients a inner join zd_ids b on a.key_m=b.key_m"
                dAPce = New System.Data.SqlServerCe.SqlCeDataAdapter(txt_SQL, conn)
                dAPce.Fill(ds_ppc, "momcod88")
                dt_momcod1 = ds_ppc.Tables("momcod88")
                ' Working columns for bt_shop_Click: new_rcrd and new_kl mark records missing on
                ' the server, moc_dl1 and kl_dl1 mark deleted ones, and key_m2 holds the
                ' server-side client key.
                dt_momcod1.Columns.Add("new_rcrd", Type.GetType("System.Boolean"))
                dt_momcod1.Columns.Add("new_kl", Type.GetType("System.Boolean"))
                dt_momcod1.Columns.Add("moc_dl1", Type.GetType("System.Boolean"))
                dt_momcod1.Columns.Add("kl_dl1", Type.GetType("System.Boolean"))
                dt_momcod1.Columns.Add("key_m2", Type.GetType("System.Int32"))

                Dim drw77 As DataRow
                For Each drw77 In dt_momcod1.Rows
                    drw77.Item("new_kl") = False
                    drw77.Item("moc_dl1") = False
                    drw77.Item("kl_dl1") = False
                    ' key_m2 starts as the device key. bt_shop_Click replaces it for clients that
                    ' receive a new server key.
                    drw77.Item("key_m2") = drw77.Item("key_m")
                Next

                txt_SQL = "SELECT ID,WAYBILL_NUMBER,BUYER_TIN,FULL_AMOUNT,COMMENT,STATUS" & _
                ",key_m,tanxa,date,zd_type,key_dg FROM zd_ids"

                dAPce = New System.Data.SqlServerCe.SqlCeDataAdapter(txt_SQL, conn)
                dAPce.Fill(ds_ppc, "zedds88")
                dt_zedds1 = ds_ppc.Tables("zedds88")
                ' key_m2 in dt_zedds1 carries each waybill's client key into the header insert;
                ' key_zd receives the header key assigned during export.
                dt_zedds1.Columns.Add("key_m2", Type.GetType("System.Int32"))
                dt_zedds1.Columns.Add("key_zd", Type.GetType("System.Int32"))

                For Each drw77 In dt_zedds1.Rows
                    drw77.Item("key_m2") = drw77.Item("key_m")
                Next
                ' Rows with id 0 are excluded. Lines are matched to headers later through zd_id
                ' equal to the header ID.
                txt_SQL = "SELECT id,name_pj,zd_id,BAR_CODE,QUANTITY,UNIT_ID,UNIT_TXT,W_NAME,PRICE,AMOUNT,VAT_TYPE FROM gzis where id<>0"
                dAPce = New System.Data.SqlServerCe.SqlCeDataAdapter(txt_SQL, conn)
                dAPce.Fill(ds_ppc, "saqon88")
                dt_saq1 = ds_ppc.Tables("saqon88")
                dt_saq1.Columns.Add("key_zd", Type.GetType("System.Int32"))

                ' Turning off automatic columns makes the grids show only their designer-defined
                ' columns, not the extra working columns.
                Dgw_zed.AutoGenerateColumns = False
                Dgw_saq.AutoGenerateColumns = False
                Dgw_shops.AutoGenerateColumns = False
                Dgw_zed.DataSource = dt_zedds1
                Dgw_saq.DataSource = dt_saq1
                Dgw_shops.DataSource = dt_momcod1

                If dt_sat1.Rows.Count > 0 Then
                    Text = Text & " " & dt_sat1.Rows(0).Item("zd_nom")
                End If
                ' The inventory rows are only shown in DGV_inv1; the export does not read them.
                txt_SQL = "SELECT a.key_inv,a.key_m,b.name_m,b.key_kl,misam,a.key_tp,a.name,a.inv_marka,a.inv_nom" & _
                ",a.shen,a.key_st,a.raod FROM inventari a inner join klients b on a.key_m=b.key_m where a.red1>0"
                dAPce = New System.Data.SqlServerCe.SqlCeDataAdapter(txt_SQL, conn)
                dAPce.Fill(ds_ppc, "inventari8")
                dt_invent = ds_ppc.Tables("inventari8")
                DGV_inv1.AutoGenerateColumns = False
                DGV_inv1.DataSource = dt_invent

            Catch ex2 As Exception
                MsgBox(ex2.Message & "" & vbNewLine & ex2.StackTrace)
                bt_shop.Enabled = False
                Exit Sub
            Finally
                ' The SQL CE connection is closed whatever the outcome. That matters in exclusive
                ' file mode, which would otherwise lock the .sdf.
                conn.Close()
            End Try
            ' bt_shop is enabled only after every load step succeeds, so bt_shop_Click can assume
            ' all the tables are filled.
            bt_shop.Enabled = True

        Catch ex3 As Exception
            MsgBox(ex3.Message & "" & vbNewLine & ex3.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the export in three phases over separate FoxPro connections. Phase one matches device
    ''' clients to server records, gives new ones keys and writes momcod and klients rows. Phase two
    ''' writes waybill headers and lines to the temp tables. Phase three reports success and ends
    ''' the process.
    ''' </summary>
    Private Sub bt_shop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_shop.Click
        'copy marketebi vfp

        Dim good1 As Boolean = False
        Dim key_m_mx1 As Integer = 0, key_m_mx2 As Integer = 0
        Dim key_rl1 As Integer = 0
        Try
            ' Text that does not convert leaves key_rl1 at 0, and the check below then rejects the
            ' export.
            key_rl1 = T_key_rl.Text
        Catch ex As Exception
        End Try
        ' A distributor key is required. Mode rb_pris1 also needs a chosen date in gat_tar,
        ' because distributor mode takes its dates from each waybill instead.
        If key_rl1 > 0 And (Len(gat_tar) > 0 Or rb_distr1.Checked) Then
            VFP_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp_dir_srv)
            VFP_con.Open()
            Try
                ' With DELETED OFF, the max queries below also count deleted records, so new keys
                ' do not repeat a deleted record's key.
                cmdF = New OleDbCommand("SET DELETED OFF", VFP_con)
                cmdF.ExecuteNonQuery()
                ' With NULL OFF, columns left out of the INSERT statements get FoxPro empty values
                ' instead of NULL.
                cmdF = New OleDbCommand("SET NULL OFF", VFP_con)
                cmdF.ExecuteNonQuery()
                ' Each distributor owns a block of 10000 client keys. For example, key_rl1=2
                ' searches 20000-29999.
                cmdF = New OleDbCommand(String.Format("Select max(key_m) k_m_mx1 FROM momcod where betw(key_m,{0}*10000,{0}*10000+9999)", key_rl1), VFP_con)
                drdF = cmdF.ExecuteReader
                If drdF.HasRows Then
                    drdF.Read()
                    If Not IsDBNull(drdF.Item("k_m_mx1")) Then
                        key_m_mx1 = drdF.Item("k_m_mx1")
                    End If
                End If
                drdF.Close()
                drdF.Dispose()
                ' The block's floor is its base plus 10. For key_rl1=2, a block maximum that is
                ' missing or below 20010 becomes 20010.
                If key_m_mx1 < key_rl1 * 10000 + 10 Then
                    key_m_mx1 = key_rl1 * 10000 + 10
                End If

                ' The overall maximum is the fallback source of keys when the distributor's block
                ' cannot be used.
                cmdF = New OleDbCommand("Select max(key_m) k_m_mx1 FROM momcod", VFP_con)
                drdF = cmdF.ExecuteReader
                If drdF.HasRows Then
                    drdF.Read()
                    If Not IsDBNull(drdF.Item("k_m_mx1")) Then
                        key_m_mx2 = drdF.Item("k_m_mx1")
                    End If
                End If
                drdF.Close()
                drdF.Dispose()

                ' DELETED is switched back on, so the product list and the lookups that follow
                ' leave out deleted records.
                cmdF = New OleDbCommand("SET DELETED ON", VFP_con)
                cmdF.ExecuteNonQuery()

                dapF = New OleDbDataAdapter("SELECT key_p,bar_kod,deleted() dl1 FROM produqti", VFP_con)

                dapF.Fill(ds_ppc, "produqti")
                dt_saq_sia1 = ds_ppc.Tables("produqti")

                Dim drw99 As DataRow

                ' Classifies each device client. If no momcod row matches both key_m and the
                ' trimmed key_kl, the client gets new_rcrd; such rows are then checked against
                ' klients to set new_kl.
                For Each drw99 In dt_momcod1.Rows
                    ' Only key_m is formatted into the text. key_kl is passed as the positional ?
                    ' parameter, and allt trims both sides before comparing.
                    txt_SQL = String.Format("Select key_m,key_kl,deleted() dl1 FROM momcod where key_m={0} and allt(key_kl)==allt(?)", drw99.Item("key_m"))
                    cmdF = vfp_cmd(txt_SQL, Convert.ToString(drw99.Item("key_kl")))
                    drdF = cmdF.ExecuteReader
                    drw99.Item("moc_dl1") = False
                    If drdF.HasRows Then
                        drdF.Read()
                        drw99.Item("new_rcrd") = False
                        If drdF.Item("dl1") Then
                            drw99.Item("moc_dl1") = False
                            drw99.Item("new_rcrd") = True
                        End If
                    Else
                        drw99.Item("new_rcrd") = True
                    End If
                    drdF.Close()
                    drdF.Dispose()
                    If drw99.Item("new_rcrd") Then
                        txt_SQL = "Select key_kl,deleted() dl1 FROM klients where allt(key_kl)==allt(?)"
                        cmdF = vfp_cmd(txt_SQL, Convert.ToString(drw99.Item("key_kl")))
                        drdF = cmdF.ExecuteReader
                        drw99.Item("kl_dl1") = False
                        If drdF.HasRows Then
                            drdF.Read()
                            drw99.Item("new_kl") = False
                            If drdF.Item("dl1") Then
                                drw99.Item("kl_dl1") = True
                            End If
                        Else
                            drw99.Item("new_kl") = True
                        End If
                        drdF.Close()
                        drdF.Dispose()
                    End If
                    ' key_m2 is cleared here so that only the allocation loop below decides it for
                    ' each row.
                    drw99.Item("key_m2") = 0
                Next

                ' Hands out server keys to new clients in row order. For key_rl1=2, a block
                ' maximum of 20015 gives 20016, 20017 and so on. A maximum equal to the floor
                ' 20010, or one that reaches 29999, fails the test. Once q_m_good is False, every
                ' later row takes the next value after the overall maximum.
                Dim k_m_mx5 As Integer = 0, q_m_good As Boolean = True
                For Each drw99 In dt_momcod1.Rows
                    If drw99.Item("new_rcrd") Then
                        If q_m_good And key_m_mx1 > key_rl1 * 10000 + 10 And key_m_mx1 < key_rl1 * 10000 + 9999 Then
                            key_m_mx1 = key_m_mx1 + 1
                            k_m_mx5 = key_m_mx1
                        Else
                            q_m_good = False
                            key_m_mx2 = key_m_mx2 + 1
                            k_m_mx5 = key_m_mx2
                        End If
                        drw99.Item("key_m2") = k_m_mx5
                        ' Every waybill belonging to the renumbered client gets the same new key,
                        ' so its header is written against the server record.
                        For Each drr2 As DataRow In dt_zedds1.Rows
                            If drr2.Item("key_m") = drw99.Item("key_m") Then
                                drr2.Item("key_m2") = k_m_mx5
                            End If

                        Next
                    Else
                        ' Existing clients keep their device key on the server.
                        drw99.Item("key_m2") = drw99.Item("key_m")
                    End If
                Next
                Dim tel2 As String = ""


                Dim mobile As String = ""
                Dim name_m As String = ""
                Dim name_kl As String = ""
                Dim prm1 As Object()

                For Each drw99 In dt_momcod1.Rows

                    ' Trim on a DBNull value throws, so each optional field falls back to an empty
                    ' string, one field at a time.
                    Try
                        tel2 = Trim(drw99.Item("tel2"))
                    Catch ex As Exception
                        tel2 = ""
                    End Try

                    Try
                        mobile = Trim(drw99.Item("mobile"))
                    Catch ex As Exception
                        mobile = ""
                    End Try

                    Try
                        ' Names and addresses go through conv_geoTimes so the characters are
                        ' recoded before they are stored in FoxPro.
                        name_m = conv_geoTimes(drw99.Item("name_m"))
                    Catch ex As Exception
                        name_m = ""
                    End Try
                    Try
                        name_kl = conv_geoTimes(drw99.Item("name_kl"))
                    Catch ex As Exception
                        name_kl = ""
                    End Try
                    ' New clients are inserted with their allocated key_m2 and a fixed kat1 of 53.
                    ' Existing ones get their name, address and phone numbers updated, and their
                    ' key_kl is left unchanged.
                    If drw99.Item("new_rcrd") Then
                        txt_SQL = String.Format("INSERT INTO momcod (key_m,name,misam,saxltel,mobtel,key_kl,kat1)" & _
                                                " VALUES({0},?,?,?,?,?,53)", drw99.Item("key_m2"))
                        prm1 = New Object() {name_m, conv_geoTimes(drw99.Item("misam")), tel2, mobile, Trim(drw99.Item("key_kl"))}
                    Else
                        txt_SQL = String.Format("UPDATE momcod SET name=?,misam=?,saxltel=?,mobtel=? where key_m={0} ", drw99.Item("key_m"))
                        prm1 = New Object() {name_m, conv_geoTimes(drw99.Item("misam")), tel2, mobile}
                        If drw99.Item("moc_dl1") Then
                            txt_SQL = String.Format("RECAL FOR key_m={0} IN momcod", drw99.Item("key_m"))
                            prm1 = New Object() {}
                            cmdF = New OleDbCommand(txt_SQL, VFP_con)
                            cmdF.ExecuteNonQuery()
                        Else
                        End If
                    End If
                    ' The ? markers are bound by position, so the order of prm1 must follow the
                    ' order of the ? markers in txt_SQL.
                    cmdF = vfp_cmd(txt_SQL, prm1)
                    cmdF.ExecuteNonQuery()
                    ' A klients row is added only when key_kl was not found at all. A deleted
                    ' match is recalled instead of being duplicated.
                    If drw99.Item("new_kl") Then
                        txt_SQL = "INSERT INTO klients (key_kl,name)" & _
                        " VALUES(?,?)"
                        cmdF = vfp_cmd(txt_SQL, Trim(drw99.Item("key_kl")), name_kl)
                        cmdF.ExecuteNonQuery()
                    Else
                        If drw99.Item("kl_dl1") Then
                            txt_SQL = "RECAL FOR allt(key_kl)==? IN klients"
                            cmdF = vfp_cmd(txt_SQL, Trim(drw99.Item("key_kl")))
                            cmdF.ExecuteNonQuery()
                        End If
                    End If
                Next
                ' good1 is set only when the whole client phase completes; phase two runs only if
                ' it is True.
                good1 = True

            Catch ex2 As Exception
                MsgBox(ex2.Message & "" & vbNewLine & ex2.StackTrace)
                good1 = False
            Finally
                VFP_con.Close()
            End Try
            ' The two counters are reused in phase two for the waybill header keys (key_zd) and
            ' line keys (key_chq).
            key_m_mx1 = 0
            key_m_mx2 = 0

            Dim vfp_tab_nm As String, vfp_tab_nm1 As String

            If good1 Then
                VFP_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp_dir_tmp)
                VFP_con.Open()
                ' The mode picks which pair of temp tables receives the header and line rows.
                vfp_tab_nm = IIf(rb_pris1.Checked, "synotec_sk", "synotec_t")
                vfp_tab_nm1 = IIf(rb_pris1.Checked, "qseli_sk", "qseli_t")
                Try
                    '================================
                    cmdF = New OleDbCommand("SET NULL OFF", VFP_con)
                    cmdF.ExecuteNonQuery()
                    ' Header keys continue from the larger maximum found in the header table and
                    ' the line table, so each new key_zd is above every key already in either one.
                    txt_SQL = String.Format("SELECT max(key_zd) key_zd1 From {0}", vfp_tab_nm)
                    cmdF = New OleDbCommand(txt_SQL, VFP_con)
                    drdF = cmdF.ExecuteReader
                    If drdF.HasRows Then
                        drdF.Read()
                        If Not IsDBNull(drdF.Item("key_zd1")) Then
                            key_m_mx1 = drdF.Item("key_zd1")
                        End If
                    End If
                    drdF.Close()
                    drdF.Dispose()
                    txt_SQL = String.Format("SELECT max(key_zd) key_zd1 From {0}", vfp_tab_nm1)
                    cmdF = New OleDbCommand(txt_SQL, VFP_con)
                    drdF = cmdF.ExecuteReader
                    If drdF.HasRows Then
                        drdF.Read()
                        If Not IsDBNull(drdF.Item("key_zd1")) Then
                            key_m_mx1 = IIf(drdF.Item("key_zd1") > key_m_mx1, drdF.Item("key_zd1"), key_m_mx1)
                        End If
                    End If
                    drdF.Close()
                    drdF.Dispose()
                    ' Line keys continue from the largest key_chq already in the line table.
                    txt_SQL = String.Format("SELECT max(key_chq) key_chq1 From {0}", vfp_tab_nm1)
                    cmdF = New OleDbCommand(txt_SQL, VFP_con)
                    drdF = cmdF.ExecuteReader
                    If drdF.HasRows Then
                        drdF.Read()
                        If Not IsDBNull(drdF.Item("key_chq1")) Then
                            key_m_mx2 = drdF.Item("key_chq1")
                        End If
                    End If
                    drdF.Close()
                    drdF.Dispose()
                    '================================
                    Dim drw99 As DataRow
                    Dim key_chq_i As Integer = 0, tanxa1 As Double, key_chq_i2 As Integer
                    Dim key_m1 As Integer
                    Dim gat_tar_new As Date
                    ' Each waybill takes the next key_zd, even when its STATUS is negative and
                    ' nothing gets written for it.
                    For Each drw99 In dt_zedds1.Rows
                        key_m_mx1 = key_m_mx1 + 1
                        drw99.Item("key_zd") = key_m_mx1
                        For Each drr2 As DataRow In dt_saq1.Rows
                            ' Lines join headers through zd_id equal to the header ID. Each
                            ' matching line gets the header's key_zd, and writes happen only for
                            ' headers with STATUS of zero or more.
                            If drr2.Item("zd_id") = drw99.Item("ID") Then
                                drr2.Item("key_zd") = key_m_mx1
                                If drw99.Item("STATUS") >= 0 Then
                                    key_m_mx2 = key_m_mx2 + 1
                                    ' A key of 0 means the barcode is not in the server product
                                    ' list.
                                    key_chq_i2 = saq_kd_dzebna(Trim(drr2.Item("BAR_CODE")))
                                    If key_chq_i2 > 0 Then
                                        ' Values are formatted into the SQL text under the en-GB
                                        ' culture set at load. The line's device id goes into
                                        ' rsge.
                                        txt_SQL = String.Format("insert into {0} (key_chq,key_zd,key_p,raod,prise2,tanxa_2,rsge) " & _
                                        "values ({1},{2},{3},{4},{5},{6},{7})", vfp_tab_nm1, key_m_mx2, key_m_mx1, key_chq_i2, drr2.Item("QUANTITY"), drr2.Item("PRICE"), drr2.Item("AMOUNT"), drr2.Item("Id"))
                                        cmdF = New OleDbCommand(txt_SQL, VFP_con)
                                        cmdF.ExecuteNonQuery()
                                    Else
                                        ' The jump leaves the Try, so Finally still closes the
                                        ' connection. Rows written before this point stay in the
                                        ' temp tables, and the message at the label asks the user
                                        ' to clear them.
                                        GoTo saq_sach_cdom
                                    End If
                                End If
                            End If
                        Next
                        If drw99.Item("STATUS") >= 0 Then
                            ' The device waybill ID is stored in rsge when it is positive;
                            ' otherwise 0 is stored.
                            key_chq_i = IIf(drw99.Item("ID") > 0, drw99.Item("ID"), 0)
                            key_m1 = 0
                            tanxa1 = 0
                            ' In distributor mode each header uses its own waybill date, or the
                            ' picker date if that date cannot be read. Otherwise the date chosen
                            ' for the whole export is used.
                            If rb_distr1.Checked Then
                                Try
                                    gat_tar_new = drw99.Item("date")
                                Catch ex As Exception
                                    gat_tar_new = dt1.Value
                                End Try
                                gat_tar = dt_to_vfp(gat_tar_new.ToString("yyyy-MM-ddTHH:mm:ss"))
                            End If
                            ' WAYBILL_NUMBER is bound as the single ? parameter. The other values,
                            ' including the gat_tar date expression, are formatted into the text.
                            txt_SQL = String.Format("insert into {0} (key_zd,date,oper,key_gm,key_mk,synotec_nom,rsge,stat_rs,key_dg) " & _
                            "values ({1},{2},1,{3},{4},?,{5},{6},{7})", vfp_tab_nm, key_m_mx1, gat_tar, key_rl1, drw99.Item("key_m2"), key_chq_i, drw99.Item("STATUS"), drw99.Item("key_dg"))
                            cmdF = vfp_cmd(txt_SQL, Convert.ToString(drw99.Item("WAYBILL_NUMBER")))
                            cmdF.ExecuteNonQuery()
                            ' An amount parsed from the comment adds one more line carrying only
                            ' tanxa, with the next key_chq.
                            txt_to_val(Convert.ToString(drw99.Item("COMMENT")), key_m1, tanxa1)
                            If tanxa1 <> 0 Then
                                key_m_mx2 = key_m_mx2 + 1
                                txt_SQL = String.Format("insert into {0} (key_chq,key_zd,tanxa) " & _
                                "values ({1},{2},{3})", vfp_tab_nm1, key_m_mx2, key_m_mx1, tanxa1)
                                cmdF = New OleDbCommand(txt_SQL, VFP_con)
                                cmdF.ExecuteNonQuery()
                            End If
                        End If
                    Next
                    good1 = True
                Catch ex2 As Exception
                    MsgBox(ex2.Message & "" & vbNewLine & ex2.StackTrace)
                    good1 = False
                Finally
                    VFP_con.Close()
                End Try

            End If

            ' Phase three opens the server directory once more. On success, the fields are
            ' cleared, a completion message is shown, and End stops the process; on failure the
            ' form stays open.
            VFP_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp_dir_srv)
            VFP_con.Open()
            Try
                If good1 Then
                    gat_tar = ""
                    T_key_rl.Text = 0
                    MsgBox("გადაცემა დასრულდა")
                    End
                End If
                good1 = True

            Catch ex2 As Exception
                MsgBox(ex2.Message & "" & vbNewLine & ex2.StackTrace)
                good1 = False
            Finally
                VFP_con.Close()
            End Try
        Else
            ' Reached when key_rl1 is not positive, or when mode rb_pris1 has no date chosen.
            MsgBox("მიუთითე დისტრიბუტორი ან თარიღი")

        End If
        ' Stops normal flow here so that only the GoTo in phase two reaches the error message
        ' below.
        Exit Sub
saq_sach_cdom:

        MsgBox("მონაცემთა გადაცემისას დაშვებულია შეცდომა (საქონლის სიაში ნახულია საქონელი შტრიხკოდის გარეშე). გაასუფთავეთ შუალედური მონაცემები")
    End Sub
    ''' <summary>
    ''' Compares the trimmed barcode with each trimmed bar_kod and returns the first matching key_p,
    ''' or 0 when nothing matches. dt_saq_sia1 must already be filled by phase one.
    ''' </summary>
    Private Function saq_kd_dzebna(ByRef b_kd1 As String) As Integer
        saq_kd_dzebna = 0
        Dim drw99 As DataRow
        For Each drw99 In dt_saq_sia1.Rows
            If b_kd1.Trim = Trim(drw99.Item("bar_kod")) Then
                saq_kd_dzebna = drw99.Item("key_p")
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Adds one unnamed parameter for each value, in order. The OleDb provider binds parameters by
    ''' position, so the values must follow the order of the ? markers in sql.
    ''' </summary>
    Private Function vfp_cmd(ByVal sql As String, ByVal ParamArray vals() As Object) As OleDbCommand
        Dim cmd As New OleDbCommand(sql, VFP_con)
        For Each v As Object In vals
            cmd.Parameters.AddWithValue("?", v)
        Next
        Return cmd
    End Function

    Private Sub bt_gadac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Pulls an amount and a key out of a comment. The amount is read from character 5 up to the
    ''' second tag, or to the end of the text if that tag is missing. The key is the text after the
    ''' three-character tag. Empty text returns False with both outputs 0.
    ''' </summary>
    Function txt_to_val(ByVal txt1 As String, ByRef key_m1 As Integer, ByRef tanxa1 As Double) As Boolean
        key_m1 = 0
        Dim i11 As Integer = 0, i12 As Integer = 0
        tanxa1 = 0
        If Len(txt1) > 0 Then
            i11 = InStr(txt1, "გად:")
            i12 = InStr(txt1, ",ობ:")
            If i11 > 0 Then
                If i12 > 0 Then
                    ' Reading always starts at character 5, so the four-character tag must open
                    ' the comment. For example, with the second tag at position 9, characters 5 to
                    ' 8 are converted to the amount.
                    tanxa1 = Mid(txt1, 5, i12 - 5)
                Else
                    tanxa1 = Mid(txt1, 5)
                End If
            End If
            i11 = InStr(txt1, "ობ:")
            If i11 > 0 Then
                ' Text after the tag that does not convert to an integer throws, and the exception
                ' travels up to the caller's Try.
                key_m1 = Mid(txt1, i11 + 3)
            End If
            txt_to_val = True
        Else
            txt_to_val = False
        End If

    End Function
    ''' <summary>
    ''' Recodes characters one at a time. A character with code 4304+n, where n is 0 to 32, becomes
    ''' ChrW(kods(n)+848); every other character is copied unchanged.
    ''' </summary>
    Function conv_geoTimes(ByVal txt As String) As String
        ' With On Error Resume Next, a failing step is skipped instead of raising an error, so the
        ' function still returns whatever it has built so far.
        On Error Resume Next
        Dim kods(228) As Integer
        Dim i3 As Integer, i4 As Integer
        For i3 = 0 To 32
            kods(i3) = i3
        Next i3
        Dim txt2 As String
        Dim insIndex As Integer
        insIndex = 4304
        kods(0) = 192
        kods(1) = 193
        kods(2) = 194
        kods(3) = 195
        kods(4) = 196
        kods(5) = 197
        kods(6) = 198
        kods(7) = 200
        kods(8) = 201
        kods(9) = 202
        kods(10) = 203
        kods(11) = 204
        kods(12) = 205
        kods(13) = 207
        kods(14) = 208
        kods(15) = 209
        kods(16) = 210
        kods(17) = 211
        kods(18) = 212
        kods(19) = 214
        kods(20) = 215
        kods(21) = 216
        kods(22) = 217
        kods(23) = 218
        kods(24) = 219
        kods(25) = 220
        kods(26) = 221
        kods(27) = 222
        kods(28) = 223
        kods(29) = 224
        kods(30) = 225
        kods(31) = 227
        kods(32) = 228
        txt2 = ""
        Dim kod_dif As Integer = 848
        Dim len1, i1 As Integer
        len1 = Len(txt)
        For i1 = 1 To len1
            ' Subtracting insIndex moves the 33-character range onto indexes 0 to 32 of kods.
            ' Anything outside that range fails the bounds test and is copied as it is.
            i4 = AscW(Mid(txt, i1, 1)) - insIndex
            If i4 >= 0 And i4 < 33 Then
                txt2 = txt2 & ChrW(kods(i4) + kod_dif)
            Else
                txt2 = txt2 & Mid(txt, i1, 1)
            End If
        Next i1
        Return txt2

    End Function

    ''' <summary>
    ''' Keeps gat_tar in step with the picker. Building it unpadded gives FoxPro source text such as
    ''' DATE(y,m,d).
    ''' </summary>
    Private Sub dt1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dt1.ValueChanged
        gat_tar = "DATE(" & dt1.Value.Year.ToString & "," & dt1.Value.Month.ToString & "," & dt1.Value.Day.ToString & ")"
    End Sub

    Private Sub SplitContainer1_Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel1.Paint

    End Sub

    Private Sub Dgw_zed_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dgw_zed.CellContentClick

    End Sub

    ''' <summary>
    ''' The browse button works only in PC mode, matching how ppk_vs1 enables T_PC.
    ''' </summary>
    Private Sub R_pc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles R_pc.CheckedChanged
        Bt_PC_BD.Enabled = R_pc.Checked

    End Sub

    Private Sub rb_distr1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_distr1.CheckedChanged

    End Sub

    Private Sub rb_pris1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_pris1.CheckedChanged

    End Sub
End Class
