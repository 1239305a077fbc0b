' Exercises each web method of the running SOAP service against a private FoxPro data set, reading
' answers the way a client would. The constructor builds a users folder holding only the users
' table and a data folder holding every schema table, writes a user ini and seed rows, then
' rewrites the served myinfo.ini so the service finds that users folder; Dispose puts the old ini
' text back. Tests call Soap, then check the service's writes with Rows on the data folder.
' Because every test rewrites the same myinfo.ini, they cannot overlap, which the assembly-wide
' attribute in Ui ensures by disabling parallel runs.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Net

' VelroZo (003): each web method called as a SOAP client calls it, on the service that stubs/serve
' hosts at http://127.0.0.1:8080/MyData.asmx. Each test makes a users folder (users.dbf) and the
' user's FoxPro folder from stubs/foxpro/schema.sql, and points the served myinfo.ini at it.
Public Class VelroZoTests
    Implements IDisposable

    ''' <summary>
    ''' Every Soap call and the TestCulture GET go here; nothing in this class starts the service,
    ''' so it must already be listening.
    ''' </summary>
    Const Url As String = "http://127.0.0.1:8080/MyData.asmx"
    ''' <summary>
    ''' The seeded pass column is encrypted with this key, and the tests expect the service to
    ''' accept "secret" against it, so it has to match the key the service decrypts with.
    ''' </summary>
    Const Key As String = "ENCRYPTION_KEY_PLACEHOLDER"      ' VelroZo's own key (My_Ps1)
    ''' <summary>
    ''' Shared, so the upward search for Backend.sln runs once per test class rather than once per
    ''' test.
    ''' </summary>
    Private Shared ReadOnly Repo As String = FindRepo()
    Private ReadOnly myinfo As String = Path.Combine(Repo, "003_VelroZo", "src", "myinfo.ini")
    ''' <summary>
    ''' Field initializers run before the body of New, so this reads the served ini before the
    ''' constructor overwrites it; Dispose writes this text back.
    ''' </summary>
    Private ReadOnly savedInfo As String = File.ReadAllText(myinfo)
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own fresh folder and seed
    ''' data.
    ''' </summary>
    Private ReadOnly root As String = TempFolder()
    Private ReadOnly users As String = Path.Combine(root, "users")
    Private ReadOnly data As String = Path.Combine(root, "data")
    ''' <summary>
    ''' FoxPro strict date literal, so rows marked with it count as today's for the date-filtered
    ''' reports (orders 10 and 11 and the shift row).
    ''' </summary>
    Private ReadOnly today As String = "{^" & Date.Today.ToString("yyyy-MM-dd") & "}"

    Public Sub New()
        ' Only CREATE lines are kept, so comment and blank lines in the schema file are never sent
        ' to the provider.
        Dim schema = File.ReadAllLines(Path.Combine(Repo, "stubs", "foxpro", "schema.sql")).Where(Function(l) l.StartsWith("CREATE")).ToArray()
        Directory.CreateDirectory(users) : Directory.CreateDirectory(data)
        ' The trailing space keeps any other table whose name merely begins with "users" out of
        ' the users folder.
        Run(users, schema.Where(Function(l) l.StartsWith("CREATE TABLE users ")).ToArray())
        Run(data, schema)
        Dim ini = Path.Combine(root, "anna.ini")
        ' Both paths end with "/", which Get_Info later returns unchanged (data & "/"); the firm
        ' name is the other value that test reads.
        File.WriteAllText(ini, $"[path]{vbCrLf}DirSrv={data}/{vbCrLf}serv_tmp={data}/{vbCrLf}[firm]{vbCrLf}name=Test Ltd{vbCrLf}")
        Dim pass = New VelroZo.Simple3Des(Key).EncryptData("secret")
        ' User 01 is enabled with admin 1, red 0, wak 1, stum 0 and flags 'abc', giving Check's
        ' "1|0|1|0|abc"; user 02 has enb1 0 and is refused with -1.
        Run(users, $"INSERT INTO users (sn,user,pass,enb1,ini_fl,admin_ufl,red_ufl,wak_ufl,stum_ufl,flg_ufl) VALUES ('01','anna','{pass}',1,'{ini}',1,0,1,0,'abc')",
                   $"INSERT INTO users (sn,user,pass,enb1,ini_fl,admin_ufl,red_ufl,wak_ufl,stum_ufl,flg_ufl) VALUES ('02','off','{pass}',0,'{ini}',0,0,0,0,'')")
        Run(data,
            "INSERT INTO momcod (key_m,key_kl,name,misam,city,key_rg,kat1,kat2,key_tp,key_md,key_md2,key_mn,key_mn2,avt_gad,calke,day_rd1,key_sk) VALUES (1,'100','Store','Main st 1','Tbilisi',1,5,1,2,1,1,1,1,.T.,1,30,3)",
            "INSERT INTO momcod (key_m,key_kl,name,misam,key_rg,kat1,kat2,key_tp,saxltel,mobtel,calke) VALUES (2,'200123','Client A','Rustaveli 5',1,1,1,0,'322','599',0)",
            "INSERT INTO momcod (key_m,key_kl,name,misam,kat1,kat2,key_tp,calke) VALUES (3,'300','Stock','Depot',2,1,0,0)",
            "INSERT INTO momcod (key_m,key_kl,name,misam,kat1,kat2,key_tp,calke) VALUES (4,'400','Client B','Pekini 2',1,1,0,0)",
            "INSERT INTO region (key_rg,name) VALUES (1,'Tbilisi')",
            "INSERT INTO manq (key_mn,nomeri,firmis) VALUES (1,'AA-001-AA',.T.)",
            "INSERT INTO tanamsh (key_t,name,key_m,key_k,firmis) VALUES (1,'Driver Gio',1,7,.T.)",
            "INSERT INTO tanamsh (key_t,name,key_m,key_k,firmis) VALUES (5,'Seller Nino',3,11,.T.)",
            "INSERT INTO produqti (key_p,bar_kod,name,prise1,prise2,kuti,akt,dgg,ert_kd,ert,key_pj,key_t,pr_kt1,enb1,ak_ktg,ktg,key_dg,k_prise,cona,dbg_tp) VALUES (1,'4860001','Bread',1.2,1.5,10,.T.,.T.,1,'',1,5,4,1,.F.,0,1,15,0,0)",
            $"INSERT INTO synotec (key_zd,date,oper,key_gm,key_mk,key_mn,key_md,key_dg,synotec_nom,rsge,stat_rs,zd_tp1) VALUES (10,{today},1,1,2,1,1,1,'ZD-10',0,0,0)",
            "INSERT INTO qseli (key_chq,key_zd,key_p,prise1,prise2,raod,tanxa_2,tanxa,fasd,rsge) VALUES (100,10,1,1.2,1.5,4,6,2,0,777)",
            $"INSERT INTO synotec (key_zd,date,oper,key_gm,key_mk,key_dg,synotec_nom,rsge,stat_rs,zd_tp1) VALUES (11,{today},3,2,1,1,'ZD-11',0,0,0)",
            "INSERT INTO qseli (key_chq,key_zd,key_p,prise1,prise2,raod,tanxa_2,tanxa,fasd,rsge) VALUES (101,11,1,1.2,1.5,10,15,5,0,0)",
            "INSERT INTO synotec (key_zd,date,oper,key_gm,key_mk,synotec_nom,rsge,stat_rs) VALUES (12,{^2024-01-05},3,4,1,'ZD-12',0,0)",
            "INSERT INTO qseli (key_chq,key_zd,key_p,prise1,prise2,raod,tanxa_2,tanxa,fasd,rsge) VALUES (102,12,1,1,1,1,1,0.99,0,0)")
        ' Written last, once both folders hold their tables, because the service reads this file
        ' to find the users table.
        File.WriteAllText(myinfo, $"[path]{vbCrLf}users={users}/{vbCrLf}")
    End Sub

    ''' <summary>
    ''' xUnit calls this after each test even when it fails, so the served ini never stays pointed
    ''' at a temporary folder.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllText(myinfo, savedInfo)
    End Sub

    ''' <summary>
    ''' Walks up from the test binaries to the folder holding Backend.sln. With no such ancestor,
    ''' GetDirectoryName eventually returns Nothing and the next Path.Combine throws, failing class
    ''' setup.
    ''' </summary>
    Private Shared Function FindRepo() As String
        Dim d = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(d, "Backend.sln"))
            ' BaseDirectory ends with a separator; without the trim, GetDirectoryName would return
            ' the same folder and the loop would never move.
            d = Path.GetDirectoryName(d.TrimEnd("/"c, "\"c))
        End While
        Return d
    End Function

    ''' <summary>
    ''' Runs the statements in order on one connection with no transaction, so the first failing one
    ''' throws and any after it are skipped.
    ''' </summary>
    Private Shared Sub Run(folder As String, ParamArray sql() As String)
        Using c As New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & folder)
            c.Open()
            For Each s In sql
                Using cmd As New OleDbCommand(s, c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Always reads the data folder; Select() with no filter returns every row as an array, so
    ''' tests can index (0) or count Length.
    ''' </summary>
    Private Function Rows(sql As String) As DataRow()
        Dim dt As New DataTable
        Using c As New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & data)
            c.Open()
            Using da As New OleDbDataAdapter(sql, c)
                da.Fill(dt)
            End Using
        End Using
        Return dt.Select()
    End Function

    ' One SOAP call; args are name, value pairs (an XElement is sent as XML). Returns the returned
    ' XML node, or the Result element itself for a string, date or DataSet.
    Private Shared Function Soap(method As String, ParamArray args() As Object) As XElement
        ' tempuri is the default ASMX namespace; the method element and every argument element
        ' must sit in it for the service to bind them.
        Dim t As XNamespace = "http://tempuri.org/", env As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
        Dim body As New XElement(t + method)
        ' Arguments come in name, value pairs, so an odd count fails on args(i + 1). Booleans are
        ' lowercased because the service expects xsd:boolean text ("true", not "True"), and other
        ' values use the invariant culture, so 1.85D is sent as "1.85" on any machine.
        For i = 0 To args.Length - 1 Step 2
            Dim v = args(i + 1)
            body.Add(New XElement(t + CStr(args(i)), If(TypeOf v Is XElement, v, If(TypeOf v Is Boolean, v.ToString().ToLower(), Convert.ToString(v, CultureInfo.InvariantCulture)))))
        Next
        Using wc As New WebClient With {.Encoding = Text.Encoding.UTF8}
            wc.Headers("Content-Type") = "text/xml; charset=utf-8"
            ' ASMX chooses the method from this quoted header, so it must name the same method as
            ' the body element.
            wc.Headers("SOAPAction") = $"""http://tempuri.org/{method}"""
            ' DisableFormatting keeps indentation out of element values. A SOAP fault arrives as
            ' an HTTP error, so UploadString throws and the test fails here.
            Dim res = XElement.Parse(wc.UploadString(Url, New XElement(env + "Envelope", New XElement(env + "Body", body)).ToString(SaveOptions.DisableFormatting)))
            ' Single fails the test if the answer holds no Result element or more than one.
            Dim r = res.Descendants(t + (method & "Result")).Single()
            Dim node = r.Elements().FirstOrDefault()
            ' A method returning an XML node gives a child with no namespace, which becomes the
            ' result. A DataSet begins with an xs:schema child that has a namespace, and a string
            ' has no child, so both keep the Result element.
            Return If(node IsNot Nothing AndAlso node.Name.Namespace = XNamespace.None, node, r)
        End Using
    End Function

    ''' <summary>
    ''' Key_p 0 asks set_Goods to add a product, and an existing key updates it. Prices are passed
    ''' as text so they are sent exactly as written, and UNIT_TXT "box" is what later shows up in
    ''' the ert column.
    ''' </summary>
    Private Shared Function Goods(keyP As Integer, name As String, price1 As String, price2 As String) As XElement
        Return <Goods><UNIT_ID>99</UNIT_ID><UNIT_TXT>box</UNIT_TXT><VAT_TYPE>0</VAT_TYPE><Enb1>1</Enb1><Key_p><%= keyP %></Key_p>
                   <Key_pj>1</Key_pj><Price1><%= price1 %></Price1><Price2><%= price2 %></Price2><BAR_CODE>4860009</BAR_CODE><W_NAME><%= name %></W_NAME></Goods>
    End Function

    ''' <summary>
    ''' Pie (22) needs 2 Dough per 4 portions and 1 Flour per 2; Dough (21) needs 3 Flour per 1.
    ''' Selling 2 Pies then takes 1 Flour directly plus 1 Dough, which is 3 more Flour, so 4 in all.
    ''' At the Flour price of 2 that is 8, or 4 per Pie, matching Save_Sacx's expected -4 stock line
    ''' and prise1 4.
    ''' </summary>
    Private Sub Recipes()
        Run(data, "INSERT INTO produqti (key_p,name,prise1,prise2,kuti,akt,pr_kt1) VALUES (20,'Flour',1,1,1,.T.,2)",
                  "INSERT INTO produqti (key_p,name,prise1,prise2,kuti,akt,pr_kt1) VALUES (21,'Dough',1,1,1,.T.,3)",
                  "INSERT INTO produqti (key_p,bar_kod,name,prise1,prise2,kuti,akt,pr_kt1,key_t,ert_kd,jg_prt) VALUES (22,'22','Pie',0,2.5,12,.T.,4,5,1,1)",
                  "INSERT INTO pr_rc_sac (key_p,key_nd,raod,porc) VALUES (22,21,2,4)",
                  "INSERT INTO pr_rc_sac (key_p,key_nd,raod,porc) VALUES (21,20,3,1)",
                  "INSERT INTO pr_rc_sac (key_p,key_nd,raod,porc) VALUES (22,20,1,2)",
                  "INSERT INTO sacx_br (key_chq,key_sq,date,key_p,prise1,raod,arq) VALUES (1,3,{^2024-01-01 08:00},20,2,10,0)")
    End Sub

    ' ---- users ----

    <Fact>
    Public Sub Check_returns_the_permission_flags_of_an_enabled_user()
        ' "Anna " with a capital and a trailing space still finds anna, so the lookup ignores case
        ' and trailing blanks. The answer lists admin|red|wak|stum|flags.
        Assert.Equal("1|0|1|0|abc", Soap("Check", "su", "Anna ", "sp", "secret").Value)
    End Sub

    <Fact>
    Public Sub Check_User_answers_empty_for_a_right_password()
        ' An empty answer means the password was accepted; a wrong one gives the refusal text
        ' checked below.
        Assert.Equal("", Soap("Check_User", "su", "anna", "sp", "secret").Value)
    End Sub

    <Fact>
    Public Sub Unknown_wrong_password_and_disabled_users_are_refused()
        ' Check answers -1 for an unknown or disabled user and -2 for a wrong password. Get_SQL
        ' uses -2 for unknown and -4 for wrong, and the report methods take rs_us/rs_ps and answer
        ' in an upper-case STATUS.
        Assert.StartsWith("-1", Soap("Check", "su", "nobody", "sp", "secret").Value)
        Assert.StartsWith("-2", Soap("Check", "su", "anna", "sp", "wrong").Value)
        Assert.StartsWith("-1", Soap("Check", "su", "off", "sp", "secret").Value)
        Assert.Equal("მომხმარებლის პაროლი არასწორია", Soap("Check_User", "su", "anna", "sp", "wrong").Value)
        Assert.Equal("-2", Soap("Get_SQL", "su", "nobody", "sp", "secret", "Sql_txt", "SELECT * FROM region").<Status>.Value)
        Assert.Equal("-4", Soap("Get_SQL", "su", "anna", "sp", "wrong", "Sql_txt", "SELECT * FROM region").<Status>.Value)
        Assert.Equal("-4", Soap("Get_Brunva", "rs_us", "anna", "rs_ps", "wrong", "ID", 2).<STATUS>.Value)
    End Sub

    <Fact>
    Public Sub A_user_saved_through_DALRIVEX_passes_Check()
        ' DALRIVEX saves users.dbf beside the running program, so the file is removed first to
        ' start empty and again in Finally.
        Dim program = Windows.Forms.Application.StartupPath
        File.Delete(Path.Combine(program, "users.dbf"))
        Try
            Using form As New DALRIVEX.Mtavari()
                ' Steps that may raise a message box run inside Answering, so a modal box is
                ' closed by its timer instead of blocking the test.
                Answering(Sub() form.Show())
                Answering(Sub() form.Button3.PerformClick())
                form.bt_new.PerformClick()
                form.T_user.Text = "gio" : form.T_pass.Text = "pw" : form.T_ini_fl.Text = Path.Combine(root, "anna.ini") : form.T_baza.Text = data
                form.Ch_enb1.Checked = True : form.Ch_admin_ufl.Checked = True
                Answering(Sub() form.bt_save.PerformClick())
            End Using
            ' Points the service at the form's users.dbf; Dispose restores the ini afterwards.
            ' Only enabled and admin were ticked and no flags typed, hence "1|0|0|0|".
            File.WriteAllText(myinfo, $"[path]{vbCrLf}users={program}/{vbCrLf}")
            Assert.Equal("1|0|0|0|", Soap("Check", "su", "gio", "sp", "pw").Value)
        Finally
            File.Delete(Path.Combine(program, "users.dbf"))
        End Try
    End Sub

    <Fact>
    Public Sub Get_Params_returns_the_user_columns_without_key_and_credentials()
        ' The single Object carries the user's flag columns; pass and ini_fl must be absent, not
        ' just empty.
        Dim o = Soap("Get_Params", "su", "anna", "sp", "secret").<Objects>.<Object>.Single()
        Assert.Equal("1", o.<admin_ufl>.Value) : Assert.Equal("abc", o.<flg_ufl>.Value)
        Assert.Empty(o.<pass>) : Assert.Empty(o.<ini_fl>)
    End Sub

    <Fact>
    Public Sub Get_Us_My_lists_the_users_for_the_service_account()
        ' Only the service account gets the user list, in table order; an ordinary user gets no
        ' Object at all.
        Dim r = Soap("Get_Us_My", "su", "YOUR_SERVICE_USER", "sp", "YOUR_SERVICE_PASSWORD")
        Assert.Equal({"anna", "off"}, r.<Objects>.<Object>.<su>.Select(Function(x) x.Value).ToArray())
        Assert.Empty(Soap("Get_Us_My", "su", "anna", "sp", "secret").<Objects>.<Object>)
    End Sub

    <Fact>
    Public Sub Get_locU_tells_the_users_folder()
        ' "mydir" returns the users path exactly as written in myinfo.ini, trailing slash
        ' included; any other word gives "---".
        Assert.Equal(users & "/", Soap("Get_locU", "su", "mydir").Value)
        Assert.Equal("---", Soap("Get_locU", "su", "other").Value)
    End Sub

    <Fact>
    Public Sub Get_Info_reads_the_users_ini_file()
        ' snd_txt holds section~key pairs separated by "|", and the values come back in that
        ' order.
        Dim r = Soap("Get_Info", "su", "anna", "sp", "secret", "snd_txt", "firm~name|path~DirSrv")
        Assert.Equal({"Test Ltd", data & "/"}, r.<Objects>.<Object>.<valu>.Select(Function(x) x.Value).ToArray())
    End Sub

    ' ---- SQL on the user's folder ----

    <Fact>
    Public Sub Get_SQL_returns_rows_formatted()
        ' Each Object carries one element before the columns (here "1"), so four columns give five
        ' values. FoxPro numbers come with four decimals and logicals as True.
        Dim o = Soap("Get_SQL", "su", "anna", "sp", "secret", "Sql_txt", "SELECT key_p,name,prise2,akt FROM produqti").<Objects>.<Object>.Single()
        Assert.Equal({"1", "1", "Bread", "1.5000", "True"}, o.Elements().Select(Function(x) x.Value).ToArray())
        o = Soap("Get_SQL", "su", "anna", "sp", "secret", "Sql_txt", "SELECT a.key_m,b.name FROM momcod a LEFT JOIN region b ON a.key_rg=b.key_rg WHERE a.key_m=3").<Objects>.<Object>.Single()
        ' Row 3 has no key_rg, so the LEFT JOIN yields NULL, which is sent as an empty element.
        Assert.Equal({"1", "3", ""}, o.Elements().Select(Function(x) x.Value).ToArray())
    End Sub

    <Fact>
    Public Sub Bad_or_empty_SQL_is_reported()
        ' A statement the provider rejects gives -12 with its error text; a blank statement gives
        ' -9 before anything runs.
        Dim r = Soap("Get_SQL", "su", "anna", "sp", "secret", "Sql_txt", "SELEC bad")
        Assert.Equal("-12", r.<Status>.Value) : Assert.NotEmpty(r.<Err_msg>.Value)
        Assert.Equal("-9", Soap("Get_SQL_dl", "su", "anna", "sp", "secret", "Sql_txt", " ").<Status>.Value)
        Assert.Equal("-12", Soap("Update_SQL", "su", "anna", "sp", "secret", "sql_txt", "UPDAT region").<Status>.Value)
    End Sub

    <Fact>
    Public Sub Get_SQL_dl_returns_rows()
        Dim r = Soap("Get_SQL_dl", "su", "anna", "sp", "secret", "Sql_txt", "SELECT name FROM momcod WHERE key_m<3 ORDER BY key_m")
        Assert.Equal({"Store", "Client A"}, r.<Objects>.<Object>.<name>.Select(Function(x) x.Value).ToArray())
        r = Soap("Get_SQL_dl", "su", "anna", "sp", "secret", "Sql_txt", "SELECT b.name FROM momcod a LEFT JOIN region b ON a.key_rg=b.key_rg WHERE a.key_m=3")
        ' A row whose only column is NULL returns an Object holding Status 1 instead of a name
        ' element.
        Assert.Equal("1", r.<Objects>.<Object>.<Status>.Single().Value)
    End Sub

    <Fact>
    Public Sub Get_loc_DS_returns_a_DataSet()
        ' Get_loc_DS accepts an empty password. Statements split on ";" become separate tables
        ' named Table, Table1 in order.
        Dim r = Soap("Get_loc_DS", "su", "anna", "sp", "", "Sql_txt", "SELECT nomeri FROM manq")
        Assert.Equal("AA-001-AA", r.Descendants("nomeri").Single().Value)
        r = Soap("Get_loc_DS", "su", "anna", "sp", "", "Sql_txt", "SELECT nomeri FROM manq;SELECT name FROM region")
        Assert.Equal({"AA-001-AA", "Tbilisi"}, {r.Descendants("Table").Single().Value, r.Descendants("Table1").Single().Value})
    End Sub

    <Fact>
    Public Sub Get_My_SQL_reads_MySQL()
        ' This query goes to MySQL, not the FoxPro folder. Unlike FoxPro, 1.5 keeps its own scale,
        ' and NULL again becomes empty.
        Dim o = Soap("Get_My_SQL", "su", "anna", "sp", "secret", "Sql_txt", "SELECT 'abc' s, 1.5 n, DATABASE() db, NULL z").<Objects>.<Object>.Single()
        Assert.Equal({"1", "abc", "1.5", "db_magazin", ""}, o.Elements().Select(Function(x) x.Value).ToArray())
        ' A wrong password gives -4 and no Object.
        Dim r = Soap("Get_My_SQL", "su", "anna", "sp", "wrong", "Sql_txt", "SELECT 'abc' s")
        Assert.Equal({"-4", "0"}, {r.<Status>.Value, r.<Objects>.<Object>.Count().ToString()})
    End Sub

    <Fact>
    Public Sub Update_SQL_writes_the_folder()
        ' Trim is needed because FoxPro character columns come back padded to their width.
        Assert.Equal("1", Soap("Update_SQL", "su", "anna", "sp", "secret", "sql_txt", "UPDATE region SET name='Kutaisi' WHERE key_rg=1").<Status>.Value)
        Assert.Equal("Kutaisi", CStr(Rows("SELECT name FROM region")(0)("name")).Trim())
    End Sub

    <Fact>
    Public Sub Update_SQL2_writes_the_folder()
        Assert.Equal("1", Soap("Update_SQL2", "su", "anna", "sp", "secret", "sql_txt", "DELETE FROM manq WHERE key_mn=1").<Status>.Value)
        Assert.Empty(Rows("SELECT * FROM manq"))
    End Sub

    <Fact>
    Public Sub Save_loc_sql_runs_every_statement()
        ' An empty answer means every statement of the batch ran; both rows must exist.
        Assert.Equal("", Soap("Save_loc_sql", "su", "anna", "sp", "", "Sql_txt", "INSERT INTO pr_jg (key_pj,name,enb1) VALUES (1,'Bakery',1);INSERT INTO pr_jg (key_pj,name,enb1) VALUES (2,'Dairy',1)").Value)
        Assert.Equal(2, Rows("SELECT * FROM pr_jg").Length)
    End Sub

    <Fact>
    Public Sub Save_SQL_runs_the_statements_in_one_transaction()
        ' The first call commits both inserts. The second pairs a valid insert with a bad
        ' statement; -12 and pr_jg still holding one row show the valid insert was rolled back
        ' with it.
        Dim two = "INSERT INTO pr_jg (key_pj,name,enb1) VALUES (1,'Bakery',1);INSERT INTO saq_dajg (key_dg,name,enb1) VALUES (1,'Group',1)"
        Assert.Equal("1", Soap("Save_SQL", "su", "anna", "sp", "secret", "txt_in_sql", two, "rt_values", "", "svl_knt", "").<Status>.Value)
        Assert.Single(Rows("SELECT * FROM saq_dajg"))
        Dim r = Soap("Save_SQL", "su", "anna", "sp", "secret", "txt_in_sql", "INSERT INTO pr_jg (key_pj,name,enb1) VALUES (2,'Dairy',1);INSER bad", "rt_values", "", "svl_knt", "")
        Assert.Equal("-12", r.<Status>.Value)
        Assert.Single(Rows("SELECT * FROM pr_jg"))
    End Sub

    ' ---- saving ----

    <Fact>
    Public Sub set_Goods_adds_a_product_then_updates_it_logging_prod_old()
        ' The new product gets ID 2, the next key after Bread, and is logged once in prod_old. The
        ' update logs twice more, so ordering prod_old by price gives Milk (3.75), Milk (3.75),
        ' Milk 1L (3.9).
        Dim r = Soap("set_Goods", "su", "anna", "sp", "secret", "goods", Goods(0, "Milk", "2.5", "3.75"))
        Assert.Equal({"1", "2"}, {r.<Status>.Value, r.<ID>.Value})
        Assert.Single(Rows("SELECT * FROM prod_old WHERE key_p=2"))
        Assert.Equal("1", Soap("set_Goods", "su", "anna", "sp", "secret", "goods", Goods(2, "Milk 1L", "2.6", "3.9")).<Status>.Value)
        Dim p = Rows("SELECT name,prise2,ert,prise1 FROM produqti WHERE key_p=2")(0)
        Assert.Equal({"Milk 1L", "3.9000", "box", "2.6000"}, {CStr(p("name")).Trim(), CDec(p("prise2")).ToString(CultureInfo.InvariantCulture), CStr(p("ert")).Trim(), CDec(p("prise1")).ToString(CultureInfo.InvariantCulture)})
        Assert.Equal({"Milk", "Milk", "Milk 1L"}, Rows("SELECT name FROM prod_old ORDER BY prise2").Select(Function(x) CStr(x("name")).Trim()).ToArray())
    End Sub

    <Fact>
    Public Sub Save_sacx_price_sets_the_base_and_a_store_price()
        ' Without fs_tpp1 the price goes to produqti's base price. With fs_tpp1 and store 3, the
        ' first call adds a prise_sab row (status 1) and the second updates it (status 2): prise2
        ' becomes 1.75 while k_prise keeps the first 1.7.
        Assert.Equal("1", Soap("Save_sacx_price", "su", "anna", "sp", "secret", "key_p", 1, "price", 1.85D, "fs_tpp1", False, "key_m", 0).<Status>.Value)
        Assert.Equal("1", Soap("Save_sacx_price", "su", "anna", "sp", "secret", "key_p", 1, "price", 1.7D, "fs_tpp1", True, "key_m", 3).<Status>.Value)
        Assert.Equal("2", Soap("Save_sacx_price", "su", "anna", "sp", "secret", "key_p", 1, "price", 1.75D, "fs_tpp1", True, "key_m", 3).<Status>.Value)
        Assert.Equal(1.85D, CDec(Rows("SELECT prise2 FROM produqti WHERE key_p=1")(0)(0)))
        Assert.Equal({1.75D, 1.7D}, Rows("SELECT prise2,k_prise FROM prise_sab WHERE key_m=3 AND key_p=1")(0).ItemArray.Select(Function(x) CDec(x)).ToArray())
    End Sub

    <Fact>
    Public Sub Save_Inv_moves_an_inventory_item_and_reports_failures()
        ' An empty answer is success; an unknown inventory id or a wrong password each return
        ' non-empty text.
        Run(data, "INSERT INTO inv_baza (key_i,key_gm,key_mk,date,key_sh,key_zt,upd_vl) VALUES (7,0,2,{^2024-01-10},0,1,1)",
                  "INSERT INTO inv_sia (key_i,inv_nom,key_gr,upd_vl) VALUES (7,'A-1',1,1)")
        Assert.Equal("", Soap("Save_Inv", "su", "anna", "sp", "secret", "inv_id", 7, "inv_gr", 2, "inv_nom", "B-2", "key_m", 4).Value)
        Assert.Equal({2, 4}, Rows("SELECT key_gm,key_mk FROM inv_baza WHERE key_sh=0")(0).ItemArray.Select(Function(x) CInt(x)).ToArray())
        Assert.Equal("B-2", CStr(Rows("SELECT inv_nom FROM inv_sia")(0)(0)).Trim())
        Assert.NotEmpty(Soap("Save_Inv", "su", "anna", "sp", "secret", "inv_id", 99, "inv_gr", 2, "inv_nom", "X", "key_m", 4).Value)
        Assert.NotEmpty(Soap("Save_Inv", "su", "anna", "sp", "wrong", "inv_id", 7, "inv_gr", 2, "inv_nom", "X", "key_m", 4).Value)
    End Sub

    <Fact>
    Public Sub Save_Afaseba_writes_a_revaluation_pair()
        ' With 4 units revalued from 1.5 to 1.8, the two new lines total 4 × 1.5 = 6 and 4 × 1.8 =
        ' 7.2. key_chq > 102 skips the seeded lines, and oper 22 marks the pair of orders written.
        Dim d = <d><key_sq>3</key_sq><key_sk>1</key_sk><prc_old>1.5</prc_old><prc_new>1.8</prc_new><rd_af1>4</rd_af1><key_p>1</key_p></d>
        Assert.Equal("1", Soap("Save_Afaseba", "su", "anna", "sp", "secret", "data_in", d).<Status>.Value)
        Assert.Equal(2, Rows("SELECT * FROM synotec WHERE oper=22").Length)
        Assert.Equal({6D, 7.2D}, Rows("SELECT tanxa_2 FROM qseli WHERE key_chq>102 ORDER BY key_chq").Select(Function(x) CDec(x(0))).ToArray())
    End Sub

    <Fact>
    Public Sub Save_Pays_writes_one_payment_per_line()
        ' Each p element becomes its own order and line. key_sl 5 is stored in key_s1, which the
        ' check filters on, and sorting by key_mk (2, then 4) gives 7.5 then 1.
        Dim d = <d><p><key_dg>1</key_dg><date>DATE()</date><key_m>2</key_m><tanxa>7.5</tanxa></p><p><key_dg>1</key_dg><date>DATE()</date><key_m>4</key_m><tanxa>1</tanxa></p></d>
        Assert.Equal("1", Soap("Save_Pays", "su", "anna", "sp", "secret", "data_in", d, "key_rl", 1, "key_sl", 5, "oper1", 1).<Status>.Value)
        Assert.Equal({7.5D, 1D}, Rows("SELECT b.tanxa FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE a.key_s1=5 ORDER BY a.key_mk").Select(Function(x) CDec(x(0))).ToArray())
    End Sub

    <Fact>
    Public Sub Save_Sacx_sells_from_recipes_and_answers_minus_11_on_a_failure()
        Recipes()
        Dim d = Function(keyP As String) <d><Cur_sq1>3</Cur_sq1><Cur_kl1>2</Cur_kl1><Flg_sabit>false</Flg_sabit><Date_bg><%= Date.Today.ToString("yyyy-MM-dd") %>T12:30:00</Date_bg>
                                             <Op_type>1</Op_type><Car_id>1</Car_id><Driver_id>1</Driver_id>
                                             <SV_Goods><g><Key_p><%= keyP %></Key_p><Raod>2</Raod><Price2>2.5</Price2><Tanxa>5</Tanxa></g></SV_Goods></d>
        ' The new order takes key 13, the next after the seeded 12, and status 1.
        Dim r = Soap("Save_Sacx", "su", "anna", "sp", "secret", "data_in", d("22"))
        Assert.Equal({"13", "1"}, {r.<Key_zd>.Value, r.<Status>.Value})
        Assert.Equal(4D, CDec(Rows("SELECT prise1 FROM qseli WHERE key_zd=13")(0)(0)))
        Assert.Equal(-4D, CDec(Rows("SELECT raod FROM sacx_br WHERE raod<0")(0)(0)))
        ' An unknown product fails with -11 and leaves no order 14 behind.
        Assert.Equal("-11", Soap("Save_Sacx", "su", "anna", "sp", "secret", "data_in", d("xx")).<Status>.Value)
        Assert.Empty(Rows("SELECT * FROM synotec WHERE key_zd=14"))
    End Sub

    ' ---- reports ----

    <Fact>
    Public Sub Get_Vali_keeps_only_open_balances()
        ' With flg_vali 1 only client 2 has an open balance; with 0 both clients are listed.
        Dim r = Soap("Get_Vali", "su", "anna", "sp", "secret", "date1", "DATE()", "flg_vali", 1, "sn1", "")
        Dim o = r.<Objects>.<Object>.Single()
        Assert.Equal({"2", "12", "5"}, {o.<key_m>.Value, o.<mimd>.Value, o.<gadax>.Value})
        Assert.Equal(2, Soap("Get_Vali", "su", "anna", "sp", "secret", "date1", "DATE()", "flg_vali", 0, "sn1", "").<Objects>.<Object>.Count())
    End Sub

    <Fact>
    Public Sub get_sacx_data_returns_the_lists_for_a_point()
        Recipes()
        Run(data, "INSERT INTO prise_sab (key_m,key_p,prise2,k_prise) VALUES (3,1,1.7,1.7)")
        ' Status 10 here means the lists were built; names arrive in element order, with the Goods
        ' list excluded from the check.
        Dim r = Soap("get_sacx_data", "su", "anna", "sp", "secret", "seqc_sia", "3", "klient_sia", "2,4", "sab_kl_sia", "3")
        Assert.Equal("10", r.<Status>.Value)
        Assert.Equal({"Stock", "Client A", "Client B", "Seller Nino", "Driver Gio", "AA-001-AA"}, r.Elements().Where(Function(x) x.Name <> "Goods").SelectMany(Function(x) x.<Sia>.<Name>).Select(Function(x) x.Value).ToArray())
        Assert.Equal("2", r.<Recepts>.<Sia>.Single(Function(x) x.<Key_p>.Value = "22").<Raod>.Value)
        Assert.Equal("30", r.<Goods>.<Sia>.Single(Function(x) x.<Key_p>.Value = "22").<K_Price>.Value)
        ' The store price comes from the prise_sab row inserted above, shown with four decimals.
        Assert.Equal("1.7000", r.<Sabit_Pr>.<Sia>.<Price2>.Value)
    End Sub

    <Fact>
    Public Sub get_waybills_lists_the_days_waybills()
        ' Only order 10 is an oper 1 order dated today. END_ADDRESS joins city and street,
        ' FULL_AMOUNT 6 and PAY 2 are its line's totals, and buyer_tin 400 (client B) has no
        ' waybill today.
        Dim w = Soap("get_waybills", "su", "anna", "sp", "secret", "buyer_tin", "", "begin_date_s", Date.Today.ToString("yyyy-MM-dd") & "T00:00:00").<WAYBILL>.Single()
        Assert.Equal("-4", Soap("get_waybills", "su", "anna", "sp", "wrong", "buyer_tin", "").<STATUS>.Value)
        Assert.Empty(Soap("get_waybills", "su", "anna", "sp", "secret", "buyer_tin", "400").<WAYBILL>)
        Assert.Equal({"10", "Tbilisi. Rustaveli 5", "Store", "200123", "6", "2", "AA-001-AA", "ZD-10"},
                     {w.<ID>.Value, w.<END_ADDRESS>.Value, w.<SELLER_NAME>.Value, w.<BUYER_TIN>.Value, w.<FULL_AMOUNT>.Value, w.<PAY>.Value, w.<CAR_NUMBER>.Value, w.<WAYBILL_NUMBER>.Value})
    End Sub

    <Fact>
    Public Sub get_waybills2_filters_by_seller_and_status()
        ' zd_stat is passed through as comparison text, so both "0" and ">=0" are valid filters;
        ' key_rl 4 matches no waybill.
        Dim r = Soap("get_waybills2", "su", "anna", "sp", "secret", "key_rl", 1, "zd_stat", "0", "dm_pir", "", "buyer_tin", "")
        Assert.Equal({"10", "10"}, {r.<WAYBILL>.Single().<ID>.Value, r.<STATUS>.Value})
        Assert.Equal("-4", Soap("get_waybills2", "su", "anna", "sp", "wrong", "key_rl", 1, "zd_stat", "0", "dm_pir", "", "buyer_tin", "").<STATUS>.Value)
        Assert.Empty(Soap("get_waybills2", "su", "anna", "sp", "secret", "key_rl", 4, "zd_stat", "0", "dm_pir", "", "buyer_tin", "").<WAYBILL>)
        Assert.Empty(Soap("get_waybills2", "su", "anna", "sp", "secret", "key_rl", 1, "zd_stat", "0", "dm_pir", "", "buyer_tin", "400").<WAYBILL>)
        Assert.Equal("10", Soap("get_waybills2", "su", "anna", "sp", "secret", "key_rl", 1, "zd_stat", ">=0", "dm_pir", "", "buyer_tin", "200123").<WAYBILL>.Single().<ID>.Value)
    End Sub

    <Fact>
    Public Sub Get_synotec_mk_gives_daily_totals_and_balance()
        Dim r = Soap("Get_synotec_mk", "rs_us", "anna", "rs_ps", "secret", "ID", 2)
        Assert.Equal("10", r.<STATUS>.Value)
        ' For client 2 today: 6 − 15 = −9 charged, 2 − 5 = −3 paid, and −9 − (−3) = −6 balance.
        Assert.Equal({"-9", "-3", "-6"}, {r...<TANXA1>.Value, r...<TANXA>.Value, r...<VALI>.Value})
    End Sub

    <Fact>
    Public Sub Get_And_Data_returns_the_distributors_data()
        Dim r = Soap("Get_And_Data", "rs_us", "anna", "rs_ps", "secret", "key_rl", 1, "flg_cham1", 0)
        Assert.Equal("1", r.<STATUS>.Value)
        Assert.Equal({"Store", "AA-001-AA", "Driver Gio"}, {r...<Dist>.<name>.Value, r...<Dist>.<nomeri>.Value, r...<Dist>.<name_md>.Value})
        Assert.Equal({"2", "Client A"}, {r.<KLIENTS>.<Klient>.<ID>.Value, r.<KLIENTS>.<Klient>.<nm>.Value})
        Assert.Equal("4", r.<KL_VALI>.<Klient>.<vl1>.Value)
        Assert.Equal("Bread", r.<GOODS>.<gds>.<nm>.Value)
    End Sub

    <Fact>
    Public Sub Get_zedds_lists_todays_orders_and_lines()
        Dim r = Soap("Get_zedds", "rs_us", "anna", "rs_ps", "secret", "key_rl", 1, "zd_st", 1)
        Assert.Equal("10", r.<STATUS>.Value)
        Assert.Equal({"10", "2", "6", "Tbilisi"}, {r...<MIMD>.<key_zd>.Value, r...<MIMD>.<key_m>.Value, r...<MIMD>.<tanxa_2>.Value, r...<MIMD>.<city>.Value})
        Assert.Equal("100", r.<GOODS_SIA>.<goods>.Single().<key_chq>.Value)
    End Sub

    <Fact>
    Public Sub Get_tmps_zedds_lists_todays_shifts()
        Run(data, $"INSERT INTO synotec_sk (key_zd,date,oper,key_gm,key_mk,key_dg,rsge,stat_rs) VALUES (50,{today},1,1,2,1,0,0)",
                  "INSERT INTO qseli_sk (key_chq,key_zd,key_p,prise1,prise2,raod,tanxa_2,tanxa,fasd,rsge) VALUES (500,50,1,1.2,1.5,2,3,1,0,0)")
        Dim r = Soap("Get_tmps_zedds", "rs_us", "anna", "rs_ps", "secret", "key_rl", 1)
        Assert.Equal({"10", "50", "3", "500"}, {r.<STATUS>.Value, r...<MIMD>.<key_zd>.Value, r...<MIMD>.<tanxa_2>.Value, r...<goods>.<key_chq>.Value})
    End Sub

    <Fact>
    Public Sub Get_Brunva_sq_srl_gives_a_products_movements_with_stock()
        Dim r = Soap("Get_Brunva_sq_srl", "rs_us", "anna", "rs_ps", "secret", "ID_P", 1)
        ' NASHTI is the stock after each movement of Bread, in order.
        Assert.Equal({"1", "11", "7"}, r...<NASHTI>.Select(Function(x) x.Value).ToArray())
        Assert.Equal("Client B", r...<NAME_M>.First().Value)
    End Sub

    <Fact>
    Public Sub Get_Brunva_sq_sh_finds_the_product_by_its_rs_code()
        Dim r = Soap("Get_Brunva_sq_sh", "rs_us", "anna", "rs_ps", "secret", "ID_P", 777, "BAR_CODE", "", "KEY_KL", "200123")
        Assert.Equal({"10", "4860001"}, {r.<STATUS>.Value, r.<SN>.Value})
        Assert.Equal({"-4.00", "10.00"}, r...<TANXA1>.Select(Function(x) x.Value).ToArray())
    End Sub

    <Fact>
    Public Sub Get_Brunva_sq_gives_a_products_lines_with_a_partner()
        Dim r = Soap("Get_Brunva_sq", "rs_us", "anna", "rs_ps", "secret", "ID_P", 1, "ID_M", 2, "VRT_1", 0)
        Assert.Equal({"-4.80", "12.00"}, r...<TANXA>.Select(Function(x) x.Value).ToArray())
        Assert.Equal("-11", Soap("Get_Brunva_sq", "rs_us", "anna", "rs_ps", "secret", "ID_P", 1, "ID_M", 0, "VRT_1", 0).<STATUS>.Value)
    End Sub

    <Fact>
    Public Sub Get_Brunva_gives_a_partners_daily_balance()
        Dim r = Soap("Get_Brunva", "rs_us", "anna", "rs_ps", "secret", "ID", 2)
        Assert.Equal({"10", "Client A", "7.2", "3", "4.2"}, {r.<STATUS>.Value, r.<NAME>.Value, r...<TANXA1>.Value, r...<TANXA>.Value, r...<VALI>.Value})
    End Sub

    <Fact>
    Public Sub Get_Brunva_mk_gives_a_clients_balance_by_seller()
        Dim r = Soap("Get_Brunva_mk", "rs_us", "anna", "rs_ps", "secret", "ID", 2)
        Assert.Equal({"10", "1", "-9", "-6"}, {r.<STATUS>.Value, r...<KEY_RL>.Value, r...<TANXA1>.Value, r...<VALI>.Value})
        ' An unknown client gives -10.
        Assert.Equal("-10", Soap("Get_Brunva_mk", "rs_us", "anna", "rs_ps", "secret", "ID", 99).<STATUS>.Value)
    End Sub

    <Fact>
    Public Sub Get_Debt_gives_the_debts_by_client_less_returns()
        ' Adds an oper 6 order so the debt report has a line to deduct.
        Run(data, "INSERT INTO synotec (key_zd,date,oper,key_gm,key_mk,rsge,stat_rs) VALUES (13,{^2024-01-06},6,1,2,0,0)",
                  "INSERT INTO qseli (key_chq,key_zd,key_p,prise1,prise2,raod,tanxa_2,tanxa,fasd,rsge) VALUES (103,13,1,1,1,2,2,0,0,0)")
        Dim r = Soap("Get_Debt", "rs_us", "anna", "rs_ps", "secret", "sn", "")
        ' The 0.01 matches order 12's 1 − 0.99; sn "400" limits the report to client 4.
        Assert.Equal({"5", "0.01"}, r...<Debt>.Select(Function(x) x.Value).ToArray())
        Assert.Equal("4", Soap("Get_Debt", "rs_us", "anna", "rs_ps", "secret", "sn", "400")...<ID>.Single().Value)
    End Sub

    ' ---- service information ----

    <Fact>
    Public Sub echo_and_GetIpAddress_give_the_callers_address()
        ' Requests come from the loopback address, so the service sees that as the caller.
        Assert.Equal("127.0.0.1", Soap("echo").Value)
        Assert.Equal("127.0.0.1", Soap("GetIpAddress").Value)
    End Sub

    <Fact>
    Public Sub TestCulture_reports_the_callers_language_and_the_separator()
        ' A plain HTTP GET rather than SOAP, so the service must allow GET; the first
        ' Accept-Language tag is echoed back.
        Using wc As New WebClient
            wc.Headers("Accept-Language") = "ka-GE,en"
            Dim r = XElement.Parse(wc.DownloadString(Url & "/TestCulture"))
            Assert.Equal({"1", "ka-GE", "."}, {r.<Status>.Value, r.<Culture>.Value, r.<NumberFormat>.Value})
        End Using
    End Sub

    <Fact>
    Public Sub get_Time_gives_the_server_time()
        ' The server answers in local time, so a one-minute window allows for clock and network
        ' delay.
        Dim t = Date.ParseExact(Soap("get_Time").Value, "yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
        Assert.InRange(t, Date.Now.AddMinutes(-1), Date.Now.AddMinutes(1))
    End Sub

    <Fact>
    Public Sub RsGe_Time_asks_the_WayBills_service()
        ' The time comes from an outside service, so the check allows a day either way.
        Dim t = Date.Parse(Soap("RsGe_Time").Value, CultureInfo.InvariantCulture)
        Assert.InRange(t, Date.Now.AddDays(-1), Date.Now.AddDays(1))
    End Sub
End Class
