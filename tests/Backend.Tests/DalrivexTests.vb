' Drives the DALRIVEX Mtavari form inside the test process against a users.dbf in the program's
' startup folder, then reads the table back through FoxRows and Fox to check what each button
' stored. Every test starts with no users.dbf, so most first call CreateTable, then add users
' through AddUser and select grid rows through Pick before pressing save or delete. One test
' instead starts a copy of the program as a separate process to check the ini file it writes on
' start.
Imports System.Windows.Forms

' DALRIVEX (002): the service users in users.dbf beside the program, through its Mtavari form.
Public Class DalrivexTests
    Implements IDisposable
    ''' <summary>
    ''' Temporary folder that replaces the VelroZo path in the config copy used by the start test;
    ''' that test expects myinfo.ini to appear here.
    ''' </summary>
    Private ReadOnly velroZo As String = TempFolder()
    Private ReadOnly program As String = Application.StartupPath
    Private ReadOnly form As DALRIVEX.Mtavari

    ''' <summary>
    ''' xUnit builds a new instance for each test, so deleting users.dbf here gives every test a
    ''' form that starts without the table.
    ''' </summary>
    Public Sub New()
        File.Delete(Path.Combine(program, "users.dbf"))
        form = New DALRIVEX.Mtavari()
        Answering(Sub() form.Show())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        File.Delete(Path.Combine(program, "users.dbf"))
    End Sub

    Private Function Users() As DataTable
        Return FoxRows(program, "SELECT * FROM users ORDER BY key_u")
    End Function

    Private Sub CreateTable()
        Answering(Sub() form.Button3.PerformClick())
    End Sub

    Private Sub Fill(ByVal note As String, ByVal user As String, ByVal pass As String)
        form.T_sn.Text = note
        form.T_user.Text = user
        form.T_pass.Text = pass
        form.T_baza.Text = "D:\data\"
        form.T_ini_fl.Text = "D:\main.ini"
    End Sub

    Private Sub AddUser(ByVal note As String, ByVal user As String, ByVal pass As String)
        form.bt_new.PerformClick()
        Fill(note, user, pass)
        form.Ch_enb1.Checked = True
        Answering(Sub() form.bt_save.PerformClick())
    End Sub

    ''' <summary>
    ''' The grid has no click method, so the private mouse-down handler is called directly with a
    ''' left press on column 1 of the given row, which is how the form picks a user.
    ''' </summary>
    Private Sub Pick(ByVal row As Integer)
        CallPrivate(form, "DataGridView1_CellMouseDown", form.DataGridView1,
                    New DataGridViewCellMouseEventArgs(1, row, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
    End Sub

    <Fact>
    Public Sub Start_records_the_program_folder_in_myinfo_ini_of_the_VelroZo_folder_its_config_names()
        Dim copy = TempFolder(), bin = AppDomain.CurrentDomain.BaseDirectory
        For Each f In Directory.GetFiles(bin, "*.dll").Append(Path.Combine(bin, "DALRIVEX.exe"))
            File.Copy(f, Path.Combine(copy, Path.GetFileName(f)))
        Next
        ' The copy's config gets the temporary folder in place of the VelroZo path, so the started
        ' program writes myinfo.ini where this test can read it.
        File.WriteAllText(Path.Combine(copy, "DALRIVEX.exe.config"),
                          File.ReadAllText(Path.Combine(bin, "DALRIVEX.exe.config")).Replace("C:\inetpub\wwwroot\VelroZo", velroZo))
        Dim ini As New IniReader.Org.Mentalis.Files.IniReader(Path.Combine(velroZo, "myinfo.ini"))
        Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("mono", "DALRIVEX.exe") With {.WorkingDirectory = copy, .UseShellExecute = False})
            Dim waited = Diagnostics.Stopwatch.StartNew()
            ' Polls every 200 ms for up to 60 s until the program has written the users path. The
            ' process is then killed whether or not the value appeared, so a timeout ends in a
            ' failed Assert rather than a hang.
            While ini.ReadString("path", "users", "") = "" AndAlso waited.Elapsed.TotalSeconds < 60
                Threading.Thread.Sleep(200)
            End While
            p.Kill()
        End Using
        ' The expected value is the copy folder with a trailing backslash appended.
        Assert.Equal(copy & "\", ini.ReadString("path", "users", ""))
    End Sub

    <Fact>
    Public Sub Without_users_dbf_the_table_is_created_and_the_empty_grid_shown()
        ' Button3 is the create-table button, shown while users.dbf is missing. The grid panel
        ' stays disabled until that button is used.
        Assert.True(form.Button3.Visible)
        Assert.False(form.SplitContainer1.Panel1.Enabled)
        CreateTable()
        Assert.True(File.Exists(Path.Combine(program, "users.dbf")))
        Assert.False(form.Button3.Visible)
        Assert.True(form.SplitContainer1.Panel1.Enabled)
        Assert.Equal(0, form.DataGridView1.Rows.Count)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub New_user_is_saved_with_its_password_encrypted_and_listed_in_Georgian()
        CreateTable()
        AddUser(ChrW(4304) & ChrW(4305), "gio", "secret")
        Dim row As DataRow = Users().Rows.Cast(Of DataRow)().Single()
        Assert.Equal("gio", row("user"))
        Assert.Equal("secret", New DALRIVEX.Simple3Des("ENCRYPTION_KEY_PLACEHOLDER").DecryptData(row("pass")))
        ' ChrW 4304 and 4305 are Georgian letters. The row must hold characters 1040 and 1041,
        ' each 3264 lower, while the grid shows the Georgian letters again.
        Assert.Equal(ChrW(1040) & ChrW(1041), row("sn"))            ' stored in the old font's codes
        Assert.Equal(1, row("enb1"))
        Assert.Equal(ChrW(4304) & ChrW(4305), form.DataGridView1.Rows(0).Cells("sn").Value)
        Assert.Equal("New", form.bt_new.Tag)
        Assert.True(form.T_user.ReadOnly)
    End Sub

    <Fact>
    Public Sub New_then_cancel_goes_back_to_browsing()
        CreateTable()
        AddUser("a", "gio", "secret")
        Pick(0)
        form.bt_new.PerformClick()
        Assert.Equal("", form.T_user.Text)
        Assert.False(form.T_user.ReadOnly)
        Assert.False(form.DataGridView1.Enabled)
        form.bt_new.PerformClick()
        Assert.Equal("New", form.bt_new.Tag)
        Assert.True(form.DataGridView1.Enabled)
        Answering(Sub() form.B_delete_us.PerformClick())      ' the new record forgot the pick
        Assert.Equal(1, Users().Rows.Count)
    End Sub

    <Fact>
    Public Sub Picked_user_is_changed_and_keeps_its_password_unless_a_new_one_is_given()
        CreateTable()
        AddUser("a", "gio", "secret")
        AddUser("b", "nino", "pw")
        ' flg_ufl is changed outside the form and upd_tbl reloads the grid. This shows that a
        ' field the form does not edit survives the save below.
        Fox(program, "UPDATE users SET flg_ufl='abc' WHERE user='nino'")
        CallPrivate(form, "upd_tbl")
        Assert.Equal(True, form.DataGridView1.Rows(1).Cells("enb1").FormattedValue)
        Assert.Equal(False, form.DataGridView1.Rows(1).Cells("admin_ufl").FormattedValue)
        Pick(1)
        Assert.Equal("nino", form.T_user.Text)
        Assert.True(form.Ch_enb1.Checked)
        ' A picked user's password box stays empty. Saving with it empty must keep the stored
        ' pass, which is checked below by decrypting it.
        Assert.Equal("", form.T_pass.Text)
        form.Ch_enb1.Checked = False
        form.T_baza.Text = "E:\other\"
        Answering(Sub() form.bt_save.PerformClick())
        ' Users() orders by key_u, so Rows(1) is taken as nino, the second user added.
        Dim nino As DataRow = Users().Rows(1)
        Assert.Equal(0, nino("enb1"))
        Assert.Equal(False, form.DataGridView1.Rows(1).Cells("enb1").FormattedValue)
        Assert.Equal("E:\other\", nino("baza"))
        ' Trim is needed because the DBF character column comes back padded with spaces.
        Assert.Equal("abc", Trim(nino("flg_ufl")))
        Assert.Equal("pw", New DALRIVEX.Simple3Des("ENCRYPTION_KEY_PLACEHOLDER").DecryptData(nino("pass")))
        Pick(1)
        form.T_pass.Text = "new"
        Answering(Sub() form.bt_save.PerformClick())
        Assert.Equal("new", New DALRIVEX.Simple3Des("ENCRYPTION_KEY_PLACEHOLDER").DecryptData(Users().Rows(1)("pass")))
        ' The save changed only the picked row: gio, added first, still has enb1 set.
        Assert.Equal(1, Users().Rows(0)("enb1"))
    End Sub

    <Fact>
    Public Sub Picked_user_is_deleted_from_table_and_grid()
        CreateTable()
        AddUser("a", "gio", "secret")
        AddUser("b", "nino", "pw")
        Pick(0)
        Answering(Sub() form.B_delete_us.PerformClick())
        Assert.Equal("nino", Users().Rows.Cast(Of DataRow)().Single()("user"))
        Assert.Equal(1, form.DataGridView1.Rows.Count)
    End Sub

    <Fact>
    Public Sub Empty_name_or_duplicate_user_is_refused()
        CreateTable()
        AddUser("a", "gio", "secret")
        form.bt_new.PerformClick()
        ' Three save attempts in turn: a blank user name, then an empty password, then a user name
        ' already in the table. Each must give one message and add no row.
        Fill("b", " ", "pw")
        Answering(Sub() form.bt_save.PerformClick())
        Assert.Contains("მიუთითე სერვისის მომხმარებელი", Messages.Single())
        Fill("b", "gio", "")
        Answering(Sub() form.bt_save.PerformClick())
        Assert.Contains("პაროლი", Messages.Single())
        Fill("b", "gio", "pw")
        Answering(Sub() form.bt_save.PerformClick())
        Assert.Contains("ასეთი მომხმარებელი უკვე არის ბაზაში", Messages.Single())
        Assert.Equal(1, Users().Rows.Count)
    End Sub
End Class
