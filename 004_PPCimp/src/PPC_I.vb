' Loads delivery data from Visual FoxPro tables through OLE DB into one shared DataSet, converts
' the text columns with str_conv, and shows goods, clients and inventory in grids. On import it
' builds a new SQL Server Compact file and copies the loaded rows into it. It then either sends
' the file to a connected Windows CE device over RAPI, uploads it by FTP, or leaves it at a path
' chosen on the PC. Form1_Load must run first: it calls flags1 for the ini settings and fills the
' dt_pc_* tables and inv_snd* flags that the import handler reads. ref_m and ppk_vs1 detect the
' device and pick the delivery option, and Rb_CheckedChanged remembers that choice in the registry
' settings.
Imports System.Data.OleDb
Imports System.Data.SqlServerCe
Imports IniReader
Imports IniReader.Org.Mentalis.Files
Public Class PPC_I
    Dim vfp1_fl1 As Boolean
    ''' <summary>
    ''' True when the most recent RAPI check found a device. It selects the device option in ppk_vs1
    ''' and gates the device branch of the import.
    ''' </summary>
    Dim poc_conn1 As Boolean
    ''' <summary>
    ''' A fresh RAPI object is made for every device check or transfer; ref_m drops its object again
    ''' right after the check.
    ''' </summary>
    Dim rp1 As OpenNETCF.Desktop.Communication.RAPI = Nothing
    Dim tmp_fl_nm1 As String = ""
    ''' <summary>
    ''' The four inv_snd* flags become True in Form1_Load when the matching inventory table loads.
    ''' The import clears each one before writing its stage and sets it True again on success, or
    ''' when the table never loaded. The final test before delivery therefore needs every stage to
    ''' end True.
    ''' </summary>
    Dim inv_snd80 As Boolean = False
    Dim inv_snd81 As Boolean = False
    Dim inv_snd82 As Boolean = False
    Dim inv_snd83 As Boolean = False
    ''' <summary>
    ''' Every FoxPro query fills a named table in this DataSet (sq_dg, satr_id88, nashti_pc,
    ''' vali_pc, invent_ppc, in_tp_ppc, in_gr_ppc, in_st_ppc), and the dt_pc_* fields point at those
    ''' tables for the import.
    ''' </summary>
    Dim ds_ppc As New DataSet
    Dim dt_pc_ns1 As DataTable = Nothing
    Dim dt_pc_kl1 As DataTable = Nothing
    Dim dt_pc_dz1 As DataTable = Nothing
    Dim dt_pc_in1 As DataTable = Nothing
    Dim dt_pc_intp1 As DataTable = Nothing
    Dim dt_pc_ingr1 As DataTable = Nothing
    Dim dt_pc_inst1 As DataTable = Nothing
    Dim dt_pc_dg1 As DataTable = Nothing
    Dim fl_nm1 As String
    Dim txt_sql As String = ""
    Dim bz1_nm1 As String = ""
    ''' <summary>
    ''' Success flags for the goods stage (fl_gad1) and the clients stage (fl_gad2). An unchecked
    ''' stage sets its flag True so it does not block delivery.
    ''' </summary>
    Dim fl_gad1 As Boolean = True
    Dim fl_gad2 As Boolean = True
    ''' <summary>
    ''' Holds the raw command line. par_arr1 is its split on "|", and Par_1 is the first field as a
    ''' number. Par_1 = 1 makes the import use the trip id from the form instead of 1.
    ''' </summary>
    Public saw_Par1 As String
    Public par_arr1() As String
    Public Par_1 As Integer = 0
    ''' <summary>
    ''' satr_id, satr_nom and satr_dt come from the single satr_id88 row on load. satr_id is
    ''' compared against the zd_id read back from the built database before any delivery.
    ''' </summary>
    Public satr_id As Integer = 0
    Public satr_nom As String = ""
    Public satr_dt As DateTime
    ''' <summary>
    ''' The same OLE DB connection is pointed first at the ini data folder and then at the Temp
    ''' folder of the startup drive. Each block opens and closes it around one query.
    ''' </summary>
    Private VFP_con As OleDbConnection
    Private vfp_dir As String
    ''' <summary>
    ''' bazis_sheqmna replaces conn and con_str1 with a plain Data Source string. The import handler
    ''' then rebuilds con_str1 with the Encrypt Database and exclusive-mode options.
    ''' </summary>
    Dim conn As SqlCeConnection = Nothing
    Dim con_str1 As String
    Public txt_sql1 As String = ""
    Public cmdCe As SqlCeCommand = Nothing
    Public drdce As SqlCeDataReader = Nothing
    Public dapce As SqlCeDataAdapter = Nothing
    Public cmdF As OleDbCommand = Nothing
    Public drdF As OleDbDataReader = Nothing
    Public dapF As OleDbDataAdapter = Nothing
    Public ini As IniReader.Org.Mentalis.Files.IniReader
    Public fl_nm_ini As String
    Public ftp_su1 As String
    Public ftp_sp1 As String
    Public ftp_srv1 As String
    ''' <summary>
    ''' The wrapper is built from this constant. flags1 uses its EncryptData and DecryptData to
    ''' store and read the FTP password in the ini file.
    ''' </summary>
    Public Const My_Ps1 As String = "ENCRYPTION_KEY_PLACEHOLDER"
    Public wrapper As New Simple3Des(My_Ps1)
    Public Us_Rd1 As Integer = 0
    ''' <summary>
    ''' Folder that holds the saq_dajg table. It is read from [path] DirSrv, and defaults to the
    ''' data subfolder next to the program.
    ''' </summary>
    Public vfp__dz_dir As String
    ''' <summary>
    ''' Reads settings from main.ini next to the program and may switch to a profile ini. It fills
    ''' the FTP server, user, password and data folder used later. Form1_Load calls it as a
    ''' statement and ignores its return value.
    ''' </summary>
    Function flags1() As Boolean
        Dim cur_baza As Integer
        Dim str_fl As String = Application.StartupPath
        ' Under a debugger the ini and default data folder come from a fixed folder instead of the
        ' program folder.
        If System.Diagnostics.Debugger.IsAttached Then
            str_fl = "d:\distribucia"
        End If
        ini = New IniReader.Org.Mentalis.Files.IniReader(str_fl & "\main.ini")
        ' When [baza] raod is above zero, the profile file name is the value of baza_N, where N is
        ' [baza] cur_baza (default 1), and the default name is "main". Example: raod=2,
        ' cur_baza=2, baza_2=north gives north.ini. All later reads then use that file.
        If ini.ReadInteger("baza", "raod", 0) > 0 Then
            fl_nm_ini = str_fl & "\" & ini.ReadString("baza", "baza_" & ini.ReadInteger("baza", "cur_baza", 1).ToString, "main") & ".ini"
            ini = New IniReader.Org.Mentalis.Files.IniReader(fl_nm_ini)
        Else
            fl_nm_ini = str_fl & "\" & "main.ini"
        End If
        ftp_su1 = ini.ReadString("ftp_user", "ftp_su1", "").Trim
        ' serv_ch1 = 1 (also the default) marks the stored password as plain text. Any other value
        ' means it holds the output of EncryptData.
        cur_baza = ini.ReadInteger("ftp_user", "serv_ch1", 1)
        If cur_baza = 1 Then
            ftp_sp1 = (ini.ReadString("ftp_user", "ftp_sp1", "")).Trim
            ' The plain password is replaced in the ini by its encrypted form, and serv_ch1 is set
            ' to 0 so the next start takes the decrypt branch.
            ini.Write("ftp_user", "ftp_sp1", wrapper.EncryptData(ftp_sp1))
            ini.Write("ftp_user", "serv_ch1", "0")
        Else
            ftp_sp1 = wrapper.DecryptData(Trim(ini.ReadString("ftp_user", "ftp_sp1", "")))
        End If
        ftp_srv1 = ini.ReadString("ftp_user", "server", "").Trim
        ' Read after the profile switch, so a profile may give its own data folder.
        vfp__dz_dir = ini.ReadString("path", "DirSrv", str_fl & "\data")

    End Function
    ''' <summary>
    ''' Startup: parses the command line, reads settings, loads every FoxPro table into ds_ppc,
    ''' binds the grids, and finally checks for a device.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' en-GB is set so CDate of the trip date text and other culture-dependent conversions read
        ' day before month.
        Application.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-GB")
        saw_Par1 = Trim(Command())
        Try
            If Len(saw_Par1) > 0 Then
                ' When the argument does not start with a digit or '-', its first and last
                ' characters are dropped. For example a quoted "1|abc" becomes 1|abc, so the first
                ' split field parses as 1. Any parse failure is swallowed and Par_1 stays 0.
                If Not (IsNumeric(Mid(saw_Par1, 1, 1)) Or Mid(saw_Par1, 1, 1) = "-") Then
                    saw_Par1 = Mid(saw_Par1, 2, Len(saw_Par1) - 2)
                End If
                par_arr1 = saw_Par1.Split("|")
                Par_1 = CInt(par_arr1(0))
            End If
        Catch ex As Exception

        End Try

        ' Folder for copies of the old device database. It is stored in the application's registry
        ' settings, defaults to the desktop, and is changed by Button1_Click.
        Me.TextBox1.Text = GetSetting("FENLEREN_RS", "imp", "cur_bac_dir", Environment.GetFolderPath(Environment.SpecialFolder.Desktop))

        vfp1_fl1 = True
        ' Both stage checkboxes stay off and disabled unless their table loads below, and the
        ' import only writes a stage whose box is checked.
        Chk_nsh1.Enabled = False
        Chk_nsh1.Checked = False
        Chk_mag1.Enabled = False
        Chk_mag1.Checked = False
        Dim app_dir As String
        app_dir = Application.StartupPath.ToString
        ' Must come before the first query, because vfp__dz_dir is set here.
        flags1()

        'საქონელზე ჩამოვწერ
        Try
            VFP_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)

            VFP_con.Open()
            Try
                ' flg1 is a constant false column added to each group row; only key_dg and name
                ' are used by the import.
                txt_sql1 = "SELECT key_dg,name,.f. flg1 FROM saq_dajg ORDER BY key_dg"
                dapF = New OleDbDataAdapter(txt_sql1, VFP_con)
                dapF.Fill(ds_ppc, "sq_dg")
                dt_pc_dg1 = ds_ppc.Tables("sq_dg")
            Catch ex As Exception
                MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            Finally
                VFP_con.Close()
            End Try
            ' If the query above failed, dt_pc_dg1 is still Nothing and this line throws. The
            ' outer handler then catches it and skips every later load.
            If dt_pc_dg1.Rows.Count > 0 Then
                For Each row_vfp As DataRow In dt_pc_dg1.Rows
                    row_vfp("name") = str_conv(row_vfp("name"))
                Next
            End If

            'საავანსო ანგარიშის რეზერვიდან ჩამოწერა
            vfp_dir = Mid(Application.StartupPath, 1, 3) & "Temp"

            VFP_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp_dir)

            VFP_con.Open()
            Try
                txt_sql1 = "SELECT zd_id,zd_nom,date,key_rl,name_rl,real_tp,car_nom1,car_nom2,drv1_sn,drv2_sn,misam FROM satr_id88"
                dapF = New OleDbDataAdapter(txt_sql1, VFP_con)
                dapF.Fill(ds_ppc, "satr_id88")
                dt_pc_dz1 = ds_ppc.Tables("satr_id88")
                ' Fields are copied to the form only when exactly one trip row exists. With zero
                ' or several rows the text boxes keep their earlier text, and the conversions
                ' below may throw into this handler.
                If dt_pc_dz1.Rows.Count = 1 Then
                    For Each row_vfp As DataRow In dt_pc_dz1.Rows
                        row_vfp("zd_nom") = str_conv(row_vfp("zd_nom"))
                        row_vfp("name_rl") = str_conv(row_vfp("name_rl"))
                        row_vfp("misam") = str_conv(row_vfp("misam"))
                        ' A plate longer than six characters after trimming keeps its first three
                        ' and last three characters. Example: "ABC-123" becomes "ABC123", which
                        ' fits the NCHAR(10) car_nom columns.
                        If Len(Trim(row_vfp("car_nom1"))) > 6 Then
                            row_vfp("car_nom1") = Trim(row_vfp("car_nom1"))
                            row_vfp("car_nom1") = Strings.Left(row_vfp("car_nom1").ToString, 3) & Strings.Right(row_vfp("car_nom1"), 3)
                        End If
                        If Len(Trim(row_vfp("car_nom2"))) > 6 Then
                            row_vfp("car_nom2") = Trim(row_vfp("car_nom2"))
                            row_vfp("car_nom2") = Strings.Left(row_vfp("car_nom2").ToString, 3) & Strings.Right(row_vfp("car_nom2"), 3)
                        End If
                        T_satr_id.Text = row_vfp("zd_id")
                        T_satr_nom.Text = row_vfp("zd_nom")
                        T_name_rl.Text = row_vfp("name_rl")
                        T_key_rl.Text = row_vfp("key_rl")
                        T_date.Text = row_vfp("date")
                    Next
                End If

                satr_nom = T_satr_nom.Text.Trim
                ' Implicit conversion of the text box to Integer. Text that is not numeric throws
                ' and lands in the catch below.
                satr_id = T_satr_id.Text
                satr_dt = CDate(T_date.Text)
                ' Appends the trip number, id and date (as dd.MM.yyyy) to the form caption.
                Text = Text & " სატრ №" & satr_nom & " (" & satr_id.ToString & " - " & Format(satr_dt, "dd.MM.yyyy") & ")"

            Catch ex As Exception
                MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                i = 1
            Finally
                VFP_con.Close()
            End Try
            ' Reopens the connection to the Temp folder. The Finally of the previous block closed
            ' it, so every block can open it again.
            VFP_con.Open()
            Try
                txt_sql1 = "select key_p,raod,name,ert_kd,ert,prise2,tanxa_2,name_pj,prise1,rsge,VAT_TYPE,key_dg from saq_nashti"
                dapF = New OleDbDataAdapter(txt_sql1, VFP_con)
                dapF.Fill(ds_ppc, "nashti_pc")
                dt_pc_ns1 = ds_ppc.Tables("nashti_pc")
                If dt_pc_ns1.Rows.Count > 0 Then
                    For Each row_vfp As DataRow In dt_pc_ns1.Rows
                        row_vfp("name") = str_conv(row_vfp("name"))
                        row_vfp("ert") = str_conv(row_vfp("ert"))
                        row_vfp("name_pj") = str_conv(row_vfp("name_pj"))
                    Next
                End If
                ' The goods stage of the import becomes available only after this table and its
                ' text conversion succeed.
                Chk_nsh1.Enabled = True
                Chk_nsh1.Checked = True
            Catch ex As Exception
                MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                vfp1_fl1 = False
            Finally
                VFP_con.Close()
            End Try

            ' With AutoGenerateColumns off, the grid shows only its designer columns, bound to
            ' matching table columns.
            DataGridView1.AutoGenerateColumns = False
            DataGridView1.DataSource = ds_ppc.Tables("nashti_pc")

            VFP_con.Open()
            Try
                txt_sql1 = "SELECT key_m,key_kl,name_m,misam,name_kl,vali,dalag FROM klient_vali"
                dapF = New OleDbDataAdapter(txt_sql1, VFP_con)
                dapF.Fill(ds_ppc, "vali_pc")
                dt_pc_kl1 = ds_ppc.Tables("vali_pc")
                If dt_pc_kl1.Rows.Count > 0 Then
                    For Each row_vfp As DataRow In dt_pc_kl1.Rows
                        row_vfp("name_m") = str_conv(row_vfp("name_m"))
                        row_vfp("misam") = str_conv(row_vfp("misam"))
                        row_vfp("name_kl") = str_conv(row_vfp("name_kl"))
                    Next
                End If
                ' The clients stage is enabled only when the client table loads.
                Chk_mag1.Enabled = True
                Chk_mag1.Checked = True
            Catch ex As Exception
                MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                i = 1
            Finally
                VFP_con.Close()
            End Try
            DataGridView2.AutoGenerateColumns = False
            DataGridView2.DataSource = ds_ppc.Tables("vali_pc")

            VFP_con.Open()
            Try
                txt_sql1 = "SELECT key_inv,key_m,name_m,key_kl,misam,key_tp,name,inv_marka,inv_nom,shen,key_st,raod FROM invent_ppc"
                dapF = New OleDbDataAdapter(txt_sql1, VFP_con)
                dapF.Fill(ds_ppc, "invent_ppc")
                dt_pc_in1 = ds_ppc.Tables("invent_ppc")
                If dt_pc_in1.Rows.Count > 0 Then
                    For Each row_vfp As DataRow In dt_pc_in1.Rows
                        row_vfp("name") = str_conv(row_vfp("name"))
                        row_vfp("inv_marka") = str_conv(row_vfp("inv_marka"))
                        row_vfp("inv_nom") = str_conv(row_vfp("inv_nom"))
                        row_vfp("shen") = str_conv(row_vfp("shen"))
                        row_vfp("name_m") = str_conv(row_vfp("name_m"))
                        row_vfp("misam") = str_conv(row_vfp("misam"))
                    Next
                End If
                ' Inventory tables fail silently, with no message. A False flag makes the import
                ' skip that stage while still counting it as successful.
                inv_snd80 = True
                DataGridView3.AutoGenerateColumns = False
                DataGridView3.DataSource = ds_ppc.Tables("invent_ppc")
            Catch ex As Exception
                inv_snd80 = False
                i = 1
            Finally
                VFP_con.Close()
            End Try
            VFP_con.Open()
            Try
                ' Inventory types; the next two blocks load groups and statuses the same way, each
                ' with its own inv_snd flag.
                txt_sql1 = "SELECT key_tp,name FROM in_tp_ppc"
                dapF = New OleDbDataAdapter(txt_sql1, VFP_con)
                dapF.Fill(ds_ppc, "in_tp_ppc")
                dt_pc_intp1 = ds_ppc.Tables("in_tp_ppc")
                If dt_pc_intp1.Rows.Count > 0 Then
                    For Each row_vfp As DataRow In dt_pc_intp1.Rows
                        row_vfp("name") = str_conv(row_vfp("name"))
                    Next
                End If
                inv_snd81 = True
            Catch ex As Exception
                inv_snd81 = False
            Finally
                VFP_con.Close()
            End Try
            VFP_con.Open()
            Try
                txt_sql1 = "SELECT key_gr,key_tp,name FROM in_gr_ppc"
                dapF = New OleDbDataAdapter(txt_sql1, VFP_con)
                dapF.Fill(ds_ppc, "in_gr_ppc")
                dt_pc_ingr1 = ds_ppc.Tables("in_gr_ppc")
                If dt_pc_ingr1.Rows.Count > 0 Then
                    For Each row_vfp As DataRow In dt_pc_ingr1.Rows
                        row_vfp("name") = str_conv(row_vfp("name"))
                    Next
                End If
                inv_snd82 = True
            Catch ex As Exception
                inv_snd82 = False
                i = 1
            Finally
                VFP_con.Close()
            End Try
            VFP_con.Open()
            Try
                txt_sql1 = "SELECT key_st,name,key_tp FROM in_st_ppc"
                dapF = New OleDbDataAdapter(txt_sql1, VFP_con)
                dapF.Fill(ds_ppc, "in_st_ppc")
                dt_pc_inst1 = ds_ppc.Tables("in_st_ppc")
                If dt_pc_inst1.Rows.Count > 0 Then
                    For Each row_vfp As DataRow In dt_pc_inst1.Rows
                        row_vfp("name") = str_conv(row_vfp("name"))
                    Next
                End If
                inv_snd83 = True
            Catch ex As Exception
                inv_snd83 = False
                i = 1
            Finally
                VFP_con.Close()
            End Try

            ' Checks for a connected device and selects the matching delivery option.
            ref_m(0)

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
            i = 1
        End Try

    End Sub

    Private Sub sql_prms(ByVal cmd As SqlCeCommand, ByVal ParamArray vals() As Object)
        For n As Integer = 0 To vals.Length - 1
            cmd.Parameters.AddWithValue("@p" & n.ToString, vals(n))
        Next
    End Sub

    ''' <summary>
    ''' Import: picks the target file, rebuilds the database, writes each enabled stage, checks the
    ''' trip id read back from the file, and then delivers it by device, FTP or local file.
    ''' </summary>
    Private Sub Bt_PPC_Imp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_PPC_Imp.Click
        Dim i As Integer
        Dim cur_dg1 As Integer
        Dim ok_srch1 As Boolean
        Dim sfd As SaveFileDialog
        Dim sdf_nm1 As String

        ' By default the database is written next to the program; only the PC option replaces this
        ' path with one from the save dialog.
        bz1_nm1 = Application.StartupPath & "\distr.sdf"
        Try

            ok_srch1 = False
            ' The device option re-checks the connection at click time. The FTP and server options
            ' need no check, and the PC option needs a confirmed save path.
            If R_pock.Checked Then
                ref_m(1)
                If poc_conn1 Then
                    ok_srch1 = poc_conn1
                Else
                    MsgBox("პოკეტი კავშირზე არ არის")
                    i = 1
                End If
            ElseIf Rb_ftp.Checked Or Rb_serv.Checked Then
                ok_srch1 = True
            ElseIf R_pc.Checked Then
                sfd = New SaveFileDialog
                sfd.Filter = "ბაზა|*.sdf"
                sfd.FileName = "distr"
                sfd.AddExtension = True
                sfd.OverwritePrompt = True
                sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                sfd.FilterIndex = 1
                sfd.RestoreDirectory = True
                If sfd.ShowDialog() = DialogResult.OK Then
                    bz1_nm1 = sfd.FileName
                    ok_srch1 = True
                Else
                    MsgBox("ბაზა მითითებული არ არის")
                End If
            End If

            ' dg1 is indexed by goods group key. It is enlarged to the largest key seen and marks
            ' which groups have at least one goods row.
            cur_dg1 = 1
            Dim dg1(1) As Boolean

            If ok_srch1 Then
                If MsgBox("გაფრთხილებთ! პოკეტში ყველა გატარებული მონაცემი განადგურდება!!!" & vbNewLine & _
                          "გავაგრძელო?!", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "დადასტურება") = vbYes Then

                    ' Deletes and recreates the file with the full schema. Every later command
                    ' works on a fresh, empty database.
                    bazis_sheqmna(bz1_nm1)
                    con_str1 = "Data Source=" & bz1_nm1 & ";Encrypt Database=True;File Mode=Exclusive;Persist Security Info=False;"
                    conn = New SqlCeConnection(con_str1)

                    If Chk_nsh1.Checked Then
                        ' Starts False and turns True only after a goods row is inserted. An empty
                        ' goods table therefore blocks delivery at the final check.
                        fl_gad1 = False
                        sdf_nm1 = ""
                        conn = New SqlCeConnection(con_str1)
                        conn.Open()
                        Try
                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try


                        ' The trip id written to mtavari and gzis is 1 unless the program was
                        ' started with Par_1 = 1.
                        Dim key__zd1 As Integer = 1
                        If Par_1 = 1 Then
                            key__zd1 = CInt(T_satr_id.Text)
                        End If

                        conn.Open()
                        Try
                            cmdCe = New SqlCeCommand("DELETE FROM mtavari ", conn)
                            cmdCe.ExecuteNonQuery()

                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally

                            conn.Close()
                        End Try
                        conn.Open()
                        Try
                            ' Copies the trip row with zd_id replaced by key__zd1. The final check
                            ' compares that value with satr_id, so with Par_1 = 0 and satr_id 57
                            ' the read-back gives 1 and delivery stops with the error message.
                            For Each row_vfp As DataRow In dt_pc_dz1.Rows
                                Dim zd_date1 As DateTime = CDate(row_vfp("date"))
                                txt_sql1 = "INSERT INTO mtavari (zd_id,zd_nom,date,key_rl,name_rl,real_tp,car_nom1,car_nom2,drv1_sn,drv2_sn,misam) Values(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10) "
                                cmdCe = New SqlCeCommand(txt_sql1, conn)
                                sql_prms(cmdCe, key__zd1, Trim(row_vfp("zd_nom")), zd_date1, row_vfp("key_rl"), Trim(row_vfp("name_rl")), _
                                         row_vfp("real_tp"), row_vfp("car_nom1"), row_vfp("car_nom2"), row_vfp("drv1_sn"), row_vfp("drv2_sn"), row_vfp("misam"))
                                cmdCe.ExecuteNonQuery()
                            Next
                        Catch ex As Exception

                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try

                        conn.Open()
                        Try


                            For Each row_vfp As DataRow In dt_pc_ns1.Rows
                                ' Each goods row gets fixed values nishan1 = 1, A_ID = -1 and
                                ' srv_rd1 = 0 along with the trip id.
                                txt_sql1 = "INSERT INTO gzis (nishan1,zd_id,BAR_CODE,W_NAME,UNIT_ID,UNIT_TXT,QUANTITY,PRICE,AMOUNT,prise1,ID,name_pj,A_ID,VAT_TYPE,srv_rd1,key_dg)" & _
                                           "VALUES (1,@p11,@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,-1,@p10,0,@p12)"
                                cmdCe = New SqlCeCommand(txt_sql1, conn)
                                sql_prms(cmdCe, Trim(row_vfp("key_p")), Trim(row_vfp("NAME")), row_vfp("ert_kd"), Trim(row_vfp("ert")), row_vfp("raod"), row_vfp("prise2"), _
                                         row_vfp("tanxa_2"), row_vfp("prise1"), row_vfp("rsge"), Trim(row_vfp("name_pj")), row_vfp("VAT_TYPE"), key__zd1, row_vfp("key_dg"))
                                cmdCe.ExecuteNonQuery()

                                fl_gad1 = True

                                ' Example: goods with key_dg 1, 4, 2 grow dg1 to indexes 0..4,
                                ' leave cur_dg1 at 4, and mark 1, 4 and 2 True.
                                If row_vfp("key_dg") > cur_dg1 Then
                                    ReDim Preserve dg1(row_vfp("key_dg"))
                                    cur_dg1 = row_vfp("key_dg")
                                End If
                                dg1(CInt(row_vfp("key_dg"))) = True
                            Next
                            For Each row_vfp As DataRow In dt_pc_dg1.Rows
                                ' The size test comes first so that a group key above cur_dg1
                                ' never indexes past dg1. With groups 1..6 and the marks above,
                                ' only groups 1, 2 and 4 are inserted.
                                If row_vfp("key_dg") <= cur_dg1 Then
                                    If dg1(row_vfp("key_dg")) Then
                                        txt_sql1 = "INSERT INTO goods_dg (key_dg,name)VALUES (@p0,@p1)"
                                        cmdCe = New SqlCeCommand(txt_sql1, conn)
                                        sql_prms(cmdCe, row_vfp("key_dg"), Trim(row_vfp("NAME")))
                                        cmdCe.ExecuteNonQuery()
                                    End If
                                End If
                            Next
                        Catch ex As Exception
                            ' Any failure in the goods or group inserts marks the stage failed,
                            ' which blocks delivery.
                            fl_gad1 = False
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try

                    Else
                        fl_gad1 = True
                    End If

                    If Chk_mag1.Checked Then
                        ' Same rule as the goods stage: an empty client table leaves this False.
                        fl_gad2 = False
                        conn.Open()
                        Try
                            cmdCe = New SqlCeCommand("DELETE FROM klients ", conn)
                            cmdCe.ExecuteNonQuery()

                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try
                        conn.Open()
                        Try
                            For Each row_vfp As DataRow In dt_pc_kl1.Rows
                                ' Each client insert has its own handler. The first failing row
                                ' shows its error, marks the stage failed and stops the loop.
                                Try
                                    txt_sql1 = "INSERT INTO klients (key_m,key_kl,name_m,name_kl,misam,vali,srv_rd1)VALUES (@p0,@p1,@p2,@p3,@p4,@p5,0)"
                                    cmdCe = New SqlCeCommand(txt_sql1, conn)
                                    sql_prms(cmdCe, row_vfp("key_m"), Trim(row_vfp("key_kl").ToString), Trim(row_vfp("name_m").ToString), Trim(row_vfp("name_kl").ToString), _
                                             Trim(row_vfp("misam").ToString), row_vfp("vali"))
                                    cmdCe.ExecuteNonQuery()

                                    fl_gad2 = True
                                Catch ex As Exception
                                    MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                                    i = 1
                                    fl_gad2 = False
                                    Exit For
                                End Try
                            Next

                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try
                    Else
                        fl_gad2 = True
                    End If

                    ' Inventory pattern: clear the flag, empty the table, insert all rows, and set
                    ' the flag only if the whole loop finished. A table that never loaded takes
                    ' the Else branch and counts as done.
                    If inv_snd80 Then
                        inv_snd80 = False
                        conn.Open()
                        Try
                            cmdCe = New SqlCeCommand("DELETE FROM inventari ", conn)
                            cmdCe.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try
                        conn.Open()
                        Try
                            For Each row_vfp As DataRow In dt_pc_in1.Rows
                                ' gadamow, photo and red1 are not written and stay NULL in the new
                                ' rows.
                                txt_sql1 = "INSERT INTO inventari (key_inv,key_m,key_tp,name,inv_marka,inv_nom,shen,key_st,raod,srv_rd1)VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,0)"

                                cmdCe = New SqlCeCommand(txt_sql1, conn)
                                sql_prms(cmdCe, row_vfp("key_inv"), row_vfp("key_m"), row_vfp("key_tp"), row_vfp("name").ToString, row_vfp("inv_marka").ToString, row_vfp("inv_nom").ToString, _
                                         row_vfp("shen").ToString, row_vfp("key_st"), row_vfp("raod"))
                                cmdCe.ExecuteNonQuery()

                            Next
                            inv_snd80 = True
                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try
                    Else
                        inv_snd80 = True
                    End If

                    If inv_snd81 Then
                        inv_snd81 = False
                        conn.Open()
                        Try
                            cmdCe = New SqlCeCommand("DELETE FROM inv_tp ", conn)
                            cmdCe.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try
                        conn.Open()
                        Try
                            For Each row_vfp As DataRow In dt_pc_intp1.Rows
                                txt_sql1 = "INSERT INTO inv_tp (key_tp,name)VALUES (@p0,@p1)"
                                cmdCe = New SqlCeCommand(txt_sql1, conn)
                                sql_prms(cmdCe, row_vfp("key_tp"), row_vfp("name").ToString)
                                cmdCe.ExecuteNonQuery()


                            Next
                            inv_snd81 = True
                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try
                    Else
                        inv_snd81 = True
                    End If
                    If inv_snd82 Then
                        inv_snd82 = False
                        conn.Open()
                        Try
                            cmdCe = New SqlCeCommand("DELETE FROM invent_gr ", conn)
                            cmdCe.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try
                        conn.Open()
                        Try
                            For Each row_vfp As DataRow In dt_pc_ingr1.Rows
                                ' invent_gr has only key_tp and name columns, so each group row
                                ' keeps its type key and name.
                                txt_sql1 = "INSERT INTO invent_gr (key_tp,name)VALUES (@p0,@p1)"
                                cmdCe = New SqlCeCommand(txt_sql1, conn)
                                sql_prms(cmdCe, row_vfp("key_tp"), row_vfp("name").ToString)
                                cmdCe.ExecuteNonQuery()
                            Next
                            inv_snd82 = True
                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try
                    Else
                        inv_snd82 = True
                    End If
                    If inv_snd83 Then
                        inv_snd83 = False
                        conn.Open()
                        Try
                            cmdCe = New SqlCeCommand("DELETE FROM invent_stat ", conn)
                            cmdCe.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try
                        conn.Open()
                        Try
                            For Each row_vfp As DataRow In dt_pc_inst1.Rows
                                txt_sql1 = "INSERT INTO invent_stat (key_st,name,key_tp)VALUES (@p0,@p1,@p2)"
                                cmdCe = New SqlCeCommand(txt_sql1, conn)
                                sql_prms(cmdCe, row_vfp("key_st"), row_vfp("name").ToString, row_vfp("key_tp"))
                                cmdCe.ExecuteNonQuery()
                            Next
                            inv_snd83 = True
                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()
                        End Try
                    Else
                        inv_snd83 = True
                    End If
                    ' i is reset and then takes the zd_id of each mtavari row in turn, ending with
                    ' the last one. With no rows it stays 0 and cannot match a non-zero satr_id.
                    i = 0
                    If fl_gad1 And fl_gad2 And inv_snd80 And inv_snd81 And inv_snd82 And inv_snd83 Then
                        conn.Open()
                        Try
                            txt_sql1 = String.Format("Select zd_id from mtavari ")
                            cmdCe = New SqlCeCommand(txt_sql1, conn)
                            drdce = cmdCe.ExecuteReader
                            Do While drdce.Read
                                i = drdce("zd_id")
                            Loop

                            drdce.Close()
                            drdce.Dispose()


                        Catch ex As Exception
                            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                            i = 1
                        Finally
                            conn.Close()

                        End Try

                        Dim fl_serv_nm As String

                        ' Default device path. If the device's registry subkey exists, its
                        ' db_fl_nm1 value replaces it; otherwise the subkey is created with
                        ' default values that include this same path.
                        fl_serv_nm = "My Documents\distr.sdf"
                        If i = satr_id Then
                            If R_pock.Checked Then
                                rp1 = New OpenNETCF.Desktop.Communication.RAPI
                                poc_conn1 = rp1.DevicePresent
                                If poc_conn1 Then
                                    rp1.Connect()
                                    Try
                                        If rp1.Connected Then
                                            Dim CE As OpenNETCF.Desktop.Communication.CERegistryKey = OpenNETCF.Desktop.Communication.CERegistry.CurrentUser.OpenSubKey("RsGe")
                                            If CE Is Nothing Then
                                                CE = OpenNETCF.Desktop.Communication.CERegistry.CurrentUser.CreateSubKey("RsGe")
                                                CE.SetValue("User", "")
                                                CE.SetValue("Password", "")
                                                CE.SetValue("RS_ID", "")
                                                CE.SetValue("RS_un_id1", "0")
                                                CE.SetValue("RS_user_id1", "0")
                                                CE.SetValue("db_fl_nm1", " ")
                                                CE.SetValue("saq_kodebi", "False")
                                                CE.SetValue("zd_id22", "True")
                                                CE.SetValue("vers_nom", "0")
                                                CE.SetValue("sv_loc", "True")
                                                CE.SetValue("sv_loc_ip", "")
                                                CE.SetValue("sv_gl_ip", "")
                                                CE.SetValue("sv_user", "")
                                                CE.SetValue("sv_pass", "")
                                                CE.SetValue("sv_port", "1433")
                                                CE.SetValue("sv_baza", "MGSPPC")
                                                CE.SetValue("db_fl_nm1", "My Documents\distr.sdf")
                                            Else
                                                fl_serv_nm = Trim(CE.GetValue("db_fl_nm1"))

                                            End If
                                            ' An existing database on the device is backed up
                                            ' before it is replaced. For a device file distr.sdf
                                            ' and key_rl 15, the copy becomes <backup
                                            ' folder>\distr 15 <yyyy-MM-ddTHH.mm.ss>.sdf, and the
                                            ' device file is then deleted.
                                            Dim phone_fl As OpenNETCF.Desktop.Communication.FileList = rp1.EnumFiles(fl_serv_nm)
                                            If phone_fl.Count > 0 Then
                                                Dim fl_dev_nm, fl_save_cur As String
                                                fl_dev_nm = phone_fl(0).FileName
                                                ' Left and Right with length 4 split off a
                                                ' four-character extension such as ".sdf" so the
                                                ' timestamp goes before it.
                                                fl_save_cur = TextBox1.Text & "\" & Strings.Left(fl_dev_nm, fl_dev_nm.Length - 4) & " " & _
                                                              T_key_rl.Text & " " & Date.Now.ToString("yyyy-MM-ddTHH.mm.ss") & Strings.Right(fl_dev_nm, 4)
                                                rp1.CopyFileFromDevice(fl_save_cur, fl_serv_nm)
                                                rp1.DeleteDeviceFile(fl_serv_nm)
                                            End If
                                        End If
                                    Catch ex As Exception
                                        MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                                        i = 1
                                    Finally
                                        rp1.Disconnect()

                                    End Try
                                End If
                                ' A second RAPI session does the upload. It runs whether or not
                                ' the first session found a file to back up.
                                rp1 = New OpenNETCF.Desktop.Communication.RAPI
                                poc_conn1 = rp1.DevicePresent
                                If poc_conn1 Then
                                    rp1.Connect()
                                    Try
                                        If rp1.Connected Then
                                            rp1.CopyFileToDevice(bz1_nm1, fl_serv_nm)
                                            MsgBox("ატვირთვა დასრულდა")
                                        End If
                                    Catch ex As Exception
                                        MsgBox(ex.Message & vbNewLine & ex.StackTrace)
                                        i = 1
                                    Finally
                                        rp1.Disconnect()

                                    End Try
                                End If
                            ElseIf Rb_ftp.Checked Then
                                ' Shows the success text or the error text returned by ftp_Upload.
                                MsgBox(ftp_Upload())
                            ElseIf R_pc.Checked Then
                                ' For the PC option the file already sits at the chosen path, so
                                ' only a message is shown.
                                MsgBox("მონაცემები გადაცემულია დასრულდა")
                            End If

                        Else
                            ' The message shows the zd_id read back and the expected satr_id, so a
                            ' Par_1 mismatch can be seen.
                            MsgBox("დაშვებულია შეცდომა" & i.ToString & " = " & satr_id.ToString)
                            i = 1

                        End If

                    Else
                        MsgBox("დაშვებულია შეცდომა")
                        i = 1
                    End If

                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            i = 1
        End Try

    End Sub
    ''' <summary>
    ''' Deletes any existing file at the path and creates a new SQL Server Compact database with
    ''' every table the device uses. If the file still exists after the delete, only a message is
    ''' shown. A failing CREATE stops the remaining ones and is reported here without being
    ''' rethrown, so the caller's inserts into the missing tables fail later.
    ''' </summary>
    Sub bazis_sheqmna(ByVal str_pth1 As String)
        If System.IO.File.Exists(str_pth1) Then
            System.IO.File.Delete(str_pth1)
        End If
        If System.IO.File.Exists(str_pth1) Then
            MsgBox("ბაზის შექმნა ვერ ხერხდება", , "")
        Else
            con_str1 = "Data Source=" & _
                        str_pth1 & ";"
            Dim FLE As New SqlCeEngine(con_str1)
            FLE.CreateDatabase()
            ' Leaves conn pointing at this connection string, but it is disposed at the end; the
            ' caller makes its own connection afterwards.
            conn = New SqlCeConnection(con_str1)
            conn.Open()

            Try
                txt_sql = "CREATE TABLE ert_txts (ID SMALLINT PRIMARY KEY,name NCHAR(35))"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()

                ' goods, goods_gr, sales, satr, zd_Ids and ert_txts are created but never filled
                ' by this form; they start empty in the delivered file.
                txt_sql = "CREATE TABLE goods (BAR_CODE NCHAR(100) PRIMARY KEY,W_NAME NCHAR(150),PRICE money,UNIT_ID SMALLINT,UNIT_TXT NCHAR(35),VAT_TYPE SMALLINT,A_ID SMALLINT,promo int,name_pj NCHAR(50),srv_rd1 int,key_dg int)"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()

                txt_sql = "CREATE TABLE goods_gr (key_pj int,name NCHAR(50),promo int)"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()


                txt_sql = "CREATE TABLE goods_dg (key_dg int,name NCHAR(50),promo int)"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()

                txt_sql = "CREATE TABLE gzis (Zd_Id int,Id int,BAR_CODE NCHAR(100),W_NAME NCHAR(150),UNIT_ID int,UNIT_TXT NCHAR(35),QUANTITY money,PRICE money,AMOUNT money,A_ID smallint,VAT_TYPE smallint,nishan1 smallint,STATUS smallint,prise1 money,name_pj NCHAR(50),promo int,srv_rd1 int,key_dg int)"

                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()

                txt_sql = "CREATE TABLE inv_tp (key_tp int PRIMARY KEY,name NCHAR(35))"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()


                txt_sql = "CREATE TABLE invent_gr (key_tp int,name NCHAR(35))"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()

                txt_sql = "CREATE TABLE invent_stat (key_st int PRIMARY KEY,name NCHAR(35),key_tp int)"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()


                txt_sql = "CREATE TABLE inventari (key_inv int PRIMARY KEY,key_m int,key_tp int,name NCHAR(50),inv_marka NCHAR(50),inv_nom NCHAR(50),shen NCHAR(100),key_st int,gadamow int,photo NCHAR(128) NULL,red1 int,raod int,srv_rd1 int)"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()


                txt_sql = "CREATE TABLE klients (key_m int PRIMARY KEY,key_kl NCHAR(12),name_m NCHAR(50),name_kl NCHAR(50),misam NCHAR(70),vali money,mitan money,gadaxd money,ors bit,sam bit,otx bit,xut bit,par bit,sab bit,kv bit,misv tinyint,maciv int,mobile NCHAR(40),tel2 NCHAR(40),invent int,sxva int,probl int,red1 int,city NCHAR(35),srv_rd1 int,key_dg int,key_skl int)"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()

                ' mtavari has no key, and the import writes one row per trip row loaded.
                txt_sql = "CREATE TABLE mtavari (zd_id int, zd_nom NCHAR(25),date datetime,key_rl int,name_rl NCHAR(50),real_tp int,car_nom1 NCHAR(10),car_nom2 NCHAR(10),drv1_SN NCHAR(15),drv2_SN NCHAR(15),misam NCHAR(100))"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()


                txt_sql = "CREATE TABLE sales (key_ch int PRIMARY KEY,key_m int,date datetime,zd_id int,oper NCHAR(8),tanxa money,srv_rd1 int)"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()


                txt_sql = "CREATE TABLE satr (zd_id int,BAR_CODE NCHAR(100),W_NAME NCHAR(150),PRICE money,UNIT_ID int,UNIT_TXT NCHAR(35),QUANTITY money,AMOUNT money,A_ID smallint,VAT_TYPE smallint,STATUS smallint,promo int,srv_rd1 int)"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()


                txt_sql = "CREATE TABLE zd_Ids (ID int PRIMARY KEY,WAYBILL_NUMBER NCHAR(20),BUYER_TIN NCHAR(12),FULL_AMOUNT money,COMMENT NCHAR(30),STATUS smallint,key_m int,date datetime,tanxa money,zd_type smallint,srv_rd1 int,key_dg int)"
                cmdCe = New SqlCeCommand(txt_sql, conn)
                cmdCe.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message & vbNewLine & ex.StackTrace)

            Finally
                conn.Close()
            End Try
            conn.Dispose()
            FLE.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Ends the whole application at once through the End statement.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        End
    End Sub

    ''' <summary>
    ''' Probes device presence with a new RAPI object, updates the status label and poc_conn1, and
    ''' then lets ppk_vs1 choose the delivery option. The index argument is not read.
    ''' </summary>
    Private Sub ref_m(ByVal index2 As Integer)
        poc_conn1 = False
        rp1 = New OpenNETCF.Desktop.Communication.RAPI
        If rp1.DevicePresent Then
            L_ppk.Text = "მოწყობილობა კავშირზეა"
            poc_conn1 = True
        Else
            L_ppk.Text = "მოწყობილობა მიერთებული არ არის"
        End If
        rp1 = Nothing
        ppk_vs1()

    End Sub
    Private Sub Bt_ppk_ref_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_ppk_ref.Click
        ref_m(0)
    End Sub
    ''' <summary>
    ''' A present device always wins. Otherwise the option saved by Rb_CheckedChanged is restored,
    ''' with R_pc as the default when nothing was saved.
    ''' </summary>
    Private Sub ppk_vs1()
        If poc_conn1 Then
            R_pock.Enabled = True
            R_pock.Checked = True
        Else
            Try
                Select Case GetSetting("FENLEREN_RS", "imp", "cur_rb", "R_pc")
                    Case "R_pc"
                        R_pc.Checked = True
                    Case "Rb_ftp"
                        Rb_ftp.Checked = True
                    Case "Rb_serv"
                        Rb_serv.Checked = True
                End Select
            Catch ex As Exception

            End Try

        End If

    End Sub
    ''' <summary>
    ''' Converts text character by character. Each character code minus 848 that falls in 192..228
    ''' is replaced through char_tbl; all other characters are kept. The input is trimmed first.
    ''' With On Error Resume Next, a Nothing argument makes Trim fail silently, Len gives 0, and the
    ''' result is "".
    ''' </summary>
    Function str_conv(ByVal txt As String) As String
        On Error Resume Next
        txt = txt.Trim
        ' Entries start as their own index, so the codes 199, 206, 213 and 226, which get no
        ' letter below, map to those plain code values.
        Dim char_tbl((228)) As Integer
        Dim i2 As Integer
        For i2 = 0 To 228
            char_tbl(i2) = i2
        Next
        char_tbl(192) = AscW("ა")
        char_tbl(193) = AscW("ბ")
        char_tbl(194) = AscW("გ")
        char_tbl(195) = AscW("დ")
        char_tbl(196) = AscW("ე")
        char_tbl(197) = AscW("ვ")
        char_tbl(198) = AscW("ზ")
        char_tbl(200) = AscW("თ")
        char_tbl(201) = AscW("ი")
        char_tbl(202) = AscW("კ")
        char_tbl(203) = AscW("ლ")
        char_tbl(204) = AscW("მ")
        char_tbl(205) = AscW("ნ")
        char_tbl(207) = AscW("ო")
        char_tbl(208) = AscW("პ")
        char_tbl(209) = AscW("ჟ")
        char_tbl(210) = AscW("რ")
        char_tbl(211) = AscW("ს")
        char_tbl(212) = AscW("ტ")
        char_tbl(214) = AscW("უ")
        char_tbl(215) = AscW("ფ")
        char_tbl(216) = AscW("ქ")
        char_tbl(217) = AscW("ღ")
        char_tbl(218) = AscW("ყ")
        char_tbl(219) = AscW("შ")
        char_tbl(220) = AscW("ჩ")
        char_tbl(221) = AscW("ც")
        char_tbl(222) = AscW("ძ")
        char_tbl(223) = AscW("წ")
        char_tbl(224) = AscW("ჭ")
        char_tbl(225) = AscW("ხ")
        char_tbl(227) = AscW("ჯ")
        char_tbl(228) = AscW("ჰ")
        Dim txt_2 As String = ""
        Dim di As Integer = 848
        Dim di_a As Integer
        Dim len1 As Integer = Len(txt)
        Dim i As Integer
        For i = 1 To len1
            ' Example: a character with code 1040 gives 1040 - 848 = 192, which maps to "ა"; a
            ' digit gives a negative value and is copied unchanged.
            di_a = AscW(Mid(txt, i, 1)) - di

            If di_a > 191 And di_a < 229 Then
                txt_2 = txt_2 & ChrW(char_tbl(di_a))
            Else
                txt_2 = txt_2 & Mid(txt, i, 1)
            End If
        Next

        Return txt_2
    End Function
    ''' <summary>
    ''' Stores the name of the radio button that raised the event as the saved delivery option. The
    ''' device option is excluded, because its availability is decided by detection at each start.
    ''' </summary>
    Private Sub Rb_CheckedChanged(ByVal sender As System.Windows.Forms.RadioButton, ByVal e As System.EventArgs) _
        Handles R_pc.CheckedChanged, Rb_serv.CheckedChanged, Rb_ftp.CheckedChanged
        If sender.Name <> "R_pock" Then
            SaveSetting("FENLEREN_RS", "imp", "cur_rb", sender.Name)
        End If

    End Sub
    ''' <summary>
    ''' Uploads the built database as distr.sdf to the configured FTP server with the stored user
    ''' and password. It returns a message for the caller to show: the success text, a
    ''' missing-settings text, or the error message and stack trace.
    ''' </summary>
    Private Function ftp_Upload() As String
        Dim ftp_mes1 As String
        Dim fistq_recvada As System.Net.FtpWebResponse
        ftp_mes1 = "ატვირთვა წარმატებით განხორციელდა"
        Try
            ' Server, user and password must all be non-blank; otherwise no request is made.
            If ftp_srv1.Trim.Length > 0 And ftp_sp1.Trim.Length > 0 And ftp_su1.Trim.Length > 0 Then
                ' Get the object used to communicate with the server.
                Dim Ftp_user As System.Net.FtpWebRequest = DirectCast(System.Net.WebRequest.Create("ftp://" & ftp_srv1 & "/" & "distr.sdf"), System.Net.FtpWebRequest)

                Ftp_user.Credentials = New System.Net.NetworkCredential(ftp_su1, ftp_sp1)

                ' The remote file is deleted first, and any error (for example a file that does
                ' not exist yet) is ignored. A new request object is then needed for the upload.
                Ftp_user.Method = System.Net.WebRequestMethods.Ftp.DeleteFile
                Try
                    fistq_recvada = DirectCast(Ftp_user.GetResponse(), System.Net.FtpWebResponse)
                    fistq_recvada = DirectCast(Ftp_user.GetResponse(), System.Net.FtpWebResponse)
                    fistq_recvada.Close()
                Catch ex As Exception
                    Dim ex2 As Integer
                    ex2 = 1
                End Try
                Ftp_user = DirectCast(System.Net.WebRequest.Create("ftp://" & ftp_srv1 & "/" & "distr.sdf"), System.Net.FtpWebRequest)
                Ftp_user.Credentials = New System.Net.NetworkCredential(ftp_su1, ftp_sp1)
                Ftp_user.Method = System.Net.WebRequestMethods.Ftp.UploadFile
                Try
                    ' Reads the whole database into memory and writes it to the upload stream in
                    ' one call.
                    Dim fileContents() As Byte = System.IO.File.ReadAllBytes(bz1_nm1)
                    ' Get the request stream from the service
                    Dim requestStream As System.IO.Stream = Ftp_user.GetRequestStream()

                    ' Write the file contents to the request stream.
                    Try
                        requestStream.Write(fileContents, 0, fileContents.Length)
                    Finally
                        ' Closing the stream in Finally runs even when Write fails, and the error
                        ' then replaces the success text.
                        requestStream.Close()
                        requestStream.Dispose()
                    End Try
                Catch ex3 As Exception
                    ftp_mes1 = ex3.Message & vbNewLine & ex3.StackTrace
                End Try
            Else
                ftp_mes1 = "მონაცემები არასრულია"
            End If

        Catch ex4 As Exception
            ftp_mes1 = ex4.Message & vbNewLine & ex4.StackTrace
        End Try
        Return ftp_mes1
    End Function


    Private Sub SplitContainer3_Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer3.Panel1.Paint

    End Sub

    ''' <summary>
    ''' Lets the user choose the backup folder for old device databases and saves it in the registry
    ''' settings for the next start.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fld As New System.Windows.Forms.FolderBrowserDialog
        With fld

            .ShowNewFolderButton = True
            If (.ShowDialog() = DialogResult.OK) Then
                TextBox1.Text = .SelectedPath
                SaveSetting("FENLEREN_RS", "imp", "cur_bac_dir", TextBox1.Text)
            End If

        End With

    End Sub
End Class
