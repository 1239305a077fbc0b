' Runs the mtavari form once for each job code, the way the program starts it, and then checks
' three things: the result column, the FoxPro rows and the record the WayBills service holds. Each
' test instance builds its own FoxPro folder: the constructor creates five tables from schema.sql
' and seeds the firms and the product. A test first creates service waybills with RsWaybill, so
' their IDs can go into the rsge column of local rows made by Waybill. Run writes main.ini, sets
' moduli.Par_1 and private date and option fields before showing the form, and waits for Button1
' to come back.
Imports System.Diagnostics
Imports System.Reflection
Imports System.Windows.Forms
Imports RsGe_status

' RsGestatus (006): each job code run by the form as the program starts it, over a FoxPro folder
' built here and the WayBills stand-in (stubs/serve start). The test host's own command line gives no
' code, so the values the command line would give are set before the form loads.
Public Class RsGestatusTests
    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test gets a fresh temporary folder and a
    ''' new data folder inside it.
    ''' </summary>
    Private ReadOnly dir As String = TempFolder()
    Private ReadOnly data As String = Path.Combine(dir, "data")

    Public Sub New()
        Directory.CreateDirectory(data)
        ' Each line of schema.sql is tested on its own, so a CREATE TABLE statement for one of
        ' these tables must sit on a single line. All other statements and tables in the file are
        ' skipped.
        For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql"))
            ' The pattern is anchored at the start and needs a space after the name, so a line
            ' such as "CREATE TABLE qseli2 ..." is not matched.
            If System.Text.RegularExpressions.Regex.IsMatch(line, "^CREATE TABLE (synotec|qseli|momcod|klients|produqti) ") Then Sql(line)
        Next
        ' Key 1 is the firm's own row. Keys 2 and 3 carry the tax numbers that the service's
        ' buyer1 (204000002) and seller1 (204000001) use, so local rows and service waybills name
        ' the same parties.
        Sql("INSERT INTO momcod (key_m,key_kl,name) VALUES (1,'000000000','Our store')")
        Sql("INSERT INTO momcod (key_m,key_kl,name) VALUES (2,'204000002','Buyer Ltd')")
        Sql("INSERT INTO momcod (key_m,key_kl,name) VALUES (3,'204000001','Supplier LLC')")
        ' The product's barcode 4860001 is the BAR_CODE that RsWaybill puts on each service
        ' waybill line. .T. and .F. are FoxPro logical literals.
        Sql("INSERT INTO produqti (key_p,bar_kod,name,dgg,ak_ktg) VALUES (10,'4860001','Water',.T.,.F.)")
    End Sub

    ''' <summary>
    ''' The values are passed to Fox with the test's data folder, one for each ? placeholder in
    ''' order. The returned object is the scalar that the assertions convert.
    ''' </summary>
    Private Function Sql(text As String, ParamArray values() As Object) As Object
        Return Fox(data, text, values)
    End Function

    ' A day of its own for each test: the stand-in service keeps the waybills of every run.
    Private ReadOnly day As Date = New Date(2001, 1, 1).AddDays(Math.Abs(Guid.NewGuid().GetHashCode()) Mod 6000)

    ' A waybill in FoxPro: synotec row key_zd (oper 1 sale to 204000002, 3 purchase from 204000001)
    ' with one qseli line of product 10.
    Private Sub Waybill(key_zd As Integer, oper As Integer, rsge As Integer, nom As String, amount As Decimal, Optional stat_rs As Integer = 1, Optional days As Integer = 0)
        ' For oper 1 the row runs from key_gm 1 (own firm) to key_mk 2 (buyer); for any other oper
        ' it runs from 3 (supplier) to 1. dadast_rs, sc_kd and fq_id start at 0 so the tests can
        ' see which job changed them.
        Sql("INSERT INTO synotec (key_zd,date,oper,key_gm,key_mk,synotec_nom,rsge,stat_rs,dadast_rs,sc_kd,fq_id) VALUES (?,?,?,?,?,?,?,?,0,0,0)",
            key_zd, day.AddDays(days), oper, If(oper = 1, 1, 3), If(oper = 1, 2, 1), nom, rsge, stat_rs)
        Sql("INSERT INTO qseli (key_chq,key_zd,key_p,prise1,prise2,raod,tanxa_2,tanxa,fasd,rsge) VALUES (?,?,10,?,?,1,?,0,0,0)", key_zd * 10, key_zd, amount, amount, amount)
    End Sub

    ' An active waybill of seller1 (204000001) to buyer1 (204000002) in the stand-in service, one
    ' line of product 4860001; returns its ID.
    Private Function RsWaybill(amount As Decimal, Optional days As Integer = 0, Optional comment As String = "", Optional type As Integer = 3) As Integer
        ' ID 0 makes the service create a new waybill. BEGIN_DATE is 10:00 on the test day plus
        ' days, which keeps it inside the range that Run gives the form. TYPE defaults to 3; one
        ' test passes 5.
        Dim x = <WAYBILL><ID>0</ID><TYPE><%= type %></TYPE><TRANS_ID>4</TRANS_ID><BUYER_TIN>204000002</BUYER_TIN><STATUS>1</STATUS>
                    <BEGIN_DATE><%= day.AddDays(days).ToString("yyyy-MM-ddT10:00:00") %></BEGIN_DATE>
                    <START_ADDRESS>Tbilisi</START_ADDRESS><END_ADDRESS>Batumi</END_ADDRESS><COMMENT><%= comment %></COMMENT>
                    <GOODS_LIST><GOODS><ID>0</ID><W_NAME>Water</W_NAME><UNIT_ID>1</UNIT_ID><QUANTITY>1</QUANTITY>
                        <PRICE><%= amount %></PRICE><AMOUNT><%= amount %></AMOUNT><BAR_CODE>4860001</BAR_CODE><VAT_TYPE>0</VAT_TYPE>
                    </GOODS></GOODS_LIST></WAYBILL>
        ' The XML literal is turned into an XmlNode for the proxy. The ID child of the saved
        ' waybill that comes back is the value returned.
        Return CInt(moduli.Prox_zd.save_waybill("seller1", "seller1pass", moduli.XElement_to_xmlNode1(x))("ID").InnerText)
    End Function

    Private Function Rs(id As Integer, item As String) As String
        ' Reads the text of one child element of the service's current record, logged in as
        ' seller1. This is how the tests see confirmation, status and number after a job.
        Return moduli.Prox_zd.get_waybill("seller1", "seller1pass", id)(item).InnerText
    End Function

    Private Sub SetField(f As mtavari, name As String, value As Object)
        ' Fills a private instance field by name. If no such field exists, GetField returns
        ' Nothing and the call throws.
        GetType(mtavari).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, value)
    End Sub

    ' Starts the form as the command line code|from|to would (user's INI beside the program) and
    ' waits until the job has run (OK enabled).
    Private Function Run(code As Integer, user As String, Optional days As Integer = 1, Optional wait As Boolean = True, Optional allowed As Double = 0, Optional perSeller As Boolean = False) As mtavari
        ' The INI file goes to Application.StartupPath and is rewritten on every run. The password
        ' is the encrypted form of the user name plus "pass" (buyer1 gives buyer1pass), and DirSrv
        ' points the form at this test's data folder.
        File.WriteAllText(Path.Combine(Application.StartupPath, "main.ini"),
            "[Def_Us]" & vbLf & "user=" & user & vbLf & "pass=" & moduli.wrapper.EncryptData(user & "pass") & vbLf &
            "[path]" & vbLf & "DirSrv=" & data & vbLf)
        ' The job code has to be in place before the form is built, because the test host's own
        ' command line carries none.
        moduli.Par_1 = code
        Dim f As New mtavari()
        ' With the default days of 1 the range covers only the test day; days 2 covers the test
        ' day and the day after.
        SetField(f, "dt_st11", day)
        SetField(f, "dt_st22", day.AddDays(days - 1))
        ' par22 takes the allowed amount difference. indm_flg is the inverse of perSeller, so the
        ' default per-waybill matching leaves it True.
        SetField(f, "par22", allowed)
        SetField(f, "indm_flg", Not perSeller)
        Answering(Sub()
                      f.Show()
                      Dim until = Date.Now.AddSeconds(60)
                      ' The loop polls for at most 60 seconds and does not fail when time runs
                      ' out; the assertions that follow do. With wait False it returns right after
                      ' Show, leaving the job running.
                      Do Until Not wait OrElse f.Button1.Enabled OrElse Date.Now > until
                          Pump()
                          Threading.Thread.Sleep(20)
                      Loop
                  End Sub)
        ' The job must leave Messages empty.
        Assert.Empty(Messages)
        Return f
    End Function

    <Fact>
    Public Sub Confirm_205_and_reject_251_answer_the_incoming_waybills()
        ' w2 has no local row yet, so the confirm run sees only key_zd 1 (w1) and key_zd 2, whose
        ' service ID does not exist.
        Dim w1 = RsWaybill(100D), w2 = RsWaybill(50D)
        Waybill(1, 3, w1, "N1", 100D)
        Waybill(2, 3, 999999999, "N9", 10D)      ' not a waybill of this buyer
        Using f = Run(-205, "buyer1")
            Assert.Equal(2, f.DataGridView1.Rows.Count)
            Assert.Equal("შესრულდა", Shen(f, 0))
            Assert.Equal("არ შესრულდა", Shen(f, 1))
        End Using
        ' A confirmed row gets dadast_rs 1, and the row that failed keeps its 0.
        Assert.Equal(1, CInt(Sql("SELECT dadast_rs FROM synotec WHERE key_zd=1")))
        Assert.Equal(0, CInt(Sql("SELECT dadast_rs FROM synotec WHERE key_zd=2")))
        Assert.Equal("1", Rs(w1, "IS_CONFIRMED"))
        Waybill(3, 3, w2, "N2", 50D)
        Using f = Run(-251, "buyer1")
            Assert.Equal("შესრულდა", Shen(f, 1))
        End Using
        ' The reject run writes -1 both to dadast_rs and to the service's IS_CONFIRMED, the
        ' opposite of the 1 that a confirmation writes.
        Assert.Equal(-1, CInt(Sql("SELECT dadast_rs FROM synotec WHERE key_zd=3")))
        Assert.Equal("-1", Rs(w2, "IS_CONFIRMED"))
    End Sub

    <Fact>
    Public Sub Compare_722_sets_each_listed_waybill_against_the_database_and_colours_it()
        Dim w1 = RsWaybill(100D), w2 = RsWaybill(50D), w3 = RsWaybill(7D)
        Waybill(1, 1, w1, "N1", 100D)
        Waybill(2, 1, w2, "N2", 60D)
        Using f = Run(-722, "seller1")
            ' Rows are keyed by the service ID in Column11, so grid order does not matter.
            ' ToDictionary would throw if an ID appeared twice.
            Dim rows = f.DataGridView1.Rows.Cast(Of DataGridViewRow)().ToDictionary(Function(r) CInt(r.Cells("Column11").Value))
            Assert.Equal("OK", CStr(rows(w1).Cells("cl_shen").Value))
            ' Locally w2 is 60 while the service holds 50. The message quotes the local 60.
            Assert.Equal("თანხა არ ემთხვევა: 60; ", CStr(rows(w2).Cells("cl_shen").Value))
            ' w3 exists only at the service.
            Assert.Equal("ჩანაწერი არ მოინახა", CStr(rows(w3).Cells("cl_shen").Value))
            ' The colours are read only after the grid has been refreshed and the pending messages
            ' processed.
            f.DataGridView1.Refresh()
            Pump()
            Assert.Equal(Drawing.Color.Yellow, rows(w1).DefaultCellStyle.BackColor)          ' active
            Assert.Equal(Drawing.Color.Green, rows(w1).Cells("Column3").Style.BackColor)      ' in the database
            Assert.Equal(Drawing.Color.White, rows(w3).Cells("Column3").Style.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub Compare_723_sets_the_incoming_waybills_against_the_purchases()
        Dim w1 = RsWaybill(30D)
        Waybill(1, 3, w1, "N1", 30D)
        Using f = Run(-723, "buyer1")
            ' Exactly one row is expected: w1 linked to purchase key_zd 1 with equal amounts.
            Assert.Equal(1, f.DataGridView1.Rows.Count)
            Assert.Equal("OK", Shen(f))
        End Using
    End Sub

    <Fact>
    Public Sub Incoming_list_725_stays_open()
        Dim w1 = RsWaybill(30D)
        Using f = Run(-725, "buyer1")
            Assert.True(f.Visible)
            ' Single fails unless the list holds exactly one row, the waybill just created.
            Assert.Equal(w1, CInt(f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single().Cells("Column11").Value))
        End Using
    End Sub

    <Fact>
    Public Sub Cancel_menu_cancels_the_waybill_at_the_service()
        Dim w1 = RsWaybill(100D)
        Using f = Run(-722, "seller1")
            ' rw_ind1 is the row the menu acts on; 0 picks the only row.
            SetField(f, "rw_ind1", 0)
            ' The cancel menu opens modal message boxes. This timer ticks inside their message
            ' loop and clicks OK on every open form whose type is named MessageBoxForm.
            Dim ok As New Timer With {.Interval = 50}
            AddHandler ok.Tick, Sub()
                                    For Each b In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").SelectMany(Function(x) x.Controls.OfType(Of Button)()).ToList()
                                        If b.Text = "OK" Then b.PerformClick()
                                    Next
                                End Sub
            ok.Start()
            f.GaeqmToolStripMenuItem.PerformClick()
            ok.Stop()
            ' Status -2 marks the cancelled waybill, both in the grid and at the service.
            Assert.Equal(-2, CInt(f.DataGridView1.Rows(0).Cells("Column2").Value))
        End Using
        Assert.Equal("-2", Rs(w1, "STATUS"))
    End Sub

    <Fact>
    Public Sub Daily_totals_26_compare_each_day_with_the_service()
        ' Day 0 has 100 on both sides. Day 1 has 40 + 25 = 65 locally against 40 + 10 = 50 at the
        ' service, which gives the 15 in row 1.
        Dim w1 = RsWaybill(100D), w2 = RsWaybill(40D, 1), w3 = RsWaybill(10D, 1)
        Waybill(1, 1, w1, "N1", 100D)
        Waybill(2, 1, w2, "N2", 40D, days:=1)
        Waybill(3, 1, w3, "N3", 25D, days:=1)
        Using f = Run(-26, "seller1", 2)
            Assert.Equal("", Shen(f, 0))
            Assert.Equal("15", Shen(f, 1))
            ' Column4 names the waybill whose amounts differ, w3, with its service amount of 10.
            Assert.Equal("2-" & Rs(w3, "WAYBILL_NUMBER") & " : 10", CStr(f.DataGridView1.Rows(1).Cells("Column4").Value))
            f.DataGridView1.Refresh()
            Pump()
            Assert.Equal(Drawing.Color.Pink, f.DataGridView1.Rows(1).DefaultCellStyle.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub Match_102_links_and_confirms_the_purchase_waybill()
        Dim w1 = RsWaybill(100D)
        ' Both purchases start unlinked, with rsge 0 and no number. Only key_zd 1 matches w1's
        ' 100; key_zd 2 at 70 has no partner, and its message quotes 100.
        Waybill(1, 3, 0, "", 100D)
        Waybill(2, 3, 0, "", 70D)
        Using f = Run(-102, "buyer1")
            Assert.Equal(CStr(w1), Shen(f, 0))
            Assert.Equal("თანხა არ ემთხვევა - 100", Shen(f, 1))
        End Using
        Assert.Equal(w1, CInt(Sql("SELECT rsge FROM synotec WHERE key_zd=1")))
        Assert.Equal(Rs(w1, "WAYBILL_NUMBER"), CStr(Sql("SELECT synotec_nom FROM synotec WHERE key_zd=1")).Trim())
        Assert.Equal(1, CInt(Sql("SELECT stat_rs FROM synotec WHERE key_zd=1")))
        Assert.Equal(0, CInt(Sql("SELECT rsge FROM synotec WHERE key_zd=2")))
        Assert.Equal("1", Rs(w1, "IS_CONFIRMED"))
    End Sub

    <Fact>
    Public Sub Match_102_books_the_allowed_difference_with_its_sign()
        ' With allowed 1, 59.5 against 60 and 70.5 against 70 both differ by 0.5, so both rows are
        ' linked. The qseli totals then take the service amounts, one lowered by 0.5 and one
        ' raised by 0.5.
        Dim w1 = RsWaybill(59.5D), w2 = RsWaybill(70.5D)
        Waybill(1, 3, 0, "", 60D)
        Waybill(2, 3, 0, "", 70D)
        Using f = Run(-102, "buyer1", allowed:=1)
            Assert.Equal({CStr(w1), CStr(w2)}, {Shen(f, 0), Shen(f, 1)})
        End Using
        Assert.Equal(59.5D, CDec(Sql("SELECT SUM(tanxa_2) FROM qseli WHERE key_zd=1")))
        Assert.Equal(70.5D, CDec(Sql("SELECT SUM(tanxa_2) FROM qseli WHERE key_zd=2")))
    End Sub

    <Fact>
    Public Sub Match_102_per_seller_links_nothing_when_the_days_waybills_and_return_differ()
        ' A type 5 return of 10 sits beside the 100 waybill. Per seller, the day then differs from
        ' the local 100 by -10, which is beyond the allowed 1, so nothing is linked.
        RsWaybill(100D)
        RsWaybill(10D, type:=5)
        Waybill(1, 3, 0, "", 100D)
        Using f = Run(-102, "buyer1", allowed:=1, perSeller:=True)
            Assert.Equal("თანხა არ ემთხვევა. სხვაობა - -10", Shen(f, 0))
        End Using
        Assert.Equal(0, CInt(Sql("SELECT rsge FROM synotec WHERE key_zd=1")))
    End Sub

    <Fact>
    Public Sub Find_700_links_the_one_outgoing_waybill_of_that_amount()
        ' Only the 100 sale has a service waybill of that amount. The 33 sale gets a row of dashes
        ' and stays unlinked.
        Dim w1 = RsWaybill(100D)
        Waybill(1, 1, 0, "", 100D)
        Waybill(2, 1, 0, "", 33D)
        Using f = Run(-700, "seller1")
            Assert.Equal("ჩანაწერი მოინახა", Shen(f, 0))
            Assert.Equal("------", Shen(f, 1))
        End Using
        Assert.Equal(w1, CInt(Sql("SELECT rsge FROM synotec WHERE key_zd=1")))
        Assert.Equal(w1, CInt(Sql("SELECT rsge FROM qseli WHERE key_zd=1")))
        Assert.Equal(Rs(w1, "WAYBILL_NUMBER"), CStr(Sql("SELECT synotec_nom FROM synotec WHERE key_zd=1")).Trim())
        Assert.Equal(0, CInt(Sql("SELECT rsge FROM synotec WHERE key_zd=2")))
    End Sub

    <Fact>
    Public Sub Verify_401_checks_incoming_waybills_cancelled_and_unknown_ones()
        Dim w1 = RsWaybill(100D), w2 = RsWaybill(20D)
        ' seller1 cancels w2 before the check runs, so the buyer's check finds it cancelled.
        moduli.Prox_zd.ref_waybill("seller1", "seller1pass", w2)
        Waybill(1, 3, w1, Rs(w1, "WAYBILL_NUMBER"), 100D)
        Waybill(2, 3, w2, Rs(w2, "WAYBILL_NUMBER"), 20D)
        Waybill(3, 3, 999999999, "N9", 5D)
        Using f = Run(-401, "buyer1")
            Assert.Equal("მონაცემები სწორია", Shen(f, 0))
            Assert.Equal("შეიცვალა სტატუსი - ზედნადები გაუქმდა", Shen(f, 1))
            Assert.Equal("ზედნადები ვერ მოიძებნა", Shen(f, 2))
        End Using
        ' A row that checks out gets fq_id 1. The cancelled one gets fq_id -1 and stat_rs -2.
        Assert.Equal(1, CInt(Sql("SELECT fq_id FROM synotec WHERE key_zd=1")))
        Assert.Equal(-1, CInt(Sql("SELECT fq_id FROM synotec WHERE key_zd=2")))
        Assert.Equal(-2, CInt(Sql("SELECT stat_rs FROM synotec WHERE key_zd=2")))
    End Sub

    <Fact>
    Public Sub Verify_100_checks_outgoing_waybills_and_links_a_missing_one()
        Dim w1 = RsWaybill(100D), w2 = RsWaybill(40D)
        Waybill(1, 1, w1, Rs(w1, "WAYBILL_NUMBER"), 100D)
        ' Row 2 is unlinked, and its 40 matches w2. The job links it, gives it stat_rs 11, and
        ' still reports the goods error on that row.
        Waybill(2, 1, 0, "", 40D)
        Using f = Run(-100, "seller1")
            Assert.Equal("მონაცემები სწორია", Shen(f, 0))
            Assert.Equal("შეცდომა: აღმოჩენილია აუტვირთავი საქონელი; ", CStr(f.DataGridView1.Rows(1).Cells("cl_shen").Value))
        End Using
        Assert.Equal(1, CInt(Sql("SELECT fq_id FROM synotec WHERE key_zd=1")))
        Assert.Equal(w2, CInt(Sql("SELECT rsge FROM synotec WHERE key_zd=2")))
        Assert.Equal(11, CInt(Sql("SELECT stat_rs FROM synotec WHERE key_zd=2")))
    End Sub

    <Fact>
    Public Sub Verify_150_checks_the_goods_and_links_each_line()
        Dim w1 = RsWaybill(100D)
        Waybill(1, 1, w1, Rs(w1, "WAYBILL_NUMBER"), 100D)
        Using f = Run(-150, "seller1")
            Assert.Equal("", Shen(f, 0))
        End Using
        Assert.Equal(1, CInt(Sql("SELECT fq_id FROM synotec WHERE key_zd=1")))
        ' The local line's rsge must equal the ID of the one goods line that the service holds for
        ' w1.
        Assert.Equal(CInt(moduli.Prox_zd.get_waybill("seller1", "seller1pass", w1)("GOODS_LIST")("GOODS")("ID").InnerText), CInt(Sql("SELECT rsge FROM qseli WHERE key_zd=1")))
    End Sub

    <Fact>
    Public Sub Stop_ends_the_job_before_its_rows_are_done()
        Dim w1 = RsWaybill(100D)
        Waybill(1, 3, w1, "N1", 100D)
        ' The stop button is clicked straight after Show. The 700 ms pause and a pump let the form
        ' settle before Button1 and the empty result are checked.
        Using f = Run(-205, "buyer1", wait:=False)
            f.bt_break.PerformClick()
            Threading.Thread.Sleep(700)
            Pump()
            Assert.True(f.Button1.Enabled)
            Assert.Equal("", Shen(f))
        End Using
        ' dadast_rs still 0 shows that the confirmation never reached this row.
        Assert.Equal(0, CInt(Sql("SELECT dadast_rs FROM synotec WHERE key_zd=1")))
    End Sub

    ' -25 ends the program when done, so it runs as the program itself: a copy beside its own main.ini.
    <Fact>
    Public Sub Payments_25_copy_the_amounts_from_the_waybill_comments()
        ' Each comment carries an amount (12.5 or 8) and the key 7, in the format that txt_to_val
        ' parses.
        Dim w1 = RsWaybill(100D, comment:="გად:12.5,ობ:7"), w2 = RsWaybill(40D, comment:="გად:8,ობ:7")
        Waybill(1, 1, w1, Rs(w1, "WAYBILL_NUMBER"), 100D)
        ' This second line of waybill 1, key_chq 11, starts with tanxa 5. The run must overwrite
        ' it with the 12.5 from the comment.
        Sql("INSERT INTO qseli (key_chq,key_zd,tanxa) VALUES (11,1,5)")
        Waybill(2, 1, w2, Rs(w2, "WAYBILL_NUMBER"), 40D)
        Dim exe As String = Path.Combine(dir, "bin")
        Directory.CreateDirectory(exe)
        ' Every file from the test's base directory is copied, so the program run below finds its
        ' assemblies beside main.ini in bin.
        For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            File.Copy(f, Path.Combine(exe, Path.GetFileName(f)))
        Next
        File.WriteAllText(Path.Combine(exe, "main.ini"), "[Def_Us]" & vbLf & "user=seller1" & vbLf & "pass=" & moduli.wrapper.EncryptData("seller1pass") & vbLf & "[path]" & vbLf & "DirSrv=" & data & vbLf)
        ' The program runs under mono with bin as its working directory. The test fails if the
        ' program has not exited within 60 seconds.
        Using p = Process.Start(New ProcessStartInfo("mono", "RsGestatus.exe -25") With {.WorkingDirectory = exe, .UseShellExecute = False})
            Assert.True(p.WaitForExit(60000))
        End Using
        Assert.Equal(12.5D, CDec(Sql("SELECT tanxa FROM qseli WHERE key_chq=11")))
        Assert.Equal(8D, CDec(Sql("SELECT tanxa FROM qseli WHERE key_zd=2 AND tanxa<>0")))
        ' Only two synotec rows exist, so a minimum of 3 means both rows got sc_kd 3 or more.
        Assert.Equal(3, CInt(Sql("SELECT MIN(sc_kd) FROM synotec")))
    End Sub

    Private Function Shen(f As mtavari, Optional row As Integer = 0) As String
        ' CStr of an empty cell gives "", so Trim never meets Nothing and empty results compare as
        ' "".
        Return CStr(f.DataGridView1.Rows(row).Cells("cl_shen").Value).Trim()
    End Function
End Class
