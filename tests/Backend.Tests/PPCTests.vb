' Drives the PPC_I and PPC_E forms as a user would, over a fresh temp root per test with FoxPro
' folders data and tmp, the shared trip folder, a device folder that RAPI_DEVICE_ROOT points at,
' and main.ini beside the program. The constructor seeds all of these, and Dispose undoes the
' process-wide parts. Clicks go through Click, whose timer answers every message box, records its
' text in Messages and fills file or folder dialogs from answers. HandHeld puts a used device
' database in place, and Sdf reads .sdf files back. Ended reruns in a child test host any test
' whose click ends the process.
Imports System.Windows.Forms
Imports System.Data.SqlServerCe
Imports OpenNETCF.Desktop.Communication

' PPCimp (004, form PPC_I) builds distr.sdf from the FoxPro tables and sends it to the hand-held, a
' folder or an FTP server; PPCexp (001, form PPC_E) reads the hand-held's .sdf back into FoxPro.
' Each test builds its FoxPro folders, main.ini beside the program, the hand-held's folder
' (RAPI_DEVICE_ROOT) and PPC_I's trip folder (the first three characters of its folder + "Temp").
Public Class PPCTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test gets its own root with data and tmp
    ''' under it. Only trip, main.ini, the environment and the registry settings are shared between
    ''' tests.
    ''' </summary>
    Private ReadOnly root As String = TempFolder()
    Private ReadOnly data As String = FoxFolder(Directory.CreateDirectory(Path.Combine(root, "data")).FullName)
    Private ReadOnly tmp As String = FoxFolder(Directory.CreateDirectory(Path.Combine(root, "tmp")).FullName)
    Private ReadOnly device As String = Path.Combine(root, "device")
    ''' <summary>
    ''' Mid with start 1 and length 3 keeps the first three characters of the program folder: a
    ''' startup path of C:\App gives C:\Temp, and /opt/app gives /opTemp.
    ''' </summary>
    Private ReadOnly trip As String = Mid(Application.StartupPath, 1, 3) & "Temp"
    ''' <summary>
    ''' This is read at field initialisation, before the constructor creates the folder, so Dispose
    ''' deletes trip only when this test made it. A trip folder that already existed is kept and
    ''' loses only its .dbf files.
    ''' </summary>
    Private ReadOnly tripMade As Boolean = Not Directory.Exists(trip)
    Private ReadOnly ini As String = Path.Combine(Application.StartupPath, "main.ini")
    Private ReadOnly cwd As String = Environment.CurrentDirectory
    Private ReadOnly onDevice As String = Path.Combine(device, "My Documents", "distr.sdf")
    ''' <summary>
    ''' Keys are the dialog's type name ("FolderBrowserDialog", "SaveFileDialog" or
    ''' "OpenFileDialog"). A dialog with no entry makes answers(kind) throw KeyNotFoundException
    ''' inside the timer tick.
    ''' </summary>
    Private ReadOnly answers As New Dictionary(Of String, String)    ' file dialogs: title/kind -> path
    ''' <summary>
    ''' The timer polls open forms every 50 ms, but only between Start and Stop in Click. The
    ''' WithEvents declaration is what ties answerer_Tick to it.
    ''' </summary>
    Private WithEvents answerer As New Timer With {.Interval = 50}

    Public Sub New()
        ' onDevice lies in this folder, so the folder must exist before HandHeld or a send writes
        ' distr.sdf there.
        Directory.CreateDirectory(Path.Combine(device, "My Documents"))
        ' The variable is set before any form is created because the forms look for the device
        ' when they load. A test that wants no device points it at the missing root\none folder
        ' instead.
        Environment.SetEnvironmentVariable("RAPI_DEVICE_ROOT", device)
        ' Relative paths used by the programs resolve under root, and Dispose puts the old
        ' directory back.
        Environment.CurrentDirectory = root
        Directory.CreateDirectory(trip)
        ' Clears tables left in the shared trip folder by an earlier test before FoxFolder(trip)
        ' prepares it again.
        For Each f In Directory.GetFiles(trip, "*.dbf") : File.Delete(f) : Next
        FoxFolder(trip)
        ' The ftp password is written in plain text and serv_ch1 as 1, and the load test expects
        ' PPC_I to rewrite them as an encrypted password and 0. The FTP test swaps port 2121 for a
        ' free one. DirSrv and serv_tmp point the programs at this test's data and tmp folders.
        File.WriteAllText(ini, "[ftp_user]" & vbLf & "ftp_su1=u" & vbLf & "ftp_sp1=p" & vbLf & "serv_ch1=1" & vbLf & "server=127.0.0.1:2121" & vbLf &
                          "[path]" & vbLf & "DirSrv=" & data & vbLf & "serv_tmp=" & tmp & vbLf)
        For Each s In {"FENLEREN_RS", "FENLEREN_R_RS"}
            ' Clears the remembered backup folder, destination and seller kind so that no test
            ' sees another's choice. DeleteSetting throws when the section is absent, hence the
            ' empty Catch.
            Try : DeleteSetting(s) : Catch : End Try
        Next
        ' The rows share keys across folders: shop 30001, buyer 204000002 and product 101 appear
        ' both here and in the trip tables below. The 40 in klient_vali is the vali the send test
        ' looks for on the device.
        Fox(data, "INSERT INTO saq_dajg VALUES (1, 'Dairy', 1)")
        Fox(data, "INSERT INTO momcod (key_m, key_kl, name, misam) VALUES (30001, '204000002', 'Shop One', 'Rustaveli 1')")
        Fox(data, "INSERT INTO klients (key_kl, name) VALUES ('204000002', 'Buyer One')")
        Fox(data, "INSERT INTO produqti (key_p, bar_kod, name) VALUES (101, '4860001', 'Milk')")
        Satr(1)
        Fox(trip, "INSERT INTO saq_nashti VALUES (101, 5, 'Milk', 1, 'pc', 2.5, 12.5, 'Dairy', 2.0, 0, 0, 1)")
        Fox(trip, "INSERT INTO klient_vali VALUES (30001, '204000002', 'Shop One', 'Rustaveli 1', 'Buyer One', 40, 0)")
        Fox(trip, "INSERT INTO in_tp_ppc VALUES (1, 'Fridge')")
        Fox(trip, "INSERT INTO in_gr_ppc VALUES (1, 1, 'Big')")
        Fox(trip, "INSERT INTO in_st_ppc VALUES (1, 'Works', 1)")
        Fox(trip, "INSERT INTO invent_ppc VALUES (5, 30001, 'Shop One', '204000002', 'Rustaveli 1', 1, 'Fridge', 'Coke', 'N1', '', 1, 1)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied first because disposing a form removes it from the collection being
        ' walked.
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Dispose()
        Next
        Environment.CurrentDirectory = cwd
        Environment.SetEnvironmentVariable("RAPI_DEVICE_ROOT", Nothing)
        File.Delete(ini)
        If tripMade Then Directory.Delete(trip, True)
    End Sub

    ''' <summary>
    ''' Replaces the single trip header row. zdId is the trip number, which the trip-7 test sets to
    ''' something other than 1.
    ''' </summary>
    Private Sub Satr(ByVal zdId As Integer)
        Fox(trip, "DELETE FROM satr_id88")
        Fox(trip, "INSERT INTO satr_id88 VALUES (?, 'A-15', ?, 3, 'Driver', 1, 'AB123CD', '', '', '', 'Tbilisi')", zdId, New Date(2026, 12, 18))
    End Sub

    ' The forms as the programs start them.
    Private Function Imp() As PPC_imp.PPC_I
        Dim f As New PPC_imp.PPC_I()
        ' Load runs inside Show, so any box or dialog it raises happens within Answering.
        Answering(Sub() f.Show())
        Return f
    End Function

    Private Function Exp() As PPC_exp.PPC_E
        Dim f As New PPC_exp.PPC_E()
        Answering(Sub() f.Show())
        Return f
    End Function

    ' Clicks while message boxes are answered Yes (or closed) and file dialogs are given answers(kind).
    Private Sub Click(ByVal b As Button)
        ' Cleared on each click so the asserts see only the boxes this click raised.
        Messages.Clear()
        ' Started before the click because a modal box or dialog blocks PerformClick until the
        ' tick answers it.
        answerer.Start()
        Try
            b.PerformClick()
            ' Pump lets work posted by the click finish before the caller asserts. The Finally
            ' block stops the timer even when the click throws.
            Pump()
        Finally
            answerer.Stop()
        End Try
    End Sub

    ' A click that ends the program (End) ends its process: such a test runs again in a test host of
    ' its own (PPC_CHILD), which tells its folder back, and checks the outcome here.
    Private Function Ended(ByVal test As String) As String
        ' PPC_CHILD is set only in the child host. There the method writes the child's own root to
        ' the named file and returns Nothing, so the test body goes on to perform the ending
        ' click.
        Dim told As String = Environment.GetEnvironmentVariable("PPC_CHILD")
        If told IsNot Nothing Then File.WriteAllText(told, root) : Return Nothing
        ' Reruns just this test under dotnet vstest with output redirected. The output is read to
        ' the end before WaitForExit so that a full pipe cannot stall the child, and it becomes
        ' the assert message if child.txt is missing.
        Dim psi As New ProcessStartInfo("dotnet", "vstest """ & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Backend.Tests.dll") & """ --Tests:" & test) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        psi.EnvironmentVariables("PPC_CHILD") = Path.Combine(root, "child.txt")
        Using p = Process.Start(psi)
            Dim said As String = p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(120000))
            Assert.True(File.Exists(Path.Combine(root, "child.txt")), said)
        End Using
        ' Returns the child's root, so the caller asserts on the child's data and tmp folders
        ' rather than on this instance's.
        Return File.ReadAllText(Path.Combine(root, "child.txt"))
    End Function

    Private Sub answerer_Tick(sender As Object, e As EventArgs) Handles answerer.Tick
        ' Copied because answering a box or dialog closes it and changes OpenForms during the
        ' loop.
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            Dim t As Type = f.GetType()
            ' MessageBoxForm and DialogForm are internal form types of the Windows Forms
            ' implementation in use. Their private fields msgbox_text and owner give the shown
            ' text and the dialog object.
            If t.Name = "MessageBoxForm" Then
                Dim text As String = CStr(t.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                Messages.Add(text)
                Dim yes = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Yes")
                ' Boxes with a Yes button are answered Yes, so confirmations go ahead; boxes
                ' without one are simply closed.
                If yes IsNot Nothing Then yes.PerformClick() Else f.Close()
            ElseIf t.Name = "DialogForm" Then
                Dim dlg As Object = t.GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                ' kind is the dialog's type name, and it picks the path to use from answers.
                Dim kind As String = dlg.GetType().Name
                If TypeOf dlg Is FolderBrowserDialog Then
                    CType(dlg, FolderBrowserDialog).SelectedPath = answers(kind)
                    ' The folder dialog takes SelectedPath directly, and its private okButton
                    ' accepts it. A file dialog instead gets the path typed into its file name box
                    ' and then its open/save button pressed.
                    Field(GetType(FolderBrowserDialog), dlg, "okButton").PerformClick()
                Else
                    CType(Field(GetType(FileDialog), dlg, "fileNameComboBox"), ComboBox).Text = answers(kind)
                    Field(GetType(FileDialog), dlg, "openSaveButton").PerformClick()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' GetField with NonPublic does not find private fields declared in a base class when asked on
    ''' the derived type. Callers therefore pass the declaring type, for example FileDialog for a
    ''' SaveFileDialog.
    ''' </summary>
    Private Shared Function Field(ByVal t As Type, ByVal o As Object, ByVal name As String) As Object
        Return t.GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(o)
    End Function

    ''' <summary>
    ''' The .sdf files are opened through Mono.Data.Sqlite, so they are read as SQLite databases.
    ''' This is also why the empty-database test expects SQLite's "no such table" text.
    ''' </summary>
    Private Shared Function Sdf(ByVal file As String, ByVal sql As String) As DataTable
        Dim t As New DataTable()
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
            Call New Mono.Data.Sqlite.SqliteDataAdapter(sql, c).Fill(t)
        End Using
        Return t
    End Function

    ' The hand-held after a day's work: PPC_I's distr.sdf with a new shop (99), one known shop and
    ' a waybill for each, and its registry key naming the file.
    Private Sub HandHeld()
        ' bazis_sheqmna on a fresh PPC_I creates the empty distr.sdf on the device, which the
        ' inserts then fill.
        Call New PPC_imp.PPC_I().bazis_sheqmna(onDevice)
        Using c As New SqlCeConnection("Data Source=" & onDevice)
            c.Open()
            ' Waybill 55 for new shop 99 is 10 Milk at 2.5 = 25, and waybill 56 for shop 30001 is
            ' 2 at 2.5 = 5. Shop 30001's address here, Rustaveli 2, differs from FoxPro's
            ' Rustaveli 1, and the posting test expects the device's address to win.
            For Each s In {"INSERT INTO mtavari (zd_id,zd_nom,date,key_rl,name_rl,real_tp) VALUES (1,'A-15','2026-12-18 00:00:00',3,'Driver',1)",
                           "INSERT INTO klients (key_m,key_kl,name_m,name_kl,misam,mobile,tel2) VALUES (99,'204000009','New Shop','New Buyer','Chavchavadze 5','555123','322000')",
                           "INSERT INTO klients (key_m,key_kl,name_m,name_kl,misam) VALUES (30001,'204000002','Shop One','Buyer One','Rustaveli 2')",
                           "INSERT INTO zd_ids VALUES (55,'0000001','204000009',25,'',1,99,'2026-12-18 10:00:00',25,1,0,1)",
                           "INSERT INTO zd_ids VALUES (56,'0000002','204000002',5,'',1,30001,'2026-12-18 11:00:00',5,1,0,1)",
                           "INSERT INTO gzis (Zd_Id,Id,BAR_CODE,W_NAME,UNIT_ID,UNIT_TXT,QUANTITY,PRICE,AMOUNT,VAT_TYPE) VALUES (55,1,'4860001','Milk',1,'pc',10,2.5,25,0)",
                           "INSERT INTO gzis (Zd_Id,Id,BAR_CODE,W_NAME,UNIT_ID,UNIT_TXT,QUANTITY,PRICE,AMOUNT,VAT_TYPE) VALUES (56,1,'4860001','Milk',1,'pc',2,2.5,5,0)"}
                Call New SqlCeCommand(s, c).ExecuteNonQuery()
            Next
        End Using
        ' The registry value names the file relative to the device root, which is the same file as
        ' onDevice.
        CERegistry.CurrentUser.CreateSubKey("RsGe").SetValue("db_fl_nm1", "My Documents\distr.sdf")
    End Sub

    ' ---- PPC_I ----

    <Fact>
    Public Sub Imp_load_reads_ini_and_tables_encrypts_the_ftp_password_and_finds_the_device()
        Dim f = Imp()
        Dim r As New IniReader.Org.Mentalis.Files.IniReader(ini)
        ' Loading rewrites the ini: ftp_sp1 now holds "p" encrypted with My_Ps1, and serv_ch1
        ' drops to 0.
        Assert.Equal("p", New DALRIVEX.Simple3Des(PPC_imp.PPC_I.My_Ps1).DecryptData(r.ReadString("ftp_user", "ftp_sp1", "")))
        Assert.Equal("0", r.ReadString("ftp_user", "serv_ch1", ""))
        Assert.Contains("A-15 (1 - 18.12.2026)", f.Text)
        ' The first rows of the goods, shops and inventory grids come from the trip tables seeded
        ' in the constructor.
        Assert.Equal({"Milk", "Shop One", "Coke"}, {f.DataGridView1.Rows(0).Cells(1).Value, f.DataGridView2.Rows(0).Cells(2).Value, f.DataGridView3.Rows(0).Cells(4).Value})
        Assert.True(f.Chk_nsh1.Checked AndAlso f.Chk_mag1.Checked)
        Assert.Equal("მოწყობილობა კავშირზეა", f.L_ppk.Text)
        Assert.True(f.R_pock.Checked)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Imp_refresh_shows_the_device_going_and_coming()
        Dim f = Imp()
        ' A missing folder as the device root reads as no device connected.
        Environment.SetEnvironmentVariable("RAPI_DEVICE_ROOT", Path.Combine(root, "none"))
        f.Bt_ppk_ref.PerformClick()
        Assert.Equal("მოწყობილობა მიერთებული არ არის", f.L_ppk.Text)
        Environment.SetEnvironmentVariable("RAPI_DEVICE_ROOT", device)
        f.Bt_ppk_ref.PerformClick()
        Assert.Equal("მოწყობილობა კავშირზეა", f.L_ppk.Text)
    End Sub

    <Fact>
    Public Sub Imp_backup_folder_is_chosen_and_remembered()
        Dim backup = Directory.CreateDirectory(Path.Combine(root, "backup")).FullName
        answers("FolderBrowserDialog") = backup
        ' Button1 opens the folder dialog, which the timer answers with backup.
        Click(Imp().Button1)
        Assert.Equal(backup, GetSetting("FENLEREN_RS", "imp", "cur_bac_dir", ""))
        ' A second form reads the remembered folder back from the FENLEREN_RS setting.
        Assert.Equal(backup, Imp().TextBox1.Text)
    End Sub

    <Fact>
    Public Sub Imp_destination_is_remembered_when_no_device_is_connected()
        ' The first form stays open, and checking FTP on it is what stores the choice. The second
        ' form, finding no device, shows FTP rather than the device option.
        Imp().Rb_ftp.Checked = True
        Environment.SetEnvironmentVariable("RAPI_DEVICE_ROOT", Path.Combine(root, "none"))
        Dim f = Imp()
        Assert.True(f.Rb_ftp.Checked)
        Assert.False(f.R_pock.Checked)
    End Sub

    <Fact>
    Public Sub Imp_sends_distr_sdf_to_the_device_keeping_the_old_one_in_the_backup_folder()
        Dim backup = Directory.CreateDirectory(Path.Combine(root, "backup")).FullName
        SaveSetting("FENLEREN_RS", "imp", "cur_bac_dir", backup)
        ' The device already holds a database with two waybills, and that file is what must reach
        ' the backup folder.
        HandHeld()
        Click(Imp().Bt_PPC_Imp)
        ' The first box is the warning, which the timer answers Yes; the second reports the end of
        ' the upload.
        Assert.Equal({"გაფრთხილებთ! პოკეტში ყველა გატარებული მონაცემი განადგურდება!!!" & vbNewLine & "გავაგრძელო?!", "ატვირთვა დასრულდა"}, Messages)
        Assert.Equal("1 A-15 3 Driver 1 AB13CD", String.Join(" ", Sdf(onDevice, "SELECT zd_id,zd_nom,key_rl,name_rl,real_tp,car_nom1 FROM mtavari").Rows(0).ItemArray))
        Assert.Equal("101 Milk 5 2.5 1", String.Join(" ", Sdf(onDevice, "SELECT BAR_CODE,W_NAME,QUANTITY,PRICE,key_dg FROM gzis").Rows(0).ItemArray))
        Assert.Equal(1, Sdf(onDevice, "SELECT * FROM klients WHERE key_m=30001 AND vali=40").Rows.Count)
        Assert.Equal(1, Sdf(onDevice, "SELECT * FROM inventari").Rows.Count)
        Dim old = Directory.GetFiles(backup).Single()
        ' The 3 in the backup name is the trip's key_rl from satr_id88.
        Assert.StartsWith("distr 3 ", Path.GetFileName(old))
        ' The backup still has HandHeld's two waybills, which shows the old file is copied before
        ' the new one replaces it.
        Assert.Equal(2, Sdf(old, "SELECT * FROM zd_ids").Rows.Count)
    End Sub

    <Fact>
    Public Sub Imp_saves_distr_sdf_in_a_chosen_folder()
        Dim target = Path.Combine(root, "out.sdf")
        answers("SaveFileDialog") = target
        Dim f = Imp()
        ' The computer option sends the file through the save dialog, which is answered with
        ' target.
        f.R_pc.Checked = True
        Click(f.Bt_PPC_Imp)
        Assert.Equal("მონაცემები გადაცემულია დასრულდა", Messages.Last())
        Assert.Equal(1, Sdf(target, "SELECT * FROM gzis WHERE zd_id=1").Rows.Count)
    End Sub

    <Fact>
    Public Sub Imp_uploads_distr_sdf_to_the_ftp_server()
        Dim served = Directory.CreateDirectory(Path.Combine(root, "ftp")).FullName
        Dim port As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ' Port 0 lets the system pick a free port, which is read back and then released for the
        ' FTP server to take.
        l.Start() : port = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        File.WriteAllText(ini, File.ReadAllText(ini).Replace("127.0.0.1:2121", "127.0.0.1:" & port))
        ' pyftpdlib serves the served folder with write access for user u and password p, the same
        ' pair main.ini gives PPC_I.
        Using ftp = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & port & " -w -u u -P p -d " & served) With {.UseShellExecute = False, .RedirectStandardError = True})
            Try
                ' Waits up to 100 × 100 ms = 10 seconds for the server to accept a connection
                ' before clicking.
                For i = 1 To 100
                    Try
                        Using c As New Net.Sockets.TcpClient("127.0.0.1", port) : End Using
                        Exit For
                    Catch ex As Net.Sockets.SocketException
                        Threading.Thread.Sleep(100)
                    End Try
                Next
                Dim f = Imp()
                f.Rb_ftp.Checked = True
                Click(f.Bt_PPC_Imp)
                Assert.Equal("ატვირთვა წარმატებით განხორციელდა", Messages.Last())
                Assert.Equal(1, Sdf(Path.Combine(served, "distr.sdf"), "SELECT * FROM mtavari WHERE zd_id=1").Rows.Count)
            Finally
                ' Kill runs even when an assert fails, so no server outlives the test.
                ftp.Kill()
            End Try
        End Using
    End Sub

    ' ---- PPC_E ----

    <Fact>
    Public Sub Exp_load_finds_the_device_and_the_remembered_kind()
        ' "No" remembered for distr makes the form start with the other kind, rb_pris1, checked.
        SaveSetting("FENLEREN_R_RS", "imp_tp", "distr", "No")
        HandHeld()
        Dim f = Exp()
        Assert.Equal("მოწყობილობა კავშირზეა", f.L_ppk.Text)
        Assert.True(f.R_pock.Enabled)
        Assert.True(f.rb_pris1.Checked)
    End Sub

    <Fact>
    Public Sub Exp_refresh_shows_the_device_going()
        HandHeld()
        Dim f = Exp()
        Environment.SetEnvironmentVariable("RAPI_DEVICE_ROOT", Path.Combine(root, "none"))
        f.Bt_ppk_ref.PerformClick()
        Assert.Equal("მოწყობილობა მიერთებული არ არის", f.L_ppk.Text)
        ' With the device gone, the device option is disabled and the computer option is chosen.
        Assert.False(f.R_pock.Enabled)
        Assert.True(f.R_pc.Checked)
    End Sub

    <Fact>
    Public Sub Exp_shows_an_sdf_chosen_on_this_computer()
        HandHeld()
        Dim copy = Path.Combine(root, "saved.sdf")
        File.Copy(onDevice, copy)
        answers("OpenFileDialog") = copy
        ' Setting the variable to Nothing removes it, so no device is found and the file must come
        ' from the open dialog.
        Environment.SetEnvironmentVariable("RAPI_DEVICE_ROOT", Nothing)
        Dim f = Exp()
        Click(f.Bt_PC_BD)
        Assert.Equal(copy, f.T_PC.Text)
        Click(f.Button1)
        ' The two rows are HandHeld's two waybills, read from the copy.
        Assert.Equal(2, f.Dgw_zed.Rows.Count)
    End Sub

    <Fact>
    Public Sub Exp_shows_the_hand_helds_waybills_shops_and_goods()
        ' Deleted first so that its existence afterwards shows the load wrote this working copy.
        File.Delete(Path.Combine(Path.GetTempPath(), "tmp.sdf"))
        HandHeld()
        Dim f = Exp()
        f.R_pock.Checked = True
        Click(f.Button1)
        Assert.Empty(Messages)
        Assert.Equal("3", f.T_key_rl.Text)
        Assert.True(f.rb_distr1.Checked)
        Assert.Equal({"0000001", "0000002"}, f.Dgw_zed.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("DataGridViewTextBoxColumn3").Value).Trim()))
        ' Both shops (new 99 and known 30001) and both goods lines are shown.
        Assert.Equal(2, f.Dgw_shops.Rows.Count)
        Assert.Equal(2, f.Dgw_saq.Rows.Count)
        Assert.True(File.Exists(Path.Combine(Path.GetTempPath(), "tmp.sdf")))
        Click(f.Button1)                           ' loading again replaces what the first load read
        Assert.Empty(Messages)
        Assert.Equal(2, f.Dgw_zed.Rows.Count)
    End Sub

    <Fact>
    Public Sub Exp_posts_the_new_shop_once_and_the_waybills_into_FoxPro()
        ' In the child this returns Nothing and the test performs the posting. In the parent it
        ' returns the child's root, whose data and tmp folders hold the result.
        Dim at As String = Ended("Backend.Tests.PPCTests.Exp_posts_the_new_shop_once_and_the_waybills_into_FoxPro")
        If at Is Nothing Then
            HandHeld()
            Dim f = Exp()
            f.R_pock.Checked = True
            Click(f.Button1)
            Click(f.bt_shop)                       ' "გადაცემა დასრულდა", then End
            Return
        End If
        Dim shops = FoxRows(Path.Combine(at, "data"), "SELECT key_m, key_kl, name, misam, mobtel, kat1 FROM momcod ORDER BY key_m")
        ' New shop 99 is stored under the next key after 30001, which is 30002, together with its
        ' mobile number. Known shop 30001 takes the device's address, Rustaveli 2.
        Assert.Equal({"30001 204000002 Shop One Rustaveli 2  0", "30002 204000009 New Shop Chavchavadze 5 555123 53"},
                     shops.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Trim(CStr(v))))))
        Assert.Equal(1, FoxRows(Path.Combine(at, "data"), "SELECT * FROM klients WHERE key_kl='204000009'").Rows.Count)
        ' The waybills get FoxPro keys 1 and 2 in order, key_gm 3 from the trip's key_rl, and the
        ' FoxPro shop keys. They also keep the device's waybill numbers, with ids 55 and 56 in
        ' rsge.
        Dim bills = FoxRows(Path.Combine(at, "tmp"), "SELECT key_zd, key_gm, key_mk, synotec_nom, rsge FROM synotec_t ORDER BY key_zd")
        Assert.Equal({"1 3 30002 0000001 55", "2 3 30001 0000002 56"}, bills.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Trim(CStr(v))))))
        ' Quantities and sums are the device's: 10 × 2.5 = 25 and 2 × 2.5 = 5, formatted without
        ' trailing zeros.
        Assert.Equal({"1 101 10 25", "2 101 2 5"}, FoxRows(Path.Combine(at, "tmp"), "SELECT key_zd, key_p, raod, tanxa_2 FROM qseli_t ORDER BY key_zd").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) CDec(v).ToString("0.##")))))
    End Sub

    <Fact>
    Public Sub Exp_exit_remembers_the_kind_of_seller()
        ' bt_cancel ends the program, so the setting is checked in the parent after the child has
        ' run.
        If Ended("Backend.Tests.PPCTests.Exp_exit_remembers_the_kind_of_seller") Is Nothing Then
            Dim f = Exp()
            f.rb_pris1.Checked = True
            f.bt_cancel.PerformClick()
            Return
        End If
        Assert.Equal("No", GetSetting("FENLEREN_R_RS", "imp_tp", "distr", ""))
    End Sub

    ' ---- error paths ----

    <Fact>
    Public Sub Without_a_device_nothing_is_sent_and_the_device_cannot_be_read()
        Dim f = Imp()
        ' The variable changes after the form has loaded, so the form still saw a device and the
        ' send itself must find it gone.
        Environment.SetEnvironmentVariable("RAPI_DEVICE_ROOT", Path.Combine(root, "none"))
        Click(f.Bt_PPC_Imp)
        Assert.Equal({"პოკეტი კავშირზე არ არის"}, Messages)
        Assert.False(File.Exists(onDevice))
        Dim e = Exp()
        Assert.False(e.R_pock.Enabled)
        Assert.True(e.R_pc.Checked)
    End Sub

    <Fact>
    Public Sub Without_code_1_on_the_command_line_a_trip_other_than_1_is_not_sent()
        ' The test host's command line ("--port ...") is no "1|..." code for PPC_I.
        Satr(7)
        ' With trip 7 and no code 1 on the command line, the send stops before writing anything,
        ' and the message ends with the trip number.
        Click(Imp().Bt_PPC_Imp)
        Assert.Equal("დაშვებულია შეცდომა1 = 7", Messages.Last())
        Assert.False(File.Exists(onDevice))
    End Sub

    <Fact>
    Public Sub An_sdf_without_the_tables_is_reported_and_shows_nothing()
        Dim empty = Path.Combine(root, "empty.sdf")
        ' SqlCeEngine creates a database with no tables, so loading fails at the first table it
        ' reads, mtavari.
        Call New SqlCeEngine("Data Source=" & empty).CreateDatabase()
        Environment.SetEnvironmentVariable("RAPI_DEVICE_ROOT", Nothing)
        Dim f = Exp()
        f.T_PC.Text = empty
        Click(f.Button1)
        Assert.Contains("no such table: mtavari", Messages.Single())
        Assert.Equal(0, f.Dgw_zed.Rows.Count)
    End Sub
End Class
