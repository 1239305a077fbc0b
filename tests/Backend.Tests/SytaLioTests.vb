' Tests SytaLio's settings form and tray window against settings in the current user's registry, a
' MariaDB database and the WayBills service. The constructor records the values of every settings
' subkey and of the Run key, then deletes the settings key. xUnit calls Dispose after each test,
' and it puts those values back. A test writes settings with My_Save_Setting, builds data with
' NewDatabase or Waybill, and calls Start, which shows frm_Mtavari and waits until its start timer
' stops. The checks then read the message boxes, timers and visibility.
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports SytaLio

' SytaLio keeps its settings in the current user's registry (on Mono: files under ~/.mono/registry).
' Each test starts with none and the user's own are put back afterwards. Its SQL Server databases
' are MariaDB databases on 127.0.0.1:3306 (started by stubs/mariadb), set up here through the
' mariadb client as root.
Public Class SytaLioTests
    Implements IDisposable

    ''' <summary>
    ''' Each settings section is a subkey here, such as rs.ge, SqlSrv or Interval.
    ''' </summary>
    Private Const Key As String = "SOFTWARE\FENLEREN\SytaLio"
    ''' <summary>
    ''' The autostart entry saved by chk_avt lives under this key, so it is recorded and put back.
    ''' </summary>
    Private Const Run As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
    Private Const Db As String = "sytalio_test"
    ''' <summary>
    ''' Maps a key path to the names and values it held before the test.
    ''' </summary>
    Private ReadOnly saved As New Dictionary(Of String, Dictionary(Of String, Object))

    Public Sub New()
        Using k = Registry.CurrentUser.OpenSubKey(Key)
            ' The ?. operator gives Nothing when the key is absent, and the If turns that into an
            ' empty array.
            For Each s In If(k?.GetSubKeyNames(), {})
                Keep(Key & "\" & s)
            Next
        End Using
        Keep(Run)
        ' False means a missing key is not an error.
        Registry.CurrentUser.DeleteSubKeyTree(Key, False)
    End Sub

    Private Sub Keep(ByVal name As String)
        Using k = Registry.CurrentUser.OpenSubKey(name)
            ' Only keys that exist are recorded, so a key that did not exist has nothing to
            ' restore.
            If k IsNot Nothing Then saved(name) = k.GetValueNames().ToDictionary(Function(n) n, Function(n) k.GetValue(n))
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The whole tree is removed first. Each recorded key is then recreated, values the test
        ' added are deleted, and the recorded ones are written back.
        Registry.CurrentUser.DeleteSubKeyTree(Key, False)
        For Each s In saved
            Using k = Registry.CurrentUser.CreateSubKey(s.Key)
                For Each n In k.GetValueNames().Except(s.Value.Keys)
                    k.DeleteValue(n)
                Next
                For Each v In s.Value
                    k.SetValue(v.Key, v.Value)
                Next
            End Using
        Next
    End Sub

    Private Shared Sub Sql(ByVal statements As String)
        ' The statements are wrapped in double quotes for the -e argument, so they must not
        ' contain any. A non-zero exit code fails the test.
        Dim p = Process.Start(New ProcessStartInfo("mariadb", "-e """ & statements & """") With {.UseShellExecute = False})
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
    End Sub

    ' A database with open waybills 101 (zedds) and loadings 201, 202 (datvirtva), and rows that
    ' do not count: archived, not sent, or answered.
    Private Shared Sub NewDatabase()
        ' The database is dropped and rebuilt so every test starts from these rows. Startup lists
        ' exactly 101, 201 and 202. 101 is listed once though it has two rows, while 102 and 204
        ' are archived, 103 has srv_rd1 0, and 203 has chab 1.
        Sql("DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & "; " &
            "CREATE USER IF NOT EXISTS 'sytalio'@'%' IDENTIFIED BY 'sytalio_ps'; GRANT ALL ON " & Db & ".* TO 'sytalio'@'%'; USE " & Db & "; " &
            "CREATE TABLE zedds (key_rl INT, arx INT, srv_rd1 INT); CREATE TABLE datvirtva (key_rl INT, arx INT, chab INT); " &
            "INSERT INTO zedds VALUES (101,0,1),(101,0,2),(102,1,1),(103,0,0); INSERT INTO datvirtva VALUES (201,0,0),(202,0,NULL),(203,0,1),(204,1,0);")
    End Sub

    ' The settings the settings form saves, for databases baza (names joined by "|").
    Private Shared Sub Servers(ByVal baza As String, ByVal baza_nm As String)
        My_Save_Setting("", "", "serv_ip", "127.0.0.1")
        My_Save_Setting("", "", "serv_port", "3306")
        My_Save_Setting("", "", "serv_use", "sytalio")
        ' The server password is stored encrypted, just as the settings form stores it.
        My_Save_Setting("", "", "serv_ps", wrapper.EncryptData("sytalio_ps"))
        ' baza and baza_nm are matched by position, so "no_such_db|x" goes with "Base X|Base A".
        My_Save_Setting("", "", "baza", baza)
        My_Save_Setting("", "", "baza_nm", baza_nm)
    End Sub

    ' One database, switched off: the program starts without asking for settings and checks nothing.
    Private Shared Sub NoDatabase()
        My_Save_Setting("", "", "baza", "off")
        My_Save_Setting("", "SqlSrv", "chk_1", "False")
    End Sub

    ' Account n as the settings form saves it.
    Private Shared Sub Account(ByVal n As Integer, ByVal su As String, ByVal sp As String)
        ' For account 2 the keys are rs2_nm, rs2_us and rs2_ps in the rs.ge section.
        My_Save_Setting("", "rs.ge", "rs" & n & "_nm", "Acc " & n)
        My_Save_Setting("", "rs.ge", "rs" & n & "_us", su)
        My_Save_Setting("", "rs.ge", "rs" & n & "_ps", wrapper.EncryptData(sp))
    End Sub

    ' On the WayBills stand-in (stubs/serve, seeded users): seller1 sends buyer1 an active waybill,
    ' and buyer1 rejects it when asked to.
    Private Shared Sub Waybill(Optional ByVal reject As Boolean = False)
        Dim x As New Xml.XmlDocument()
        x.LoadXml("<WAYBILL><TYPE>3</TYPE><STATUS>1</STATUS><BUYER_TIN>204000002</BUYER_TIN><CHEK_BUYER_TIN>1</CHEK_BUYER_TIN>" &
                  "<GOODS_LIST><GOODS><W_NAME>ჩაი</W_NAME><UNIT_ID>1</UNIT_ID><QUANTITY>1</QUANTITY><PRICE>2</PRICE><AMOUNT>2</AMOUNT></GOODS></GOODS_LIST></WAYBILL>")
        ' seller1 saves the waybill for buyer 204000002, who is buyer1.
        Dim id = CInt(prox_zd.save_waybill("seller1", "seller1pass", x.DocumentElement).Item("ID").InnerText)
        ' The rejection is made as buyer1 and must succeed.
        If reject Then Assert.True(prox_zd.reject_waybill("buyer1", "buyer1pass", id))
    End Sub

    Private Shared Sub Wait(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim until = Now.AddSeconds(seconds)
        ' Waiting ends silently after the given seconds; the test's next assertion reports the
        ' failure.
        Do Until done() OrElse Now > until
            Pump()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ' Starts the tray window as the program does; its first timer tick hides it and runs the
    ' startup check.
    Private Shared Function Start() As frm_Mtavari
        Dim f As New frm_Mtavari()
        f.Show()
        ' The start timer disabling itself marks the end of the first tick and of the startup
        ' check.
        Wait(Function() Not f.tmr_start.Enabled)
        Pump()
        Return f
    End Function

    <Fact>
    Public Sub Settings_dialog_saves_servers_accounts_and_autostart_and_loads_them_back()
        Using f As New frm_Setting()
            f.Show()
            f.T_serv_ip.Text = "127.0.0.1" : f.T_serv_port.Text = "3306" : f.T_serv_user.Text = "sytalio" : f.T_serv_ps.Text = "sytalio_ps"
            f.T_baza1.Text = Db : f.T_bnm1.Text = "Base A" : f.Ch_2.Checked = False
            f.T_rsnm1.Text = "Acc 1" : f.T_rsus1.Text = "user1" : f.T_rspss1.Text = "pass1"
            ' "0930" is stored as "09:30".
            f.int_2.Value = 0 : f.tm1_str.Text = "0930" : f.chk_avt.Checked = True
            f.bt_shenaxva.PerformClick()
        End Using
        ' Only the first of the five database slots is filled, so the four empty ones leave
        ' "||||".
        Assert.Equal(Db & "||||", My_Get_Setting("", "", "baza", ""))
        Assert.Equal("sytalio", My_Get_Setting("", "", "serv_use", ""))
        ' The account password is not stored as typed.
        Assert.NotEqual("pass1", My_Get_Setting("", "rs.ge", "rs1_ps", ""))
        Assert.Equal("09:30", My_Get_Setting("", "Interval", "Int_tmstr1", ""))
        Using f As New frm_Setting()
            f.Show()
            Assert.Equal(Db, f.T_baza1.Text)
            Assert.Equal("Base A", f.T_bnm1.Text)
            ' On reload the saved server password shows in T_serv_ps0, and the input box stays
            ' empty.
            Assert.Equal("sytalio_ps", f.T_serv_ps0.Text)
            Assert.Equal("", f.T_serv_ps.Text)
            ' The password typed into T_rspss1 comes back decrypted in T_rsps1.
            Assert.Equal("pass1", f.T_rsps1.Text)
            Assert.False(f.Ch_2.Checked)
            Assert.True(f.chk_avt.Checked)
            ' Clearing autostart and saving again must hold on the next load.
            f.chk_avt.Checked = False
            f.bt_shenaxva.PerformClick()
        End Using
        Using f As New frm_Setting()
            f.Show()
            Assert.False(f.chk_avt.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Settings_dialog_tests_the_sql_server_connection()
        NewDatabase()
        Using f As New frm_Setting()
            f.Show()
            f.T_serv_ip.Text = "127.0.0.1" : f.T_serv_port.Text = "3306" : f.T_serv_user.Text = "sytalio"
            f.T_serv_ps.Text = "sytalio_ps" : f.T_baza1.Text = Db
            Answering(Sub() f.bt_mssql_shem1.PerformClick())
            Assert.Contains("დაკავშირება შედგა", Messages.Single())
            f.T_serv_ps.Text = "wrong"
            Answering(Sub() f.bt_mssql_shem1.PerformClick())
            Assert.DoesNotContain("დაკავშირება შედგა", Messages.Single())
        End Using
    End Sub

    ' Service users are the stand-in's seeded ones (stubs/services/App_Data/data.xml).
    <Fact>
    Public Sub Settings_dialog_tests_the_service_login()
        Using f As New frm_Setting()
            f.Show()
            f.T_rsus1.Text = "buyer1" : f.T_rspss1.Text = "buyer1pass"
            Answering(Sub() f.bt_rs1.PerformClick())
            Assert.Contains("მონაცემები სწორია", Messages.Single())
            f.T_rspss1.Text = "wrong"
            Answering(Sub() f.bt_rs1.PerformClick())
            Assert.Contains("სერვისის მომხმარებელი ან პაროლი არასწორია", Messages.Single())
        End Using
    End Sub

    <Fact>
    Public Sub Startup_check_lists_open_waybills_and_loadings_and_brings_the_window_up()
        NewDatabase()
        Servers(Db, "Base A")
        Using f = Start()
            ' The carriage returns are removed so the lines compare with LF alone.
            Assert.Equal("Base A - ზედნადებები: 101" & vbLf & "Base A - დატვირთვა: 201" & vbLf & "Base A - დატვირთვა: 202", f.T_msg.Text.Replace(vbCr, "").Trim())
            Assert.True(f.Visible)
            ' The balloon shows the last item found, loading 202.
            Assert.Equal("Base A - 202", f.NotifyIcon1.BalloonTipText)
            Assert.True(f.Tm_sound.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Periodic_check_lists_what_came_in_since()
        NewDatabase()
        Servers(Db, "Base A")
        Using f = Start()
            Assert.True(f.Timer1.Enabled)
            ' Row 105 arrives after startup. Shortening Timer1 makes its next periodic check
            ' happen quickly.
            Sql("INSERT INTO " & Db & ".zedds VALUES (105,0,1)")
            f.Timer1.Interval = 50
            Wait(Function() f.T_msg.Text.Contains("105"))
            Assert.Contains("Base A - ზედნადებები: 105", f.T_msg.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Refresh_from_toolbar_and_tray_menu_checks_again()
        NewDatabase()
        ' With everything archived the startup check finds nothing, and the window stays hidden.
        Sql("UPDATE " & Db & ".zedds SET arx=1; UPDATE " & Db & ".datvirtva SET arx=1;")
        Servers(Db, "Base A")
        Using f = Start()
            Assert.Equal("", f.T_msg.Text)
            Assert.False(f.Visible)
            Sql("UPDATE " & Db & ".zedds SET arx=0 WHERE key_rl=101")
            ' The toolbar refresh checks at once: the list is updated by the time the click
            ' returns.
            f.ToolStripButton2.PerformClick()
            Assert.Equal("Base A - ზედნადებები: 101", f.T_msg.Text.Trim())
            Assert.True(f.Tm_sound.Enabled)
            Sql("UPDATE " & Db & ".zedds SET arx=1")
            ' An empty result clears the list, stops the sound and sets the tray text.
            f.UpdateToolStripMenuItem.PerformClick()
            Assert.Equal("", f.T_msg.Text)
            Assert.False(f.Tm_sound.Enabled)
            Assert.Equal("სიახლეები არ არის", f.NotifyIcon1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Closing_hides_the_window_to_the_tray_and_the_tray_menu_brings_it_back()
        ' With a database setting saved, startup does not open the settings dialog.
        NoDatabase()
        Using f = Start()
            Assert.False(f.Visible)
            ' Opening the window from the tray hides the tray icon. Close hides the window again
            ' and shows the icon.
            f.GashlaToolStripMenuItem.PerformClick()
            Assert.True(f.Visible)
            Assert.False(f.NotifyIcon1.Visible)
            f.Close()
            Assert.False(f.Visible)
            Assert.True(f.NotifyIcon1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Mute_button_switches_the_repeating_sound_off_and_on()
        NoDatabase()
        Using f = Start()
            ' flg_vl1 is private, so it is read by reflection after each click.
            Dim sound = GetType(frm_Mtavari).GetField("flg_vl1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            f.bt_volume.PerformClick()
            Assert.False(CBool(sound.GetValue(f)))
            f.bt_volume.PerformClick()
            Assert.True(CBool(sound.GetValue(f)))
        End Using
    End Sub

    <Fact>
    Public Sub Incoming_waybill_check_lists_the_accounts_that_received_waybills()
        ' The waybill has to exist before startup so that the first check for buyer1 sees it.
        Waybill()
        NoDatabase()
        Account(1, "buyer1", "buyer1pass")
        Using f = Start()
            Assert.Equal("Acc 1 - შემოსავალი:", f.T_rs_msg.Text.Trim())
            Assert.True(f.Visible)
            Assert.True(f.Timer2.Enabled)
            Assert.True(f.Tm_sound.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Rejected_waybill_check_runs_once_in_the_background()
        Waybill(reject:=True)
        NoDatabase()
        Account(1, "seller1", "seller1pass")
        Using f = Start()
            ' Timer3 is shortened so its background check runs soon. Its message carries today's
            ' date and the buyer's name, and the timer then switches itself off.
            f.Timer3.Interval = 50
            Wait(Function() f.T_rs2_msg.Text.Length > 0)
            Assert.Contains("Acc 1 - უარყოფა: " & Today.ToString("dd.MM.yyyy") & " - შპს მყიდველი", f.T_rs2_msg.Text)
            Assert.False(f.Timer3.Enabled)
        End Using
    End Sub

    ' Rules the jobs rest on.

    <Fact>
    Public Sub Accounts_are_checked_at_startup_and_any_account_starts_the_timers()
        Waybill()
        NoDatabase()
        ' Filling account slot 2 alone is enough to start both service timers.
        Account(2, "buyer1", "buyer1pass")
        Using f = Start()
            Assert.Equal("Acc 2 - შემოსავალი:", f.T_rs_msg.Text.Trim())
            Assert.True(f.Timer2.Enabled)
            Assert.True(f.Timer3.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub A_refused_login_lists_nothing_incoming_and_reports_its_code()
        NoDatabase()
        ' A wrong password leaves the incoming list empty and reports the service's code, -100, in
        ' T_rs2_msg.
        Account(1, "buyer1", "wrong")
        Using f = Start()
            f.Timer3.Interval = 50
            Wait(Function() f.T_rs2_msg.Text.Length > 0)
            Assert.Equal("", f.T_rs_msg.Text)
            Assert.Equal("Acc 1 - შეცდომა: -100", f.T_rs2_msg.Text.Trim())
        End Using
    End Sub


    <Fact>
    Public Sub First_run_without_databases_opens_the_settings_and_starts_no_checks()
        Dim shown As Boolean = False
        ' No settings exist, so startup opens frm_Setting. This timer records that it appeared and
        ' closes it so the start can finish.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub() Application.OpenForms.OfType(Of frm_Setting)().ToList().ForEach(Sub(s)
                                                                                                        shown = True
                                                                                                        s.Close()
                                                                                                    End Sub)
        closer.Start()
        Using f = Start()
            closer.Stop()
            Assert.True(shown)
            Assert.False(f.Timer1.Enabled)
            Assert.False(f.Timer2.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Database_switched_off_is_skipped_and_one_that_fails_to_open_is_passed_over()
        NewDatabase()
        ' The first database does not exist.
        Servers("no_such_db|" & Db, "Base X|Base A")
        ' While chk_1 is False the failed database is passed over with no error shown. Once it is
        ' True, a refresh still lists Base A and fills lbl_error.
        My_Save_Setting("", "SqlSrv", "chk_1", "False")
        Using f = Start()
            Assert.Contains("Base A - ზედნადებები: 101", f.T_msg.Text)
            Assert.DoesNotContain("Base X", f.T_msg.Text)
            My_Save_Setting("", "SqlSrv", "chk_1", "True")
            f.ToolStripButton2.PerformClick()
            Assert.Contains("Base A - ზედნადებები: 101", f.T_msg.Text)
            Assert.NotEqual("", f.lbl_error.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Time_window_sets_the_interval_ten_times_longer_while_something_is_open()
        ' The stop hour is excluded, so no window holds 23:xx.
        If Now.Hour = 23 Then Return
        NewDatabase()
        Servers(Db, "Base A")
        ' Window 1 runs from the current hour to the next with a 2-minute interval. Window 2's
        ' interval is 0 and window 3 has no start time, so only flg_tm1 is set.
        My_Save_Setting("", "Interval", "Int_Vl1", "2")
        My_Save_Setting("", "Interval", "Int_tmstr1", Now.ToString("HH") & ":00")
        My_Save_Setting("", "Interval", "Int_tmstp1", Now.AddHours(1).ToString("HH") & ":00")
        My_Save_Setting("", "Interval", "Int_Vl2", "0")
        My_Save_Setting("", "Interval", "Int_Vl3", "7")
        My_Save_Setting("", "Interval", "Int_tmstr3", "--:--")
        Using f = Start()
            Assert.True(flg_tm1)
            Assert.False(flg_tm2)
            Assert.False(flg_tm3)
            ' While something is open the interval is 2 × 60000 × 10 = 1,200,000 ms. Once
            ' everything is archived and the list refreshed, it falls back to 120,000 ms.
            Assert.Equal(2 * 60000 * 10, f.Timer1.Interval)
            Sql("UPDATE " & Db & ".zedds SET arx=1; UPDATE " & Db & ".datvirtva SET arx=1;")
            f.ToolStripButton2.PerformClick()
            Assert.Equal(2 * 60000, f.Timer1.Interval)
        End Using
    End Sub
End Class
