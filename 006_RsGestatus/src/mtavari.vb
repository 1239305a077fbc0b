' Runs one batch job, chosen by the numeric code on the command line, that compares local
' documents (synotec headers joined to qseli lines in a VFP OLE DB folder) with waybills returned
' as XML by Prox_zd. It writes link IDs, statuses, flags and balancing lines back to the tables
' and shows a result per row in the grid. Load reads the arguments and the INI, builds the mode's
' query or loads remote waybills through add_dt_xml, fills t_dt1 and binds the grid columns, then
' starts Timer1. The timer's single tick does the mode's work row by row. flg_11 and frm_cl1 are
' shared between that loop, the stop button and FormClosing, so a run can be interrupted between
' rows.
Imports System.Xml

Public Class mtavari
    ''' <summary>
    ''' CmD, dRDR and daP1 are shared by the branches of Timer1_Tick. Each statement stores a new
    ''' object in them, so they only ever hold the last statement run.
    ''' </summary>
    Public CmD As OleDb.OleDbCommand
    Public dRDR As OleDb.OleDbDataReader
    Public daP1 As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' gash1_vrt1 is the row count taken right after the fill in Load, before -26 pads missing
    ''' days. -25 uses it to decide whether to run and to size its progress bar. st1 receives each
    ''' remote STATUS read in -700.
    ''' </summary>
    Public gash1_vrt1 As Integer = 0, st1 As Integer = -5
    ''' <summary>
    ''' Raised when the user stops the run, either with the stop button or by confirming a close.
    ''' The row loops of -102, -401, -100/-101/-150 and -25 test it once per row and jump to End2.
    ''' </summary>
    Public flg_11 As Boolean = False
    ''' <summary>
    ''' Takes the first three characters of the startup path plus TEMP, so a program started from a
    ''' folder on drive D gives D:\TEMP.
    ''' </summary>
    Private vfp_ttmp_dir As String = Mid(Application.StartupPath, 1, 3) + "TEMP"
    ''' <summary>
    ''' True while work is pending. FormClosing asks for confirmation only while it is set, and
    ''' End1, End4 and the stop button clear it.
    ''' </summary>
    Private frm_cl1 As Boolean = True
    ''' <summary>
    ''' Raised during the goods-line check of -100/-101/-150 when any line mismatches or differs by
    ''' a small amount. It decides whether the row is reported with the error prefix.
    ''' </summary>
    Private err_vl22 As Boolean = False
    ''' <summary>
    ''' Allowed amount difference, read from the fifth argument with Val. Missing or non-numeric
    ''' text gives 0, so -102 then accepts only exact matches.
    ''' </summary>
    Private par22 As Double = 0
    ''' <summary>
    ''' False only when the sixth argument is exactly "0". In that case -102 matches each row
    ''' against the combined waybills of the row's buyer, instead of one waybill per seller.
    ''' </summary>
    Private indm_flg As Boolean = True
    ''' <summary>
    ''' Inclusive date range from the second and third arguments. Where a remote query needs the
    ''' whole last day, the end is stretched by 86399 seconds to 23:59:59.
    ''' </summary>
    Private dt_st11, dt_st22 As Date
    ''' <summary>
    ''' Index of the grid row last pressed with the mouse, which the cancel menu item reads. A press
    ''' on the header row gives -1.
    ''' </summary>
    Private rw_ind1 As Integer = -1

    ''' <summary>
    ''' Load is attached by AddHandler rather than a Handles clause, so mtavari_Load runs when the
    ''' form first loads, after the designer controls exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf mtavari_Load
    End Sub

    ''' <summary>
    ''' Command line code|from|to[|...]: the job code, then the dates of the rows to check. -102 also
    ''' reads the day shift, the allowed difference and 0 for the summary match. The INI beside the
    ''' program gives the service user and the data folder.
    ''' </summary>
    Private Sub mtavari_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With the en-GB culture, CDate reads the argument dates day first, and String.Format
        ' writes numbers with a dot as decimal separator. The SQL texts built later with
        ' String.Format depend on that dot.
        Application.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-GB")
        saw_Par1 = Trim(Command())
        ' Any parse failure is swallowed. Fields parsed before the failure keep their new values,
        ' and the rest keep their previous ones.
        Try
            If Len(saw_Par1) > 0 Then
                ' A first character that is neither a digit nor a minus is taken as an enclosing
                ' quote, so both the first and the last character are dropped: "-102|a|b" wrapped
                ' in quotes becomes -102|a|b.
                If Not (IsNumeric(Mid(saw_Par1, 1, 1)) Or Mid(saw_Par1, 1, 1) = "-") Then
                    saw_Par1 = Mid(saw_Par1, 2, Len(saw_Par1) - 2)
                End If
                ' Fields: 0 is the job code, 1 and 2 are the dates, 3 is the day shift (read only
                ' by -102 in Timer1_Tick), 4 is the allowed difference and 5 is the summary
                ' switch.
                par_arr1 = saw_Par1.Split("|")
                Par_1 = CInt(par_arr1(0))
                dt_st11 = CDate(par_arr1(1))
                dt_st22 = CDate(par_arr1(2))
                ' The optional fields are checked by array length, so a shorter argument keeps the
                ' defaults: par22 stays 0 and indm_flg stays True.
                If par_arr1.Length > 4 Then par22 = Val(par_arr1(4))
                If par_arr1.Length > 5 Then indm_flg = (par_arr1(5) <> "0")
            End If
        Catch ex As Exception

        End Try
        ' main.ini decides whether a second INI is used. With a positive baza/raod, the file named
        ' by baza_N replaces it, where N comes from cur_baza (default 1) and the name defaults to
        ' main. So cur_baza=2 with baza_2=shop reads shop.ini.
        ini = New Global.IniReader.Org.Mentalis.Files.IniReader(Application.StartupPath & "\main.ini")
        If ini.ReadInteger("baza", "raod", 0) > 0 Then
            ini = New Global.IniReader.Org.Mentalis.Files.IniReader(Application.StartupPath & "\" & ini.ReadString("baza", "baza_" & ini.ReadInteger("baza", "cur_baza", 1).ToString, "main") & ".ini")
        End If
        ' The user and the decrypted password are passed to every Prox_zd call. The data folder
        ' becomes the OLE DB data source, and it defaults to the data folder beside the program.
        RS_su1 = ini.ReadString("Def_Us", "user", "")
        RS_sp1 = wrapper.DecryptData(Trim(ini.ReadString("Def_Us", "pass", "")))
        vfp__dz_dir = ini.ReadString("path", "DirSrv", Application.StartupPath & "\data")
        baz_add_tbl()

        ' Only built here. The adapter's Fill opens and closes it itself; most Timer1_Tick
        ' branches build a fresh connection, while -25 opens this one.
        VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
        ' t_dt1 is the grid's data. Its shen column, defaulting to empty, receives each row's
        ' result text, and the query or add_dt_xml adds the remaining columns.
        t_dt1 = New DataTable("dz")
        t_dt1.Columns.Add("shen", Type.GetType("System.String")).DefaultValue = ""
        ' The partner is the buyer of a sale (oper 1) or purchase return (6), the seller otherwise.
        txt_sql = "SELECT a.key_zd,a.rsge,a.stat_rs,a.synotec_nom,a.date,m.key_m,m.key_kl mk_kd,m.name,SUM({0}) {2} " & _
                  "FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd INNER JOIN momcod m ON m.key_m=IIF(INLIST(a.oper%10,1,6),a.key_mk,a.key_gm) " & _
                  "WHERE a.date BETWEEN ? AND ? AND {1} GROUP BY a.key_zd,a.rsge,a.stat_rs,a.synotec_nom,a.date,m.key_m,m.key_kl,m.name ORDER BY a.date,a.key_zd"
        ' Each code picks its rows here. A code not listed leaves an empty query and an empty
        ' grid, and Timer1_Tick then falls through to End1.
        Select Case Par_1
            Case -205, -251
                ' -205/-251 take linked waybills of operations 3 and 4 that have not yet been
                ' confirmed or rejected (dadast_rs 0); Timer1_Tick confirms or rejects them.
                txt_sql = String.Format(txt_sql, "b.tanxa_2", "INLIST(a.oper%10,3,4) AND a.rsge>0 AND a.dadast_rs=0", "tanxit")
            Case -102
                ' -102 takes unlinked operation 3 documents with a non-negative status, summed as
                ' price times quantity into tanxa. This is why the grid's amount column is bound
                ' to tanxa for this code.
                txt_sql = String.Format(txt_sql, "b.prise1*b.raod", "INLIST(a.oper%10,3) AND a.rsge=0 AND a.stat_rs>=0", "tanxa")
            Case -700
                ' -700 takes unlinked operation 1 documents, which Timer1_Tick searches remotely
                ' by partner TIN, day and amount.
                txt_sql = String.Format(txt_sql, "b.tanxa_2", "INLIST(a.oper%10,1) AND a.rsge=0 AND a.stat_rs>=0", "tanxit")
            Case -401
                ' -401 takes linked operation 3 documents for checking. err_vl receives the remote
                ' STATUS when that status is an error code without a usable ID.
                txt_sql = String.Format(txt_sql, "b.prise1*b.raod", "INLIST(a.oper%10,3) AND a.rsge>0", "tanxit")
                t_dt1.Columns.Add("err_vl", Type.GetType("System.Int32"))
            Case -100, -101, -150
                txt_sql = String.Format(txt_sql, "b.tanxa_2", "INLIST(a.oper%10,1,4)", "tanxit")
                t_dt1.Columns.Add("err_vl", Type.GetType("System.Int32"))
                t_dt2 = New DataTable("qs")
                t_dt2.Columns.Add("err_vl", Type.GetType("System.Int32"))
            Case -26
                ' -26 makes one row per day holding the local total of line amounts. Timer1_Tick
                ' fills tanxa with the remote total and shen2 with the list of mismatching
                ' waybills.
                txt_sql = "SELECT a.date,SUM(b.tanxa_2) tanxa_2 FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd " & _
                          "WHERE a.date BETWEEN ? AND ? AND INLIST(a.oper%10,1) AND a.stat_rs>=0 GROUP BY a.date ORDER BY a.date"
                t_dt1.Columns.Add("shen2", Type.GetType("System.String")).DefaultValue = ""
                t_dt1.Columns.Add("tanxa", Type.GetType("System.Double")).DefaultValue = 0
            Case -25
                ' -25 ignores the date range. It takes every linked operation 1 or 4 document with
                ' non-zero tanxa lines whose sc_kd is not 3, ordered by key_zd. Timer1_Tick runs
                ' the same text again; this fill only gives the count in gash1_vrt1.
                txt_sql = "SELECT a.key_zd,a.rsge,a.synotec_nom,b.key_chq,b.tanxa FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE inlist(a.oper,1,4) and a.rsge>0 and a.stat_rs>=0 and a.sc_kd#3 and b.tanxa#0 ORDER BY a.key_zd"
            Case -720, -721, -722, -723, -724, -725
                ' -720 to -725 have no local query. The grid is built from remote waybills, and
                ' the columns are declared here with the types add_dt_xml writes into them.
                txt_sql = ""
                For Each c_nm As String In New String() {"key_zd", "key_m", "rsge", "rs_dadast", "stat_rs", "type4"}
                    t_dt1.Columns.Add(c_nm, Type.GetType("System.Int32"))
                Next
                For Each c_nm As String In New String() {"car", "synotec_nom", "key_kl", "name", "st_misam", "misam", "coment"}
                    t_dt1.Columns.Add(c_nm, Type.GetType("System.String"))
                Next
                t_dt1.Columns.Add("date", Type.GetType("System.DateTime"))
                t_dt1.Columns.Add("tanxit", Type.GetType("System.Decimal"))
                ' -723 and -725 load through rs_cham and pass vrt_1 2 to add_dt_xml; the others
                ' use get_waybills with vrt_1 1. vrt_1 and the waybill TYPE decide which address
                ' lands in st_misam.
                If Par_1 = -723 Or Par_1 = -725 Then
                    add_dt_xml(rs_cham("", dt_st11, dt_st22.AddSeconds(86399)), 2)
                Else
                    add_dt_xml(Prox_zd.get_waybills(RS_su1, RS_sp1, "", "", "", "", dt_st11, dt_st22.AddSeconds(86399), Nothing, Nothing, "", Nothing, Nothing, Nothing, "", Nothing, Nothing, "", ""), 1)
                End If
            Case Else
                txt_sql = ""
        End Select
        If txt_sql.Length > 0 Then
            daP1 = New OleDb.OleDbDataAdapter(txt_sql, VFP_con)
            ' The -25 text has no ? markers, so nothing is bound. OLE DB binds the other
            ' parameters by position, so date1 must be added before date2.
            If Par_1 <> -25 Then
                daP1.SelectCommand.Parameters.AddWithValue("date1", dt_st11)
                daP1.SelectCommand.Parameters.AddWithValue("date2", dt_st22)
            End If
            daP1.Fill(t_dt1)
        End If
        ' Taken before the -26 padding, so it counts only rows that came from the tables or from
        ' the remote list.
        gash1_vrt1 = t_dt1.Rows.Count
        If Par_1 = -26 Then
            ' One row for every day of the range, also for days without sales.
            Dim dtst1 As Date = dt_st11
            Do While dtst1 <= dt_st22
                ' The DataTable filter needs a #yyyy-MM-dd# literal. The -26 branch of Timer1_Tick
                ' reads the first match for each day without checking for none, so this padding
                ' must cover the whole range.
                If t_dt1.Select("date=#" & dtst1.ToString("yyyy-MM-dd") & "#").Length = 0 Then
                    Dim dr1 As DataRow = t_dt1.NewRow()
                    dr1("date") = dtst1
                    dr1("tanxa_2") = 0
                    t_dt1.Rows.Add(dr1)
                End If
                dtst1 = dtst1.AddDays(1)
            Loop
            t_dt1.DefaultView.Sort = "date"
        End If
        t_dV1 = t_dt1.DefaultView

        ' With AutoGenerateColumns off, only the designer columns show, and each mode binds them
        ' to its own fields. CellFormatting and the cancel menu read cells by these column names,
        ' so the mapping must stay in step with them.
        DataGridView1.AutoGenerateColumns = False
        cl_date.DataPropertyName = "date"
        Select Case Par_1
            ' For these codes Column2 carries stat_rs, Column3 the waybill number, Column11 rsge,
            ' Column12 rs_dadast and Column13 key_zd. The colours and the cancel command read
            ' exactly these cells.
            Case -720, -721, -722, -723, -724, -725
                cl_date.Visible = True
                Column1.DataPropertyName = "name"
                Column2.DataPropertyName = "stat_rs"
                Column3.DataPropertyName = "synotec_nom"
                Column4.DataPropertyName = "key_kl"
                Column5.DataPropertyName = "tanxit"
                Column11.DataPropertyName = "rsge"
                Column12.DataPropertyName = "rs_dadast"
                Column13.DataPropertyName = "key_zd"
            ' For -26, CellFormatting compares Column2 (the local total) with Column3 (the remote
            ' total) to colour the row.
            Case -26
                Column1.DataPropertyName = "date"
                Column2.DataPropertyName = "tanxa_2"
                Column3.DataPropertyName = "tanxa"
                Column4.DataPropertyName = "shen2"
                Column4.Visible = True
            ' In the other modes Column6 holds stat_rs and Column8 rsge, which the cancel command
            ' reads and writes. Column3 shows tanxa for -102 and tanxit otherwise, following the
            ' sum alias chosen above.
            Case Else
                cl_date.Visible = True
                Column1.DataPropertyName = "synotec_nom"
                Column2.DataPropertyName = "name"
                Column3.DataPropertyName = IIf(Par_1 = -102, "tanxa", "tanxit")
                Column6.DataPropertyName = "stat_rs"
                Column8.DataPropertyName = "rsge"
        End Select
        DataGridView1.DataSource = t_dV1
        DataGridView1.ContextMenuStrip = ContextMenuStrip1
        ' The work runs on the first timer tick rather than in Load, so the form and the grid are
        ' shown before the long loop starts.
        Timer1.Enabled = True
    End Sub

    Private Sub mtavari_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While a run is active, closing needs confirmation. A yes raises flg_11, so a row loop
        ' that checks it stops at the next row; a no cancels the close.
        If frm_cl1 Then
            If MsgBox("ოპერაცია არ დამთავრებულა. შევწყვიტო?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                e.Cancel = True
            Else
                flg_11 = True
                e.Cancel = False
            End If
        Else
            e.Cancel = False
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled first so the job runs once. The whole job then runs inside this handler on the
        ' UI thread, and the loops that call DoEvents keep the window responsive.
        Timer1.Enabled = False
        Select Case Par_1
            Case -205, -251
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = t_dt1.Rows.Count
                Dim i_2 As Integer = 0
                ' One connection serves the whole loop. The Finally closes it when a call throws,
                ' and such a throw also ends the loop for the remaining rows.
                VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
                Dim Cm_temp As OleDb.OleDbCommand
                VFP_con.Open()
                Try
                    For Each row1 As DataRow In t_dt1.Rows
                        If Par_1 = -205 Then
                            ' -205 confirms and -251 rejects each waybill by its rsge. Only on
                            ' success is dadast_rs set, to 1 or -1, on every synotec row carrying
                            ' that rsge; shen gets the success or failure text either way.
                            If Prox_zd.confirm_waybill(RS_su1, RS_sp1, row1("rsge")) Then
                                If row1("key_zd") > 0 Then
                                    txt_st1 = String.Format("update synotec set dadast_rs={0} where rsge=?", 1)
                                    Cm_temp = New OleDb.OleDbCommand(txt_st1, VFP_con)
                                    Cm_temp.Parameters.AddWithValue("rsge", CInt(row1("rsge")))
                                    Cm_temp.ExecuteNonQuery()
                                End If
                                row1("shen") = "შესრულდა"
                            Else
                                row1("shen") = "არ შესრულდა"
                            End If
                        Else
                            If Prox_zd.reject_waybill(RS_su1, RS_sp1, row1("rsge")) Then
                                If row1("key_zd") > 0 Then
                                    txt_st1 = String.Format("update synotec set dadast_rs={0} where rsge=?", -1)
                                    Cm_temp = New OleDb.OleDbCommand(txt_st1, VFP_con)
                                    Cm_temp.Parameters.AddWithValue("rsge", CInt(row1("rsge")))
                                    Cm_temp.ExecuteNonQuery()
                                End If
                                row1("shen") = "შესრულდა"
                            Else
                                row1("shen") = "არ შესრულდა"
                            End If
                        End If
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                Finally
                    VFP_con.Close()
                End Try
                GoTo End4

            ' -720 to -724 look up each remote waybill in the local tables by its rsge. -725 has
            ' its own branch below that only leaves the list on screen.
            Case -722, -721, -723, -724, -720
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = t_dt1.Rows.Count
                Dim i_2 As Integer = 0
                VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
                VFP_con.Open()
                Try
                    ' Walks the DataView so rows are handled in the displayed order, and writes
                    ' results back through the view's rows.
                    For Each row1 As DataRowView In t_dV1
                        Dim daP As OleDb.OleDbDataAdapter
                        Dim t2 = New DataTable("temp")
                        ' Sums the local lines of all documents linked to this waybill. tanxa_1 is
                        ' price times quantity, and tanxa_2 is tanxa_2 minus quantity times fasd.
                        ' min() picks the lowest key_zd and status. With no linked lines the
                        ' grouped query returns no row.
                        daP = New OleDb.OleDbDataAdapter("SELECT rsge,min(key_zd) key_zd,min(stat_rs) stat_rs,SUM(tanxa_1) tanxa_1,SUM(tanxa_2) tanxa_2 FROM (SELECT a.rsge,a.key_zd,a.stat_rs,b.prise1*b.raod tanxa_1,(b.tanxa_2-b.raod*b.fasd) tanxa_2 FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE a.rsge=?) x GROUP BY rsge ORDER BY rsge", VFP_con)
                        daP.SelectCommand.Parameters.AddWithValue("rsge", CInt(row1("rsge")))
                        daP.Fill(t2)
                        If t2.Rows.Count > 0 Then
                            Dim dc1 As Decimal
                            ' -720, -721 and -722 compare the remote amount with tanxa_2; -723 and
                            ' -724 compare it with tanxa_1.
                            If Par_1 = -721 Or Par_1 = -722 Or Par_1 = -720 Then
                                dc1 = t2(0)("tanxa_2")
                            Else
                                dc1 = t2(0)("tanxa_1")
                            End If
                            ' Writing key_zd into the row is what turns the number cell green in
                            ' CellFormatting.
                            row1("key_zd") = t2(0)("key_zd")
                            If t2(0)("key_zd") > 0 Then
                                ' When both sides hold the same negative (cancelled) status, the
                                ' row is OK without comparing amounts.
                                If t2(0)("stat_rs") = row1("stat_rs") And t2(0)("stat_rs") < 0 Then
                                    row1("shen") = "OK"
                                Else
                                    ' A non-zero difference under 0.01 is reported as a small
                                    ' difference with both amounts; 0.01 or more is reported as a
                                    ' mismatch with the local amount. Local 100.004 against remote
                                    ' 100 gives the small-difference text.
                                    If Math.Abs(dc1 - row1("tanxit")) < 0.01 And Math.Abs(dc1 - row1("tanxit")) > 0 Then
                                        row1("shen") = "თანხის მცირე სხვაობა: " & CStr(dc1) & " - " & row1("tanxit") & "; "
                                    ElseIf Math.Abs(dc1 - row1("tanxit")) > 0 Then
                                        row1("shen") = "თანხა არ ემთხვევა: " & CStr(dc1) & "; "
                                    End If

                                    ' Only a change of sign between the two statuses (cancelled on
                                    ' one side, not on the other) is reported; 1 against 2 is not.
                                    ' st_ks1 names the local status and st_ks2 the remote one.
                                    If t2(0)("stat_rs") <> row1("stat_rs") And ((t2(0)("stat_rs") < 0 And row1("stat_rs") >= 0) Or (t2(0)("stat_rs") >= 0 And row1("stat_rs") < 0)) Then
                                        Dim st_ks1 As String = IIf(t2(0)("stat_rs") = 1, "აქტიური", IIf(t2(0)("stat_rs") = 2, "დასრულებული", IIf(t2(0)("stat_rs") = 0, "შენახული", IIf(t2(0)("stat_rs") > 0, "დასაკორექტირებელი", "გაუქმებული"))))
                                        Dim st_ks2 As String = IIf(row1("stat_rs") = 1, "აქტიური", IIf(row1("stat_rs") = 2, "დასრულებული", IIf(row1("stat_rs") < 0, "გაუქმებული", "შენახული")))

                                        row1("shen") &= "სტატუსები არ ემთხვევა rs.ge-ზე: " & st_ks2 & " ბაზაში: " & st_ks1 & "; "
                                    End If
                                    ' A remote status of 0 adds a note that the waybill still has
                                    ' to be activated.
                                    If row1("stat_rs") = 0 Then
                                        row1("shen") &= "ზედნადები rs.ge-ზე გასააქტიურებელია"
                                    End If
                                    ' A row that collected no message by this point is marked OK.
                                    If Trim(row1("shen")).Length = 0 Then
                                        row1("shen") = "OK"
                                    End If
                                End If
                            Else
                                ' A key_zd of 0 or less, or no linked lines at all, gives the
                                ' not-found text.
                                row1("shen") = "ჩანაწერი არ მოინახა"
                            End If
                        Else
                            row1("shen") = "ჩანაწერი არ მოინახა"
                        End If
                        i_2 = i_2 + 1
                        ProgressBar1.Value = i_2
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                Finally
                    VFP_con.Close()
                End Try
                GoTo End4

            Case -725
                ' -725 does no lookups, so the remote list stays on screen as loaded.
                GoTo End4

            Case -26
                Dim r As Xml.XmlNode = Nothing
                Dim royel1 As DataRow()
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = t_dt1.Rows.Count
                Dim dtst1 As DateTime = dt_st11
                t_dt2 = New DataTable("rs")
                Dim de1, de2 As DateTime
                Dim tanx1 As Double
                t_dt2.Columns.Add("ID", Type.GetType("System.Int32"))
                t_dt2.Columns.Add("TYPE", Type.GetType("System.Int32"))
                t_dt2.Columns.Add("STATUS", Type.GetType("System.Int32"))
                t_dt2.Columns.Add("FULL_AMOUNT", Type.GetType("System.Decimal"))
                t_dt2.Columns.Add("WAYBILL_NUMBER", Type.GetType("System.String"))
                VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
                VFP_con.Open()

                Try
                    ' Walks the days again with one remote request per day, covering 00:00:00 to
                    ' 23:59:59. Only waybills with STATUS above 0 count: their FULL_AMOUNT is
                    ' summed into tanx1 and kept in t_dt2.
                    Do While dtst1 <= dt_st22
                        de1 = dtst1
                        de2 = dtst1.AddHours(23)
                        de2 = de2.AddMinutes(59)
                        de2 = de2.AddSeconds(59)

                        t_dt2.Clear()
                        tanx1 = 0
                        ' The third argument restricts the request to the types listed in "2,3,6".
                        r = Prox_zd.get_waybills(RS_su1, RS_sp1, "2,3,6", "", "", "", de1, de2, Nothing, Nothing, "", Nothing, Nothing, Nothing, "", Nothing, Nothing, "", "")
                        If r.ChildNodes.Count > 0 Then
                            Dim xm1 As XmlNode
                            For Each xm1 In r.ChildNodes
                                If CInt(xm1("STATUS").InnerText) > 0 Then
                                    Dim dr1 = t_dt2.NewRow()
                                    dr1("ID") = xm1("ID").InnerText
                                    dr1("TYPE") = xm1("TYPE").InnerText
                                    dr1("STATUS") = xm1("STATUS").InnerText
                                    dr1("FULL_AMOUNT") = xm1("FULL_AMOUNT").InnerText
                                    dr1("WAYBILL_NUMBER") = xm1("WAYBILL_NUMBER").InnerText
                                    tanx1 += dr1("FULL_AMOUNT")
                                    t_dt2.Rows.Add(dr1)
                                End If
                            Next
                        End If
                        ' There is exactly one row per day because of the padding in Load, so
                        ' royel1(0) exists for every day of the range.
                        royel1 = t_dt1.Select("date=#" & dtst1.ToString("yyyy-MM-dd") & "#")
                        royel1(0)("tanxa") = tanx1
                        ' Only days whose totals differ by more than 0.01 get a waybill list in
                        ' shen2, and the list is built only when the day has more than one remote
                        ' waybill.
                        If Math.Abs(royel1(0)("tanxa_2") - tanx1) > 0.01 Then
                            royel1(0)("shen2") = ""
                            If r.ChildNodes.Count > 1 Then
                                Dim xm1 As XmlNode
                                For Each xm1 In r.ChildNodes
                                    If CInt(xm1("STATUS").InnerText) > 0 Then
                                        Dim t_dt3 As DataTable
                                        Dim t_dt4 As DataTable
                                        t_dt3 = New DataTable("mimdz")
                                        t_dt4 = New DataTable("mimdqs")
                                        t_dt4.Columns.Add("tanxa_2", Type.GetType("System.Double"))
                                        t_dt3.Columns.Add("synotec_nom", Type.GetType("System.String"))
                                        t_dt4.Clear()
                                        t_dt3.Clear()

                                        ' For each active waybill, its linked local lines are
                                        ' summed and the linked document's number is fetched. The
                                        ' prefix gives the reason a waybill is listed: 1 no local
                                        ' document, 3 documents but no line sum, 2 line sum
                                        ' differs from FULL_AMOUNT, 4 no sum row. Entries read
                                        ' "1-number : amount", separated by commas.
                                        txt_st1 = "SELECT sum(b.tanxa_2) tanxa_2 FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE a.rsge=?"
                                        daP1 = New OleDb.OleDbDataAdapter(txt_st1, VFP_con)
                                        daP1.SelectCommand.Parameters.AddWithValue("rsge", CInt(xm1("ID").InnerText))
                                        daP1.Fill(t_dt4)

                                        txt_st1 = "SELECT synotec_nom FROM synotec WHERE rsge=?"
                                        daP1 = New OleDb.OleDbDataAdapter(txt_st1, VFP_con)
                                        daP1.SelectCommand.Parameters.AddWithValue("rsge", CInt(xm1("ID").InnerText))
                                        daP1.Fill(t_dt3)
                                        If t_dt3.Rows.Count > 0 Then
                                            If t_dt4.Rows.Count > 0 Then
                                                If IsDBNull(t_dt4(0)(0)) Then
                                                    royel1(0)("shen2") &= IIf(Len(royel1(0)("shen2")) = 0, "3-", ", 3-") & xm1("WAYBILL_NUMBER").InnerText & " : " & xm1("FULL_AMOUNT").InnerText
                                                Else
                                                    If CDbl(xm1("FULL_AMOUNT").InnerText) <> t_dt4(0)(0) Then
                                                        royel1(0)("shen2") &= IIf(Len(royel1(0)("shen2")) = 0, "2-", ", 2-") & xm1("WAYBILL_NUMBER").InnerText & " : " & xm1("FULL_AMOUNT").InnerText
                                                    End If
                                                End If
                                            Else
                                                royel1(0)("shen2") &= IIf(Len(royel1(0)("shen2")) = 0, "4-", ", 4-") & xm1("WAYBILL_NUMBER").InnerText & " : " & xm1("FULL_AMOUNT").InnerText
                                            End If

                                        Else
                                            royel1(0)("shen2") &= IIf(Len(royel1(0)("shen2")) = 0, "1-", ", 1-") & xm1("WAYBILL_NUMBER").InnerText & " : " & xm1("FULL_AMOUNT").InnerText
                                        End If
                                    End If
                                Next
                            End If
                        End If
                        dtst1 = dtst1.AddDays(1)
                    Loop
                    ' After all days, shen gets the local total minus the remote one when the
                    ' local total exceeds the remote by more than 0.01: local 500 against remote
                    ' 480 gives 20. Days where the remote total is higher keep an empty shen and
                    ' show only as a pink row.
                    For Each rw1 As DataRow In t_dt1.Rows
                        Dim tanx_ As Double = rw1("tanxa_2") - rw1("tanxa")
                        If tanx_ > 0.01 Then
                            rw1("shen") = CStr(rw1("tanxa_2") - rw1("tanxa"))
                        End If
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                Finally
                    VFP_con.Close()
                End Try
                GoTo End4

            Case -102
                Dim row1 As DataRow
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = t_dt1.Rows.Count
                Dim i_2 As Integer = 0
                VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
                VFP_con.Open()
                Dim nm_2kl As Integer = 0
                ' Fresh qseli keys are needed only when a balancing line can be inserted, and that
                ' needs a non-zero par22. SET DELETED OFF lets MAX see deleted records too, so
                ' nm_2kl starts above them.
                If par22 <> 0 Then
                    txt_sql = "SET DELETED OFF"
                    CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                    CmD.ExecuteNonQuery()
                    txt_sql = "SELECT MAX(key_chq) key_chq FROM qseli"
                    CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                    dRDR = CmD.ExecuteReader
                    Do While dRDR.Read()
                        nm_2kl = dRDR("key_chq")
                    Loop
                    dRDR.Close()
                    CmD.Dispose()
                End If
                ' Starts a hundred years back so the first row fails the reuse test below and
                ' always fetches.
                Dim curr_start_dates1 As DateTime = DateTime.Now
                curr_start_dates1 = curr_start_dates1.AddYears(-100)
                Dim Prox_start_days As Integer = 0, Prox_end_days As Integer = 0
                Dim curr_buyer_tin1 As String = ""
                Dim de2 As DateTime
                Try
                    ' The fourth argument shifts the search window. 0 or absent keeps the row's
                    ' day; 1 starts a day later; 2 starts a day earlier; 3 starts a day earlier
                    ' and runs two more days, so a row on day D searches D-1 00:00 to D+1
                    ' 23:59:59.
                    If par_arr1.Length > 3 Then
                        Select Case par_arr1(3)
                            Case "0"
                            Case "1"
                                Prox_start_days = 1
                            Case "2"
                                Prox_start_days = -1
                            Case "3"
                                Prox_start_days = -1
                                Prox_end_days = 2
                        End Select
                    End If
                    Dim t_zd_id1 As New DataTable("zd_id")
                    t_zd_id1.Columns.Add("key_zd", Type.GetType("System.Int32"))
                    Dim xm2 As XmlNode
                    Dim flg_1 As Boolean
                    Dim is_err1 As Boolean = False
                    Dim daxrili_zd As XmlNode
                    Dim t_nm_1 As Integer()
                    Dim c_nm_1 As Integer()
                    Dim synotec_nom_ As String
                    Dim tanx_ay As Double = 0
                    For Each row1 In t_dt1.Rows
                        If flg_11 Then GoTo End2
                        flg_1 = False
                        is_err1 = False
                        daxrili_zd = Nothing
                        tanx_ay = 0
                        ' Index 0 of t_nm_1 and c_nm_1 is a placeholder. Waybill IDs and their
                        ' IS_CONFIRMED flags are stored from index 1, and the confirmation loop
                        ' further down starts at 1.
                        ReDim t_nm_1(0), c_nm_1(0)
                        t_nm_1(0) = 0 : c_nm_1(0) = 0
                        synotec_nom_ = ""
                        ' The previous remote result is reused only when this test holds. With
                        ' shift 0 it needs the same date and, in summary mode, the same buyer TIN.
                        ' Otherwise the window is recomputed from the row's date and fetched
                        ' again.
                        If curr_start_dates1.AddDays(Prox_start_days) = row1("date") And (Not indm_flg AndAlso curr_buyer_tin1 = Trim(row1("mk_kd")) OrElse indm_flg) Then
                        Else
                            xm2 = Nothing
                            tanx_ay = 0
                            ' Per-seller mode fetches every buyer waybill of the window with an
                            ' empty TIN and filters by seller later. Summary mode passes the row's
                            ' partner TIN to the request.
                            If indm_flg Then
                                curr_buyer_tin1 = ""
                            Else
                                curr_buyer_tin1 = Trim(row1("mk_kd"))
                            End If
                            curr_start_dates1 = row1("date")
                            curr_start_dates1 = curr_start_dates1.AddDays(Prox_start_days)
                            de2 = curr_start_dates1.AddSeconds(86399).AddDays(Prox_end_days)

                            Try
                                xm2 = Prox_zd.get_buyer_waybills(RS_su1, RS_sp1, "", curr_buyer_tin1, "", "", curr_start_dates1, de2, Nothing, Nothing, "", Nothing, Nothing, Nothing, "", Nothing, Nothing, "", "")
                                If Not indm_flg Then
                                    ' Summary mode needs at least two remote waybills. tanx_ay
                                    ' starts at minus the local amount and adds each active
                                    ' unlinked waybill, with TYPE 5 counted negative. Example:
                                    ' local 100, waybills of 150 and of 40 with TYPE 5 give
                                    ' -100+150-40 = 10.
                                    If xm2.ChildNodes.Count > 1 Then
                                        flg_1 = False
                                        tanx_ay = -row1("tanxa")
                                        Dim nm_1 As Integer = 0
                                        Dim xm3 As XmlNode
                                        For Each xm3 In xm2.ChildNodes
                                            If CInt(xm3("STATUS").InnerText) > 0 Then
                                                daP1 = _
                                                    New OleDb.OleDbDataAdapter("Select key_zd FROM synotec WHERE rsge= ?", VFP_con)
                                                daP1.SelectCommand.Parameters.AddWithValue("rsge", CInt(xm3("ID").InnerText))
                                                t_zd_id1.Clear()
                                                daP1.Fill(t_zd_id1)
                                                ' Only waybills not yet linked to any synotec row
                                                ' take part. A TYPE 5 waybill sets flg_1; any other
                                                ' becomes daxrili_zd, so the last such waybill in
                                                ' the list is the one linked.
                                                If t_zd_id1.Rows.Count = 0 Then
                                                    tanx_ay = tanx_ay + IIf(CInt(xm3("TYPE").InnerText) = 5, -1, 1) * CDbl(xm3("FULL_AMOUNT").InnerText)
                                                    nm_1 += 1
                                                    ReDim Preserve t_nm_1(nm_1), c_nm_1(nm_1)
                                                    t_nm_1(nm_1) = xm3("ID").InnerText
                                                    c_nm_1(nm_1) = xm3("IS_CONFIRMED").InnerText
                                                    If CDbl(xm3("TYPE").InnerText) = 5 Then
                                                        flg_1 = True
                                                    Else
                                                        daxrili_zd = xm3
                                                    End If
                                                End If
                                            End If
                                        Next
                                    Else
                                        daxrili_zd = Nothing
                                    End If
                                End If
                            Catch ex As Exception
                                ' A failed request or parse is recorded here. After a message, End
                                ' then stops the whole program.
                                is_err1 = True
                                xm2 = Nothing
                            End Try
                        End If
                        If is_err1 Then
                            MsgBox("სერვერთან დაკავშირება არ შედგა")
                            End
                        End If
                        Dim nm_3kl As Integer = 0
                        ' Per-seller mode picks the first active waybill from this row's seller
                        ' TIN whose signed amount is within par22 of the local amount and is not
                        ' yet linked. Each candidate passed over leaves a mismatch text with its
                        ' amount in shen.
                        If indm_flg Then
                            daxrili_zd = Nothing
                            tanx_ay = 0
                            For Each xm3 As XmlNode In xm2.ChildNodes
                                If CInt(xm3("STATUS").InnerText) > 0 AndAlso xm3("SELLER_TIN").InnerText.Trim = Trim(row1("mk_kd")) Then
                                    tanx_ay = IIf(CDbl(xm3("TYPE").InnerText) = 5, -1, 1) * CDbl(xm3("FULL_AMOUNT").InnerText) - row1("tanxa")
                                    If Math.Abs(tanx_ay) <= par22 Then
                                        daP1 = _
                                            New OleDb.OleDbDataAdapter("Select key_zd FROM synotec WHERE rsge= ?", VFP_con)
                                        daP1.SelectCommand.Parameters.AddWithValue("rsge", CInt(xm3("ID").InnerText))
                                        t_zd_id1.Clear()
                                        daP1.Fill(t_zd_id1)
                                        If t_zd_id1.Rows.Count = 0 Then
                                            daxrili_zd = xm3
                                            Exit For
                                        End If
                                    End If
                                    row1("shen") = "თანხა არ ემთხვევა - " & xm3("FULL_AMOUNT").InnerText
                                End If
                            Next
                        Else
                            ' Summary mode accepts the set only when both a non-return and a TYPE
                            ' 5 waybill were found and the net difference is within par22.
                            ' Otherwise shen says which part failed, and daxrili_zd is dropped so
                            ' nothing is written.
                            If daxrili_zd Is Nothing Then
                                row1("shen") = "ვერ მოინახა შემოსავლის ზედნადები"
                            Else
                                If Not flg_1 Then
                                    row1("shen") = "ვერ მოინახა დაბრუნების ან მოტანის ზედნადები"
                                Else
                                    If Math.Abs(tanx_ay) > par22 Then
                                        row1("shen") = "თანხა არ ემთხვევა. სხვაობა - " & CStr(tanx_ay)
                                        daxrili_zd = Nothing
                                    End If
                                End If
                            End If
                        End If
                        If daxrili_zd IsNot Nothing Then
                            Try
                                synotec_nom_ = daxrili_zd("WAYBILL_NUMBER").InnerText
                            Catch ex As Exception

                            End Try
                            ' In summary mode a suffix, converted by conv_geo_times_b, is appended
                            ' to the waybill number written back.
                            If Not indm_flg Then
                                synotec_nom_ &= conv_geo_times_b("+დაბრ.", 0)
                            End If
                            ' dt1 takes the first readable date, trying BEGIN_DATE, then
                            ' ACTIVATE_DATE, then CREATE_DATE; each missing element throws and is
                            ' caught.
                            Dim dt1 As Date?
                            Try
                                dt1 = CDate(daxrili_zd("BEGIN_DATE").InnerText)
                            Catch ex As Exception
                                dt1 = Nothing
                            End Try
                            If Not dt1.HasValue Then
                                Try
                                    dt1 = CDate(daxrili_zd("ACTIVATE_DATE").InnerText)
                                Catch ex As Exception
                                    dt1 = Nothing
                                End Try
                            End If
                            If Not dt1.HasValue Then
                                Try
                                    dt1 = CDate(daxrili_zd("CREATE_DATE").InnerText)
                                Catch ex As Exception
                                    dt1 = Nothing
                                End Try
                            End If
                            Dim v1 As Integer = 0
                            Try
                                v1 = daxrili_zd("IS_CONFIRMED").InnerText
                            Catch ex As Exception

                            End Try
                            Dim nm_01 As Integer = 0

                            ' Once a waybill is chosen, shen shows its remote ID.
                            row1("shen") = daxrili_zd("ID").InnerText
                            ' v1 ends as 1 when the chosen waybill is, or becomes, confirmed. In
                            ' summary mode each unconfirmed collected waybill is confirmed, and a
                            ' single failure sets v1 to 0.
                            If indm_flg Then
                                If v1 = 0 Then
                                    If Prox_zd.confirm_waybill(RS_su1, RS_sp1, daxrili_zd("ID").InnerText) Then
                                        v1 = 1
                                    End If
                                End If
                            Else
                                v1 = 1
                                For i As Integer = 1 To t_nm_1.Length - 1
                                    If c_nm_1(i) = 0 Then
                                        If Prox_zd.confirm_waybill(RS_su1, RS_sp1, t_nm_1(i)) Then
                                            v1 *= 1
                                        Else
                                            v1 = 0
                                        End If
                                    End If
                                Next
                            End If
                            ' key_zd and v1 are formatted into the text, and v1 is what stat_rs
                            ' receives. The number and the remote ID go in as ? parameters, in
                            ' that order.
                            txt_sql = _
                                String.Format("UPDATE synotec SET stat_rs={1},synotec_nom=?,rsge=? WHERE key_zd={0}", row1("key_zd"), v1)
                            CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                            CmD.Parameters.AddWithValue("synotec_nom", synotec_nom_)
                            CmD.Parameters.AddWithValue("rsge", CInt(daxrili_zd("ID").InnerText))
                            CmD.ExecuteNonQuery()
                            ' A non-zero net difference is booked as an extra qseli line of the
                            ' document. It can remain only when par22 is non-zero, and then nm_2kl
                            ' was seeded above. SET NULL OFF lets the columns left out of the
                            ' INSERT take blank values instead of NULL.
                            If tanx_ay <> 0 Then
                                CmD = New OleDb.OleDbCommand("SET NULL OFF", VFP_con)
                                CmD.ExecuteNonQuery()
                                nm_2kl += 1
                                ' A positive difference uses key_p 1 with price 1 and quantity
                                ' equal to the difference. A negative one uses key_p 2 with price
                                ' -1 and quantity equal to its absolute value: -3.5 gives raod 3.5
                                ' and tanxa_2 -3.5. Either way price times quantity equals the
                                ' difference.
                                If tanx_ay > 0 Then
                                    txt_sql = _
                                        String.Format("INSERT INTO qseli (key_chq,key_zd,key_p,prise1,prise2,raod,tanxa_2) VALUES ({0},{1},1,1,1,{2},{3})", nm_2kl, row1("key_zd"), tanx_ay, tanx_ay)
                                Else
                                    txt_sql = _
                                        String.Format("INSERT INTO qseli (key_chq,key_zd,key_p,prise1,prise2,raod,tanxa_2) VALUES ({0},{1},2,-1,-1,{2},{3})", nm_2kl, row1("key_zd"), -tanx_ay, tanx_ay)

                                End If
                                CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                CmD.ExecuteNonQuery()
                            End If
                        Else
                            ' A row that ended without a link and without any message gets the
                            ' not-found text.
                            If IsDBNull(row1("shen")) OrElse Len(Trim(row1("shen"))) = 0 Then row1("shen") = "ჩანაწერი არ მოიძებნა"
                        End If

                        i_2 += 1
                        ProgressBar1.Value = i_2
                        ' Refresh and DoEvents show the row's result and let a stop or close
                        ' request set flg_11 before the next row.
                        DataGridView1.Refresh()
                        My.Application.DoEvents()
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                Finally
                    VFP_con.Close()
                End Try
                GoTo End4

            Case -700
                ' The connection is built but not opened here. It is opened only around each row
                ' that has exactly one match, and closed in that row's Finally.
                VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
                Dim d_strt As Date?
                Dim Cm_temp As OleDb.OleDbCommand
                For Each row1 As DataRow In t_dt1.Rows
                    Dim d1 As Date = CDate(row1("date"))
                    ' The end of the row's day is built as a yyyy-MM-ddT23:59:59 text and parsed
                    ' back.
                    Dim d_k1 As DateTime = CDate(String.Concat(d1.ToString("yyyy-MM-dd"), "T23:59:59"))
                    Dim tanx1 As String = row1("tanxit")
                    Dim mimdz1 = Trim(row1("mk_kd"))
                    ' The request is narrowed to the row's partner TIN, the row's day and, in one
                    ' argument slot, the row's amount as Decimal. d_strt is never assigned, so the
                    ' slots that receive it get Nothing.
                    Dim r As XmlNode = Prox_zd.get_waybills(RS_su1, RS_sp1, "", mimdz1, "", "", d1, d_k1, d_strt, d_strt, "", d_strt, d_strt, CDec(tanx1), "", d_strt, d_strt, "", "")
                    Dim nm_301 As Integer = 0
                    Dim r_rs_3 As XmlNode = Nothing
                    If r.ChildNodes.Count > 0 Then
                        Dim r1 As XmlNode
                        For Each r1 In r.ChildNodes
                            st1 = r1("STATUS").InnerText
                            ' Only statuses 1 and 2 count. The link is written only when exactly
                            ' one such waybill is found; otherwise shen shows dashes.
                            If st1 = 1 Or st1 = 2 Then
                                r_rs_3 = r1
                                nm_301 += 1
                            End If
                        Next
                    End If
                    If nm_301 = 1 Then
                        Dim zd As XmlNode = Prox_zd.get_waybill(RS_su1, RS_sp1, r_rs_3("ID").InnerText)
                        VFP_con.Open()
                        Try
                            Dim fil_21 As String = ""
                            ' Each goods line is mapped to a product by exact comparison of the
                            ' trimmed barcode (== with allt), and that document's qseli lines for
                            ' the product get the waybill ID. Then the header gets the ID, number
                            ' and status, and the grid row is updated the same way.
                            For Each b_fasd As XmlNode In zd("GOODS_LIST")
                                txt_st1 = "SELECT key_p FROM produqti WHERE allt(bar_kod)==allt(?)"
                                Cm_temp = New OleDb.OleDbCommand(txt_st1, VFP_con)
                                Cm_temp.Parameters.AddWithValue("bar_kod", b_fasd("BAR_CODE").InnerText)
                                ' When no product matches, ExecuteScalar returns Nothing, which
                                ' becomes 0 in this Integer.
                                Dim key_p1 As Integer = Cm_temp.ExecuteScalar
                                txt_st1 = String.Format("update qseli{2} set rsge=? where key_zd={0} AND key_p={1}", row1("key_zd"), key_p1, fil_21)
                                Cm_temp = New OleDb.OleDbCommand(txt_st1, VFP_con)
                                Cm_temp.Parameters.AddWithValue("rsge", CInt(r_rs_3("ID").InnerText))
                                Cm_temp.ExecuteNonQuery()
                            Next
                            txt_st1 = String.Format("update synotec{1} set rsge=?,synotec_nom=?,stat_rs=? where key_zd={0}", row1("key_zd"), fil_21)
                            Cm_temp = New OleDb.OleDbCommand(txt_st1, VFP_con)
                            Cm_temp.Parameters.AddWithValue("rsge", CInt(r_rs_3("ID").InnerText))
                            Cm_temp.Parameters.AddWithValue("synotec_nom", r_rs_3("WAYBILL_NUMBER").InnerText)
                            Cm_temp.Parameters.AddWithValue("stat_rs", CInt(r_rs_3("STATUS").InnerText))
                            Cm_temp.ExecuteNonQuery()
                            row1("rsge") = r_rs_3("ID").InnerText
                            row1("synotec_nom") = r_rs_3("WAYBILL_NUMBER").InnerText
                            row1("shen") = "ჩანაწერი მოინახა"
                        Catch ex As Exception
                            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                        Finally
                            VFP_con.Close()
                        End Try
                    Else
                        row1("shen") = "------"
                    End If
                Next
                GoTo End4

            Case -401
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = t_dt1.Rows.Count
                Dim i_2 As Integer = 0
                VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
                VFP_con.Open()
                Try
                    For Each row1 As DataRow In t_dt1.Rows
                        ' fq_id is reset before the stop check, so the row reached when a stop is
                        ' requested is left with fq_id 0.
                        txt_sql = String.Format("UPDATE synotec SET fq_id=0 WHERE key_zd={0}", row1("key_zd"))
                        CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                        CmD.ExecuteNonQuery()
                        If flg_11 Then GoTo End2
                        Dim t_f1 As Boolean = False
                        Dim r As XmlNode
                        Try
                            ' A failed request shows a message, raises flg_11 and then ends the
                            ' program.
                            r = Prox_zd.get_waybill(RS_su1, RS_sp1, row1("rsge"))
                        Catch ex As Exception
                            t_f1 = True
                            r = Nothing
                        End Try
                        If t_f1 Then
                            MsgBox("სერვერთან დაკავშირება არ შედგა")
                            flg_11 = True
                            End
                        End If
                        Dim nm_301 As Integer = 0
                        ' A negative STATUS with a positive ID marks a cancelled waybill. A local
                        ' non-negative status then gets fq_id -1 and an already negative one gets
                        ' fq_id 1; the remote status is stored either way. A negative STATUS
                        ' without a usable ID is an error code, shown through error_val_search and
                        ' kept in err_vl.
                        If Val(r("STATUS").InnerText) < 0 Then
                            Try
                                nm_301 = r("ID").InnerText
                            Catch ex As Exception
                                nm_301 = -1
                            End Try
                            If nm_301 > 0 Then
                                If row1("stat_rs") >= 0 Then
                                    row1("shen") = "შეიცვალა სტატუსი - ზედნადები გაუქმდა"
                                    txt_sql = String.Format("UPDATE synotec SET stat_rs=?,fq_id=-1 WHERE key_zd={0}", row1("key_zd"))
                                Else
                                    row1("shen") = "მონაცემები სწორია (გაუქმებული)"
                                    txt_sql = String.Format("UPDATE synotec SET stat_rs=?,fq_id=1 WHERE key_zd={0}", row1("key_zd"))
                                End If
                                CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                CmD.Parameters.AddWithValue("stat_rs", CInt(r("STATUS").InnerText))
                                CmD.ExecuteNonQuery()
                            Else
                                row1("shen") = error_val_search(r("STATUS").InnerText, "")
                                row1("err_vl") = r("STATUS").InnerText
                            End If
                        Else
                            ' nm starts at 1. Any field mismatch or failed balancing sets it to
                            ' -1, and it ends up as fq_id.
                            Dim nm As Integer = 1
                            Dim tan_4 As Double = 0
                            Dim zd_nm As String = ""
                            Dim dt As Date?
                            Try
                                zd_nm = r("WAYBILL_NUMBER").InnerText
                            Catch ex As Exception

                            End Try
                            Try
                                dt = CDate(r("BEGIN_DATE").InnerText)
                            Catch ex As Exception
                                dt = Nothing
                            End Try
                            Try
                                tan_4 = r("FULL_AMOUNT").InnerText
                            Catch ex As Exception
                                tan_4 = 0
                            End Try
                            If Not dt.HasValue Then
                                Try
                                    dt = CDate(r("ACTIVATE_DATE").InnerText)
                                Catch ex As Exception
                                    dt = Nothing
                                End Try
                            End If
                            If Not dt.HasValue Then
                                Try
                                    dt = CDate(r("CREATE_DATE").InnerText)
                                Catch ex As Exception
                                    dt = Nothing
                                End Try
                            End If
                            Dim mimdz_err As String = ""
                            Dim st_err As String = ""
                            Dim mimdzr1 As String = r("SELLER_TIN").InnerText.Trim
                            ' And binds tighter than Or, so this reads (TIN longer than 9 And name
                            ' shorter than 7) Or name shorter than 5. A 3-character name is always
                            ' renamed; a 6-character one is renamed only when the seller TIN has
                            ' more than 9 characters.
                            If mimdzr1.Length > 9 AndAlso Trim(row1("name")).Length < 7 Or Trim(row1("name")).Length < 5 Then
                                txt_sql = String.Format("UPDATE momcod SET name=? WHERE key_m={0}", row1("key_m"))
                                CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                CmD.Parameters.AddWithValue("name", conv_geo_times_b(r("SELLER_NAME").InnerText, 0))
                                CmD.ExecuteNonQuery()
                            End If
                            ' The klients record whose trimmed key equals the row's partner code
                            ' takes the converted seller name unconditionally.
                            txt_sql = "UPDATE klients SET name=? WHERE allt(key_kl)==allt(?)"
                            CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                            CmD.Parameters.AddWithValue("name", conv_geo_times_b(r("SELLER_NAME").InnerText, 0))
                            CmD.Parameters.AddWithValue("key_kl", row1("mk_kd").ToString)
                            CmD.ExecuteNonQuery()

                            ' Seller TIN, waybill number and amount are each compared, and each
                            ' difference adds text and sets nm to -1.
                            If Trim(row1("mk_kd")) <> mimdzr1 Then
                                mimdz_err &= "მომწოდებელი - " & r("SELLER_NAME").InnerText.Trim & "; "
                                nm = -1
                            End If
                            If Trim(row1("synotec_nom")) <> zd_nm.Trim Then
                                mimdz_err &= "ზედნადების ნომერი - " & zd_nm.Trim & "; "
                                nm = -1
                            End If
                            ' Different amounts within 1% of the remote amount are balanced by a
                            ' price-distortion line. The product is the lowest positive key_p
                            ' flagged ak_ktg, the price is 0.0001 and the quantity is
                            ' round((remote - local) * 10000). Remote 100.50 against local 100.00
                            ' gives raod 5000, worth 0.50. A larger gap, no such product or any
                            ' failure leaves nm at -1.
                            If Not row1("tanxit") = tan_4 Then
                                mimdz_err &= "თანხა არ ემთხვევა - " & row1("tanxit") & " - " & tan_4 & "; "
                                Try
                                    If Math.Abs(1 - row1("tanxit") / tan_4) > 0.01 Then
                                        nm = -1
                                    Else
                                        CmD = New OleDb.OleDbCommand("SELECT MIN(key_p) k_p FROM produqti WHERE key_p>0 AND ak_ktg", VFP_con)
                                        Dim k_p As Object = CmD.ExecuteScalar
                                        If k_p Is Nothing OrElse IsDBNull(k_p) Then
                                            nm = -1
                                            mimdz_err &= "ფასდამახინჯების კოდი ვერ მოინახა. "
                                        Else
                                            ' DELETED OFF lets MAX include deleted records, so nm1
                                            ' + 1 gives the new line an unused key_chq.
                                            CmD = New OleDb.OleDbCommand("SET DELETED OFF", VFP_con)
                                            CmD.ExecuteNonQuery()
                                            CmD = New OleDb.OleDbCommand("SET NULL OFF", VFP_con)
                                            CmD.ExecuteNonQuery()
                                            CmD = New OleDb.OleDbCommand("SELECT MAX(key_chq) k_chq FROM qseli ", VFP_con)
                                            Dim nm1 As Object = CmD.ExecuteScalar
                                            If nm1 IsNot Nothing Then
                                                Dim nd1 = row1("tanxit")
                                                txt_sql = String.Format("INSERT INTO qseli (key_chq,key_zd,key_p,prise1,prise2,raod,tanxa_2) VALUES ({0},{1},{2},0.0001,0,{3},0)", nm1 + 1, row1("key_zd"), k_p, Math.Round((tan_4 - row1("tanxit")) * 10000, 0))
                                                CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                                CmD.ExecuteNonQuery()
                                                nm = 1
                                            End If
                                        End If
                                        ' Written inside the balancing path with the current nm.
                                        ' The final header update further down writes the same
                                        ' fields again and adds dadast_rs.
                                        txt_sql = String.Format("UPDATE synotec SET fq_id={1},stat_rs=?,synotec_nom=? WHERE key_zd={0}", row1("key_zd"), nm)
                                        CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                        CmD.Parameters.AddWithValue("stat_rs", CInt(r("STATUS").InnerText))
                                        CmD.Parameters.AddWithValue("synotec_nom", zd_nm.Trim)
                                        CmD.ExecuteNonQuery()
                                    End If
                                Catch ex As Exception
                                    nm = -1
                                End Try
                            End If
                            ' A status difference where the local status is 1 or the remote is 2
                            ' goes to st_err; any other difference is added to the shown text.
                            ' Neither case changes nm.
                            If Not row1("stat_rs") = CInt(r("STATUS").InnerText) Then
                                If row1("stat_rs") = 1 Or CInt(r("STATUS").InnerText) = 2 Then
                                    st_err &= "სტატუსი - " & IIf(CInt(r("STATUS").InnerText) = 1, "აქტიური", "დასრულებული") & "; "
                                Else
                                    mimdz_err &= "სტატუსი - " & IIf(CInt(r("STATUS").InnerText) = 1, "აქტიური", "დასრულებული") & "; "
                                End If
                            End If
                            Dim is_confirmed As Integer
                            Try
                                is_confirmed = CInt(r("IS_CONFIRMED").InnerText)
                            Catch ex As Exception
                                is_confirmed = 0
                            End Try
                            If mimdz_err.Trim.Length = 0 Then
                                row1("shen") = "მონაცემები სწორია"
                            Else
                                row1("shen") = mimdz_err.Trim
                            End If
                            ' Final header write: fq_id is nm (1 when all fields matched, -1 on a
                            ' mismatch), together with the remote status, the number and
                            ' IS_CONFIRMED as dadast_rs (0 when absent).
                            txt_sql = String.Format("UPDATE synotec SET fq_id={1},stat_rs=?,synotec_nom=?,dadast_rs={2} WHERE key_zd={0}", row1("key_zd"), nm, is_confirmed)
                            CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                            CmD.Parameters.AddWithValue("stat_rs", CInt(r("STATUS").InnerText))
                            CmD.Parameters.AddWithValue("synotec_nom", zd_nm.Trim)
                            CmD.ExecuteNonQuery()
                        End If

                        i_2 += 1
                        ProgressBar1.Value = i_2
                        DataGridView1.Refresh()
                        My.Application.DoEvents()
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                Finally
                    VFP_con.Close()
                End Try
                GoTo End4

            Case -100, -101, -150
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = t_dt1.Rows.Count
                Dim i_2 As Integer = 0
                VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
                VFP_con.Open()
                Dim mimd_err As Boolean
                Dim r As XmlNode
                Dim flg_1 As Boolean
                Try
                    For Each row1 As DataRow In t_dt1.Rows
                        mimd_err = False
                        flg_1 = True
                        ' As in -401, fq_id is reset before the stop check.
                        txt_sql = String.Format("UPDATE synotec SET fq_id=0 WHERE key_zd={0}", row1("key_zd"))
                        CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                        CmD.ExecuteNonQuery()
                        If flg_11 Then GoTo End2
                        ' An unlinked document is searched by the partner TIN on its own day,
                        ' first with the partner key as the last argument, then with types 2,3,5,6
                        ' and no key. The first active waybill whose ID no synotec row carries yet
                        ' is linked by writing it into rsge. flg_1 records whether a link exists.
                        If row1("rsge") = 0 Then
                            flg_1 = False
                            Dim d1 As Date = row1("date")
                            Dim d_st As Date? = d1
                            Dim d_k1 As Date? = CDate(String.Concat(d1.ToString("yyyy-MM-dd"), "T23:59:59"))
                            If row1("rsge") = 1 Then
                                r = Prox_zd.get_waybills(RS_su1, RS_sp1, "2,3,6", Trim(row1("mk_kd")), "", "", d_st, d_k1, Nothing, Nothing, "", Nothing, Nothing, Nothing, "", Nothing, Nothing, "", row1("key_m").ToString)
                            Else
                                r = Prox_zd.get_waybills(RS_su1, RS_sp1, "5", Trim(row1("mk_kd")), "", "", d_st, d_k1, Nothing, Nothing, "", Nothing, Nothing, Nothing, "", Nothing, Nothing, "", row1("key_m").ToString)
                            End If

                            If r.ChildNodes.Count > 0 Then
                                Dim xm1 As XmlNode
                                For Each xm1 In r.ChildNodes
                                    If CInt(xm1("STATUS").InnerText) > 0 Then
                                        Dim rs_id_ As Integer = xm1("ID").InnerText
                                        CmD = New OleDb.OleDbCommand("SELECT key_zd FROM synotec WHERE rsge=" & rs_id_, VFP_con)
                                        ' ExecuteScalar returns Nothing when no synotec row
                                        ' carries this ID, which makes the waybill free to link.
                                        If CmD.ExecuteScalar Is Nothing Then
                                            txt_sql = String.Format("UPDATE synotec SET rsge={1} WHERE key_zd={0}", row1("key_zd"), rs_id_)
                                            CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                            CmD.ExecuteNonQuery()
                                            row1("rsge") = rs_id_
                                            flg_1 = True
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If

                            If Not flg_1 Then
                                r = Prox_zd.get_waybills(RS_su1, RS_sp1, "2,3,5,6", Trim(row1("mk_kd")), "", "", d_st, d_k1, Nothing, Nothing, "", Nothing, Nothing, Nothing, "", Nothing, Nothing, "", "")
                                If r.ChildNodes.Count > 0 Then
                                    Dim xm1 As XmlNode
                                    For Each xm1 In r.ChildNodes
                                        If CInt(xm1("STATUS").InnerText) > 0 Then
                                            Dim rs_id_ As Integer = xm1("ID").InnerText
                                            CmD = New OleDb.OleDbCommand("SELECT key_zd FROM synotec WHERE rsge=" & rs_id_, VFP_con)
                                            If CmD.ExecuteScalar Is Nothing Then
                                                txt_sql = String.Format("UPDATE synotec SET rsge={1} WHERE key_zd={0}", row1("key_zd"), rs_id_)
                                                CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                                CmD.ExecuteNonQuery()
                                                row1("rsge") = rs_id_
                                                flg_1 = True
                                                Exit For
                                            End If
                                        End If
                                    Next

                                End If
                            End If
                        End If
                        Dim zd_err As Boolean = False
                        If flg_1 Then
                            Try
                                r = Prox_zd.get_waybill(RS_su1, RS_sp1, CInt(row1("rsge")))
                            Catch ex As Exception
                                zd_err = True
                                r = Nothing
                            End Try
                            ' A failed request shows a message and ends the program.
                            If zd_err Then
                                MsgBox("სერვერთან დაკავშირება არ შედგა")
                                End
                            End If

                            Dim nm_301 As Integer = 0
                            Dim err_val As Integer
                            ' The remote TYPE is kept in err_val and written into zd_tp1 by every
                            ' header update below.
                            err_val = CInt(r("TYPE").InnerText)
                            If Val(r("STATUS").InnerText) < 0 Then
                                Try
                                    nm_301 = CInt(r("ID").InnerText)
                                Catch ex As Exception
                                    nm_301 = -1
                                End Try
                                ' The cancelled-waybill handling matches -401, but here the TYPE
                                ' is also stored into zd_tp1.
                                If nm_301 > 0 Then
                                    If row1("stat_rs") >= 0 Then
                                        row1("shen") = "შეიცვალა სტატუსი - ზედნადები გაუქმდა"
                                        txt_sql = String.Format("UPDATE synotec SET stat_rs=?,fq_id=-1,zd_tp1={1} WHERE key_zd={0}", row1("key_zd"), err_val)
                                    Else
                                        row1("shen") = "მონაცემები სწორია (გაუქმებული)"
                                        txt_sql = String.Format("UPDATE synotec SET stat_rs=?,fq_id=1,zd_tp1={1} WHERE key_zd={0}", row1("key_zd"), err_val)
                                    End If
                                    CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                    CmD.Parameters.AddWithValue("stat_rs", CInt(r("STATUS").InnerText))
                                    CmD.ExecuteNonQuery()
                                Else
                                    row1("shen") = error_val_search(r("STATUS").InnerText, "")
                                    row1("err_vl") = r("STATUS").InnerText
                                End If
                            Else

                                Dim zd_nm As String = ""
                                Dim tan_4 As Double = 0
                                Dim IS_CONFIRMED As Integer
                                Dim dt As Date?
                                Dim dt23 As DateTime
                                Try
                                    IS_CONFIRMED = r("IS_CONFIRMED").InnerText
                                Catch ex As Exception
                                    IS_CONFIRMED = 0
                                End Try
                                Try
                                    zd_nm = r("WAYBILL_NUMBER").InnerText
                                Catch ex As Exception

                                End Try
                                ' dt23 is BEGIN_DATE with its time dropped. Without a readable
                                ' BEGIN_DATE a fixed sentinel date is used, and the date check
                                ' below reports the sentinel as a missing date rather than a
                                ' mismatch.
                                Try
                                    dt = CDate(r("BEGIN_DATE").InnerText)
                                    dt23 = dt.Value
                                    dt23 = DateSerial(dt23.Year, dt23.Month, dt23.Day)
                                Catch ex As Exception
                                    dt = Nothing
                                    dt23 = DateSerial(2000, 1, 1)
                                End Try
                                Try
                                    tan_4 = r("FULL_AMOUNT").InnerText
                                Catch ex As Exception
                                    tan_4 = 0
                                End Try
                                If Not dt.HasValue Then
                                    Try
                                        dt = CDate(r("ACTIVATE_DATE").InnerText)
                                    Catch ex As Exception
                                        dt = Nothing
                                    End Try
                                End If
                                If Not dt.HasValue Then
                                    Try
                                        dt = CDate(r("CREATE_DATE").InnerText)
                                    Catch ex As Exception
                                        dt = Nothing
                                    End Try
                                End If
                                Dim mimdz_err As String = ""
                                Dim st_err As String = ""
                                ' For this mode the buyer's TIN and name are checked and
                                ' refreshed, using the same rules as the seller check of -401.
                                Dim mimdzr1 As String = r("BUYER_TIN").InnerText.Trim
                                If mimdzr1.Length > 9 AndAlso Trim(row1("name")).Length < 7 Or Trim(row1("name")).Length < 5 Then
                                    txt_sql = String.Format("UPDATE momcod SET name=? WHERE key_m={0}", row1("key_m"))
                                    CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                    CmD.Parameters.AddWithValue("name", conv_geo_times_b(r("BUYER_NAME").InnerText, 0))
                                    CmD.ExecuteNonQuery()
                                End If
                                txt_sql = "UPDATE klients SET name=? WHERE allt(key_kl)==allt(?)"
                                CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                CmD.Parameters.AddWithValue("name", conv_geo_times_b(r("BUYER_NAME").InnerText, 0))
                                CmD.Parameters.AddWithValue("key_kl", row1("mk_kd").ToString)
                                CmD.ExecuteNonQuery()
                                If Trim(row1("mk_kd")) <> mimdzr1 Then
                                    mimdz_err &= "მყიდველი - " & r("BUYER_TIN").InnerText.Trim & "; "
                                    mimd_err = True
                                End If
                                If Trim(row1("synotec_nom")) <> zd_nm.Trim Then
                                    mimdz_err &= "ზედნადების ნომერი - " & zd_nm.Trim & "; "
                                    mimd_err = True
                                End If
                                If Not row1("tanxit") = tan_4 Then
                                    mimdz_err &= "თანხა არ ემთხვევა - " & row1("tanxit") & " - " & tan_4 & "; "
                                    mimd_err = True
                                End If
                                '--------------- Start date:
                                Dim dt22 As DateTime = row1("date")
                                ' The waybill's start day must equal the document date; otherwise
                                ' the text names both dates in dd.MM.yyyy form.
                                If DateTime.Compare(dt23, dt22) <> 0 Then
                                    If DateTime.Compare(dt23, DateSerial(2000, 1, 1)) = 0 Then
                                        mimdz_err &= "ტრანსპორტირების თარიღი არ აქვს; "
                                        mimd_err = True
                                    Else
                                        mimdz_err &= "თარიღი არ ემთხვევა - " & dt23.ToString("dd.MM.yyyy") & " => " & dt22.ToString("dd.MM.yyyy")
                                        mimd_err = True
                                    End If
                                End If
                                '------------- END date

                                Dim state_inp As Integer = CInt(r("STATUS").InnerText)
                                Dim stat_synotec As Integer = CInt(row1("stat_rs"))
                                ' Status differences are only described in st_err. Only a remote
                                ' status above 2 counts as an error.
                                If state_inp <> stat_synotec Then
                                    st_err &= "სტატუსი  " & IIf(stat_synotec = 1, "აქტიური", IIf(stat_synotec = 2, "დასრულებული", IIf(stat_synotec = 0, "შენახული", "გაურკვეველი"))) & " => " & IIf(state_inp = 1, "აქტიური", IIf(state_inp = 2, "დასრულებული", IIf(state_inp = 0, "შენახული", "გაურკვეველი"))) & "; "
                                    If state_inp > 2 Then
                                        mimd_err = True
                                    End If
                                End If
                                If stat_synotec = 0 Then
                                    st_err &= "შენახული"
                                End If
                                ' Line comparison runs for -150 always, and for -100/-101 when a
                                ' header field differs. Inside, the line check runs when the local
                                ' status is above 9, for -101 and -150, or for -100 with header
                                ' errors.
                                If mimdz_err.Trim.Length > 0 Or Par_1 = -150 Then
                                    Dim mimdz_err1 As String = mimdz_err.Trim
                                    If mimdz_err.Length > 0 Then row1("shen") = "შეიცვალა: " & mimdz_err
                                    If (row1("stat_rs") > 9 Or (Par_1 = -101) Or (Par_1 = -150) Or ((Par_1 = -100) And mimdz_err.Trim.Length > 0)) Then
                                        ' mimdz_err is cleared, so from here on it holds only
                                        ' line-level messages, and the fq_id written below is
                                        ' decided by those alone.
                                        mimdz_err = ""
                                        t_dt2.Clear()
                                        ' Reads the document's local lines with non-zero quantity,
                                        ' grouped by waybill line ID (rsge, cast to text) and
                                        ' product, and joined to produqti for the barcode, the
                                        ' name and the dgg tax flag.
                                        txt_sql = String.Format("SELECT CAST(a.rsge AS c(15)) rsge,b.bar_kod,b.name,a.raod,a.tanxa_2,a.key_p,b.dgg FROM (SELECT rsge,key_p,sum(raod) raod,sum(tanxa_2) tanxa_2 FROM qseli WHERE raod#0 AND key_zd={0} GROUP BY key_zd,rsge,key_p ORDER BY rsge,key_p) a INNER JOIN produqti b ON a.key_p=b.key_p ", row1("key_zd"))
                                        daP1 = New OleDb.OleDbDataAdapter(txt_sql, VFP_con)
                                        daP1.Fill(t_dt2)
                                        ' err_vl 0 means not yet matched. A match sets 1, and a
                                        ' mismatch on that line sets -1.
                                        For Each dr1dt2 As DataRow In t_dt2.Rows
                                            dr1dt2("err_vl") = 0
                                        Next

                                        err_vl22 = False
                                        Dim err3_152 As Boolean = False
                                        ' -150 matches remote goods to local lines by barcode
                                        ' after conversion with conv_geoTimes. -100/-101 match the
                                        ' remote goods line ID against the local rsge.
                                        If Par_1 = -150 Then
                                            Dim dr2dt2 As XmlNode
                                            Dim dr1dt2 As DataRow
                                            For Each dr2dt2 In r("GOODS_LIST").ChildNodes
                                                For Each dr1dt2 In t_dt2.Rows
                                                    If dr2dt2("BAR_CODE").InnerText.Trim = conv_geoTimes(Trim(dr1dt2("bar_kod")), 848) Then
                                                        Dim EXCISE1 As Integer
                                                        Try
                                                            EXCISE1 = dr2dt2("VAT_TYPE").InnerText
                                                        Catch ex As Exception
                                                            EXCISE1 = 0
                                                        End Try
                                                        Dim row_upd1 As Boolean = False
                                                        dr1dt2("err_vl") = 1
                                                        ' Quantities must be exactly equal.
                                                        If Not (CDbl(dr2dt2("QUANTITY").InnerText) = dr1dt2("raod")) Then
                                                            dr1dt2("err_vl") = -1
                                                            err_vl22 = True
                                                            mimdz_err &= "საქონლის რაოდენობა  არ ემთხვევა - " & dr2dt2("BAR_CODE").InnerText & "; "
                                                            err3_152 = True
                                                            mimd_err = True
                                                        End If
                                                        ' An amount gap above 0.01 is an error. A gap above
                                                        ' 0 and up to 0.01 is only noted, and the local
                                                        ' tanxa_2 is overwritten with the remote AMOUNT. So
                                                        ' 10.005 against 10.00 rewrites the line, while
                                                        ' 10.02 marks it -1.
                                                        Dim tanx_e3 As Double = Math.Abs(CDbl(dr2dt2("AMOUNT").InnerText) - dr1dt2("tanxa_2"))
                                                        If tanx_e3 > 0.01 Then
                                                            dr1dt2("err_vl") = -1
                                                            err_vl22 = True
                                                            mimdz_err &= "საქონლის თანხა  არ ემთხვევა - " & dr2dt2("BAR_CODE").InnerText & "; "
                                                            err3_152 = True
                                                            mimd_err = True
                                                        ElseIf tanx_e3 > 0 Then
                                                            row_upd1 = True
                                                        End If
                                                        If tanx_e3 > 0 And tanx_e3 <= 0.01 Then
                                                            err_vl22 = True
                                                            mimdz_err &= "თანხის მცირე სხვაობა  - " & dr2dt2("BAR_CODE").InnerText & "; "
                                                        End If
                                                        If row_upd1 Then
                                                            ' In both cases the matched product's lines in this
                                                            ' document take the remote goods line ID as rsge.
                                                            txt_st1 = String.Format("update qseli set rsge=?,Tanxa_2={2} where key_zd={0} AND key_p={1}", row1("key_zd"), dr1dt2("key_p"), CDbl(dr2dt2("AMOUNT").InnerText))
                                                        Else
                                                            txt_st1 = String.Format("update qseli set rsge=? where key_zd={0} AND key_p={1}", row1("key_zd"), dr1dt2("key_p"))
                                                        End If
                                                        CmD = New OleDb.OleDbCommand(txt_st1, VFP_con)
                                                        CmD.Parameters.AddWithValue("rsge", CLng(dr2dt2("ID").InnerText))
                                                        CmD.ExecuteNonQuery()
                                                        ' VAT_TYPE 1 skips the tax check. Otherwise the
                                                        ' expected type is 0 when dgg is set and 2 when it
                                                        ' is not, and any other value marks the line.
                                                        If EXCISE1 = 1 Then
                                                            Exit For
                                                        End If
                                                        Dim Ganx_2 As Integer = IIf(dr1dt2("dgg"), 0, 2)
                                                        If EXCISE1 <> Ganx_2 Then
                                                            dr1dt2("err_vl") = -1
                                                            err_vl22 = True
                                                            err3_152 = True
                                                            mimdz_err &= "საქონლის დაბეგვრა არ ემთხვევა " & dr2dt2("BAR_CODE").InnerText & "; "
                                                            mimd_err = True
                                                        End If
                                                        Exit For
                                                    End If
                                                Next
                                            Next
                                        Else
                                            Dim dr2dt2 As XmlNode
                                            Dim dr1dt2 As DataRow
                                            For Each dr2dt2 In r("GOODS_LIST").ChildNodes
                                                For Each dr1dt2 In t_dt2.Rows
                                                    If CLng(dr2dt2("ID").InnerText) = dr1dt2("rsge") Then
                                                        dr1dt2("err_vl") = 1
                                                        If Not (CDbl(dr2dt2("QUANTITY").InnerText) = dr1dt2("raod")) Then
                                                            dr1dt2("err_vl") = -1
                                                            err_vl22 = True
                                                            mimdz_err &= "საქონლის რაოდენობა  არ ემთხვევა - " & dr2dt2("BAR_CODE").InnerText & "; "
                                                            mimd_err = True
                                                        End If
                                                        ' In the ID-based match, the barcode must also agree
                                                        ' after conversion.
                                                        If dr2dt2("BAR_CODE").InnerText.Trim <> conv_geoTimes(Trim(dr1dt2("bar_kod")), 848) Then
                                                            dr1dt2("err_vl") = -1
                                                            err_vl22 = True
                                                            mimdz_err &= "საქონლის კოდი  არ ემთხვევა - " & dr2dt2("BAR_CODE").InnerText & "; "
                                                            mimd_err = True
                                                        End If
                                                        Dim tanxa_upd1 As Boolean = False
                                                        Dim tanx_e3 As Double = Math.Abs(CDbl(dr2dt2("AMOUNT").InnerText) - dr1dt2("tanxa_2"))
                                                        If tanx_e3 > 0.01 Then
                                                            dr1dt2("err_vl") = -1
                                                            err_vl22 = True
                                                            mimdz_err &= "საქონლის თანხა  არ ემთხვევა - " & dr2dt2("BAR_CODE").InnerText & "; "
                                                            mimd_err = True
                                                            err3_152 = True
                                                        ElseIf tanx_e3 > 0 Then
                                                            tanxa_upd1 = True
                                                        End If
                                                        If tanx_e3 > 0 And tanx_e3 <= 0.01 Then
                                                            err_vl22 = True
                                                            mimdz_err &= "თანხის მცირე სხვაობა  - " & dr2dt2("BAR_CODE").InnerText & "; "
                                                        End If
                                                        If tanxa_upd1 Then
                                                            txt_st1 = String.Format("update qseli set rsge=?,Tanxa_2={2} where key_zd={0} AND key_p={1}", row1("key_zd"), dr1dt2("key_p"), CDbl(dr2dt2("AMOUNT").InnerText))
                                                        Else
                                                            txt_st1 = String.Format("update qseli set rsge=? where key_zd={0} AND key_p={1}", row1("key_zd"), dr1dt2("key_p"))
                                                        End If
                                                        CmD = New OleDb.OleDbCommand(txt_st1, VFP_con)
                                                        CmD.Parameters.AddWithValue("rsge", CLng(dr2dt2("ID").InnerText))
                                                        CmD.ExecuteNonQuery()
                                                        Exit For
                                                    End If
                                                Next
                                            Next

                                        End If

                                        ' A local line still at 0 was matched by no remote goods
                                        ' line. One such line is enough to flag the document.
                                        For Each dr1dt2 As DataRow In t_dt2.Rows
                                            If dr1dt2("err_vl") = 0 Then
                                                err_vl22 = True
                                                mimd_err = True
                                                mimdz_err &= "აღმოჩენილია აუტვირთავი საქონელი; "
                                                mimd_err = True
                                                Exit For
                                            End If
                                        Next
                                        ' PAR_ID and INVOICE_ID default to 0 when they are missing
                                        ' or unreadable.
                                        Dim PAR_ID As Integer = 0
                                        Try
                                            PAR_ID = r("PAR_ID").InnerText
                                        Catch ex As Exception
                                            PAR_ID = 0
                                        End Try
                                        Dim INVOICE_ID As Int64 = 0
                                        Try
                                            INVOICE_ID = r("INVOICE_ID").InnerText
                                        Catch ex As Exception
                                            INVOICE_ID = 0
                                        End Try
                                        ' In -150, line errors still store the number, key_gz,
                                        ' zd_tp1 and fq_rs. Hard errors (quantity, amount or tax)
                                        ' also move stat_rs into the 10-19 band with
                                        ' stat_rs%10+10. Without line errors, the header takes the
                                        ' remote status, start date, number, PAR_ID, TYPE and
                                        ' INVOICE_ID.
                                        If err_vl22 Then
                                            row1("shen") = "შეცდომა: " & mimdz_err
                                            If Par_1 = -150 Then
                                                If err3_152 Then
                                                    txt_sql = String.Format("UPDATE synotec SET synotec_nom=?,key_gz={1},zd_tp1={2},stat_rs=stat_rs%10+10,fq_rs={3} WHERE key_zd={0}", row1("key_zd"), PAR_ID, err_val, INVOICE_ID)
                                                Else
                                                    txt_sql = String.Format("UPDATE synotec SET synotec_nom=?,key_gz={1},zd_tp1={2},fq_rs={3} WHERE key_zd={0}", row1("key_zd"), PAR_ID, err_val, INVOICE_ID)
                                                End If
                                                CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                                CmD.Parameters.AddWithValue("synotec_nom", zd_nm.Trim)
                                                CmD.ExecuteNonQuery()
                                            End If
                                        Else
                                            row1("shen") = mimdz_err1
                                            ' f_Date(dt) is formatted straight into the SQL text;
                                            ' the status and the number go in as ? parameters, in
                                            ' that order.
                                            txt_sql = String.Format("UPDATE synotec SET stat_rs=?,synotec_nom=?,date={1},key_gz={2},zd_tp1={3},fq_rs={4} WHERE key_zd={0}", row1("key_zd"), f_Date(dt), PAR_ID, err_val, INVOICE_ID)
                                            CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                            CmD.Parameters.AddWithValue("stat_rs", CInt(r("STATUS").InnerText))
                                            CmD.Parameters.AddWithValue("synotec_nom", zd_nm.Trim)
                                            CmD.ExecuteNonQuery()
                                        End If
                                    Else
                                        Dim INVOICE_ID As Int64 = 0
                                        Try
                                            INVOICE_ID = r("INVOICE_ID").InnerText
                                        Catch ex As Exception
                                            INVOICE_ID = 0
                                        End Try
                                        txt_sql = String.Format("UPDATE synotec SET stat_rs=?,synotec_nom=?,date={1},fq_rs={2} WHERE key_zd={0}", row1("key_zd"), f_Date(dt), INVOICE_ID)
                                        CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                        CmD.Parameters.AddWithValue("stat_rs", CInt(r("STATUS").InnerText))
                                        CmD.Parameters.AddWithValue("synotec_nom", zd_nm.Trim)
                                        CmD.ExecuteNonQuery()
                                    End If
                                    ' fq_id becomes 1 when no message remains and -1 otherwise,
                                    ' along with the confirmation flag and TYPE.
                                    If mimdz_err.Trim.Length = 0 Then
                                        txt_sql = String.Format("UPDATE synotec SET fq_id=1,dadast_rs={1},zd_tp1={2} WHERE key_zd={0}", row1("key_zd"), IS_CONFIRMED, err_val)
                                    Else
                                        txt_sql = String.Format("UPDATE synotec SET fq_id=-1,dadast_rs={1},zd_tp1={2} WHERE key_zd={0}", row1("key_zd"), IS_CONFIRMED, err_val)
                                    End If
                                    CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                    CmD.ExecuteNonQuery()
                                Else
                                    ' When no header field differs outside -150, the document is
                                    ' stored as correct with the remote status, confirmation flag,
                                    ' TYPE and invoice ID.
                                    Dim INVOICE_ID As Int64 = 0
                                    Try
                                        INVOICE_ID = r("INVOICE_ID").InnerText
                                    Catch ex As Exception
                                        INVOICE_ID = 0
                                    End Try
                                    txt_sql = String.Format("UPDATE synotec SET fq_id=1,stat_rs=?,dadast_rs={1},zd_tp1={2},fq_rs={3} WHERE key_zd={0}", row1("key_zd"), IS_CONFIRMED, err_val, INVOICE_ID)
                                    CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                    CmD.Parameters.AddWithValue("stat_rs", CInt(r("STATUS").InnerText))
                                    CmD.ExecuteNonQuery()
                                    row1("shen") = "მონაცემები სწორია"
                                End If
                            End If
                            ' Any header or line error moves the local status into the 10-19 band.
                            ' Because of %10 the step can repeat without climbing further, and the
                            ' last digit keeps the former status: 2 becomes 12, and 12 stays 12.
                            If mimd_err Then
                                txt_sql = String.Format("UPDATE synotec SET stat_rs=stat_rs%10+10 WHERE key_zd={0}", row1("key_zd"))
                                CmD = New OleDb.OleDbCommand(txt_sql, VFP_con)
                                CmD.ExecuteNonQuery()
                            End If

                        Else
                            ' No waybill could be linked, so the row only gets the not-found text.
                            row1("shen") = "ჩანაწერი ვერ მოიძებნა"
                        End If

                        i_2 += 1
                        ProgressBar1.Value = i_2
                        DataGridView1.Refresh()
                        My.Application.DoEvents()

                    Next
                Catch ex As Exception
                    MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                Finally
                    VFP_con.Close()
                End Try
                GoTo End4

            Case -25
                If gash1_vrt1 > 0 Then
                    Dim d_2kl As Integer
                    Dim zd_rs_ As Integer
                    VFP_con.Open()
                    ProgressBar1.Minimum = 0
                    ' The progress bar's Maximum leaves two steps of room above the row count. The
                    ' increments below stop at Maximum, so Value never passes it.
                    ProgressBar1.Maximum = gash1_vrt1 + 2
                    ProgressBar1.Value = 1
                    Try
                        ' SET NULL OFF lets the later INSERT leave out columns and have them
                        ' stored blank instead of NULL.
                        CmD = New OleDb.OleDbCommand("SET NULL OFF", VFP_con)
                        CmD.ExecuteNonQuery()
                        txt_st1 = _
                            "SELECT a.key_zd,a.rsge,a.synotec_nom,b.key_chq,b.tanxa FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE inlist(a.oper,1,4) and a.rsge>0 and a.stat_rs>=0 and a.sc_kd#3 and b.tanxa#0 ORDER BY a.key_zd"
                        CmD = New OleDb.OleDbCommand(txt_st1, VFP_con)
                        dRDR = CmD.ExecuteReader
                        zd_rs_ = -1
                        If dRDR.HasRows Then
                            Do While dRDR.Read()
                                If flg_11 Then GoTo End2
                                ProgressBar1.Value += IIf(ProgressBar1.Maximum = ProgressBar1.Value, 0, 1)
                                If dRDR("key_zd") = 29 Then
                                    d_2kl = 1
                                End If
                                ' Rows arrive ordered by key_zd. The first row of a document
                                ' triggers a remote lookup by its waybill number. Each further row
                                ' of the same document is deleted, and the document is marked 3.
                                If Not zd_rs_ = dRDR("key_zd") Then
                                    zd_rs_ = dRDR("key_zd")
                                    Dim rtr1 As Xml.XmlNode
                                    Try
                                        Dim zed1 As String
                                        zed1 = Trim(dRDR("synotec_nom"))


                                        rtr1 = Prox_zd.get_waybills(RS_su1, RS_sp1, "", "", "", "", Nothing, Nothing, Nothing, Nothing, "", Nothing, Nothing, Nothing, zed1, Nothing, Nothing, "", "")

                                        If rtr1.ChildNodes.Count > 0 Then
                                            Dim xm9 As XmlNode = rtr1.ChildNodes(0)
                                            Dim tanx_2p As Double = 0
                                            Dim val1 As Integer = 0
                                            ' txt_to_val parses the waybill comment into val1 and
                                            ' tanx_2p. On success the first line takes tanx_2p as
                                            ' tanxa, or is deleted when it is 0, and sc_kd becomes
                                            ' 3. No waybill, an unparsable comment or a failure
                                            ' marks sc_kd 2.
                                            If txt_to_val(xm9("WAYBILL_COMMENT").InnerText, val1, tanx_2p) Then
                                                If tanx_2p = 0 Then
                                                    CmD = _
                                                        New OleDb.OleDbCommand(String.Concat("DELETE FROM qseli WHERE key_chq=", dRDR("key_chq").ToString), VFP_con)
                                                    CmD.ExecuteNonQuery()
                                                Else
                                                    CmD = _
                                                        New OleDb.OleDbCommand(String.Concat("UPDATE qseli SET tanxa=", tanx_2p.ToString, " WHERE key_chq=", dRDR("key_chq").ToString), VFP_con)
                                                    CmD.ExecuteNonQuery()
                                                End If
                                                CmD = New OleDb.OleDbCommand("UPDATE synotec SET sc_kd=3 WHERE key_zd=" & zd_rs_.ToString, VFP_con)
                                                CmD.ExecuteNonQuery()
                                            Else
                                                CmD = New OleDb.OleDbCommand("UPDATE synotec SET sc_kd=2 WHERE key_zd=" & zd_rs_.ToString, VFP_con)
                                                CmD.ExecuteNonQuery()

                                            End If
                                        Else
                                            CmD = New OleDb.OleDbCommand("UPDATE synotec SET sc_kd=2 WHERE key_zd=" & zd_rs_.ToString, VFP_con)
                                            CmD.ExecuteNonQuery()
                                        End If
                                    Catch ex As Exception
                                        MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                                        CmD = New OleDb.OleDbCommand("UPDATE synotec SET sc_kd=2 WHERE key_zd=" & zd_rs_.ToString, VFP_con)
                                        CmD.ExecuteNonQuery()
                                    End Try
                                Else
                                    Try
                                        CmD = New OleDb.OleDbCommand(String.Concat("DELETE FROM qseli WHERE key_chq=", dRDR("key_chq").ToString), VFP_con)
                                        CmD.ExecuteNonQuery()
                                        CmD = New OleDb.OleDbCommand("UPDATE synotec SET sc_kd=3 WHERE key_zd=" & zd_rs_.ToString, VFP_con)
                                        CmD.ExecuteNonQuery()
                                    Catch ex As Exception
                                        MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                                        CmD = New OleDb.OleDbCommand("UPDATE synotec SET sc_kd=2 WHERE key_zd=" & zd_rs_.ToString, VFP_con)
                                        CmD.ExecuteNonQuery()
                                    End Try
                                End If
                            Loop
                            dRDR.Close()
                            CmD.Dispose()
                        End If
                        ProgressBar1.Value = ProgressBar1.Maximum
                        ' DELETED OFF lets MAX(key_chq) include deleted records, including those
                        ' just deleted, so the inserts below take new keys. DELETED ON then hides
                        ' deleted rows from the second pass.
                        CmD = New OleDb.OleDbCommand("SET DELETED OFF", VFP_con)
                        CmD.ExecuteNonQuery()
                        CmD = New OleDb.OleDbCommand("SELECT max(key_chq) chmx1 FROM qseli", VFP_con)
                        dRDR = CmD.ExecuteReader
                        Dim chq_nm As Integer = 0
                        If dRDR.HasRows Then
                            dRDR.Read()
                            chq_nm = dRDR(0)
                        End If
                        dRDR.Close()
                        CmD.Dispose()
                        CmD = New OleDb.OleDbCommand("SET DELETED ON", VFP_con)
                        CmD.ExecuteNonQuery()
                        ' Second pass: tanxa is summed per document not yet at sc_kd 3. A document
                        ' whose sum is 0 gets a fresh qseli line carrying the parsed comment
                        ' amount when that amount is non-zero, then sc_kd 3.
                        txt_st1 = _
                            "SELECT a.key_zd,a.rsge,a.synotec_nom,SUM(b.tanxa) tanxa FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE inlist(a.oper,1,4) and a.rsge>0 and a.stat_rs>=0 and a.sc_kd#3GROUP BY a.key_zd,a.rsge,a.synotec_nom ORDER BY a.key_zd,a.rsge,a.synotec_nom"
                        CmD = New OleDb.OleDbCommand(txt_st1, VFP_con)
                        dRDR = CmD.ExecuteReader
                        zd_rs_ = -1
                        ProgressBar1.Value = 1
                        If dRDR.HasRows Then
                            Do While dRDR.Read()
                                ProgressBar1.Value += IIf(ProgressBar1.Maximum = ProgressBar1.Value, 0, 1)
                                If dRDR("tanxa") = 0 Then
                                    zd_rs_ = dRDR("key_zd")
                                    Try
                                        Dim zed1 As String
                                        zed1 = Trim(dRDR("synotec_nom"))


                                        Dim rtr1 As Xml.XmlNode = Prox_zd.get_waybills(RS_su1, RS_sp1, "", "", "", "", Nothing, Nothing, Nothing, Nothing, "", Nothing, Nothing, Nothing, zed1, Nothing, Nothing, "", "")
                                        If rtr1.ChildNodes.Count > 0 Then
                                            Dim xm9 As XmlNode = rtr1.ChildNodes(0)
                                            Dim tanx_2p As Double = 0
                                            Dim val1 As Integer = 0
                                            If txt_to_val(xm9("WAYBILL_COMMENT").InnerText, val1, tanx_2p) Then
                                                If tanx_2p <> 0 Then
                                                    chq_nm += 1
                                                    txt_st1 = _
                                                        String.Format("INSERT INTO qseli (key_chq,key_zd,tanxa) VALUES ({0},{1},{2})", chq_nm, zd_rs_, tanx_2p)
                                                    CmD = New OleDb.OleDbCommand(txt_st1, VFP_con)
                                                    CmD.ExecuteNonQuery()
                                                End If
                                                CmD = New OleDb.OleDbCommand("UPDATE synotec SET sc_kd=3 WHERE key_zd=" & zd_rs_.ToString, VFP_con)
                                                CmD.ExecuteNonQuery()
                                            Else
                                                CmD = New OleDb.OleDbCommand("UPDATE synotec SET sc_kd=2 WHERE key_zd=" & zd_rs_.ToString, VFP_con)
                                                CmD.ExecuteNonQuery()
                                            End If
                                        Else
                                            CmD = New OleDb.OleDbCommand("UPDATE synotec SET sc_kd=2 WHERE key_zd=" & zd_rs_.ToString, VFP_con)
                                            CmD.ExecuteNonQuery()
                                        End If
                                    Catch ex As Exception
                                        MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                                        CmD = New OleDb.OleDbCommand("UPDATE synotec SET sc_kd=2 WHERE key_zd=" & zd_rs_.ToString, VFP_con)
                                        CmD.ExecuteNonQuery()
                                    End Try
                                End If
                            Loop
                            dRDR.Close()
                            CmD.Dispose()
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message + vbCrLf + ex.StackTrace)
                    Finally
                        VFP_con.Close()
                    End Try
                Else
                    ' Shown when the count taken in Load is 0.
                    MsgBox("გადასახედი ჩანაწერები ვერ მოინახა")
                End If
        End Select
' Reached by falling out of the Select, which -25 and codes without a branch do. After resetting
' the controls, End stops the program, so these runs don't stay on screen.
End1:
        Timer1.Enabled = False
        ProgressBar1.Value = ProgressBar1.Maximum
        Button1.Enabled = True
        frm_cl1 = False
        End
' Jump target of the other modes. The form stays open with its results; clearing frm_cl1 lets it
' close without a prompt, and Button1 ends the program.
End4:
        ProgressBar1.Value = ProgressBar1.Maximum
        Button1.Enabled = True
        frm_cl1 = False
        Timer1.Enabled = False
' Target of a stopped run, where bt_break or FormClosing has already reset the controls. A GoTo
' out of a Try still runs its Finally, so the connection is closed.
End2:
    End Sub

    ''' <summary>
    ''' Ends the whole process, which is also how a finished run is left.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        End
    End Sub

    ''' <summary>
    ''' Raises flg_11 so the running loop leaves at its next row check, and lets the form close
    ''' without a prompt.
    ''' </summary>
    Private Sub bt_break_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_break.Click
        flg_11 = True
        frm_cl1 = False
        Button1.Enabled = True
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Colours rows by content each time a cell is formatted. For -26, a row turns pink when the
    ''' local and remote totals shown in Column2 and Column3 differ.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If Par_1 = -26 Then
            If DataGridView1.Rows(e.RowIndex).Cells("Column2").Value <> DataGridView1.Rows(e.RowIndex).Cells("Column3").Value Then
                DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Pink
            Else
                DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
            End If
        End If
        ' Codes -720 to -725 colour the row by remote status in Column2: negative pink, 1 yellow,
        ' 2 yellow-green, anything else white.
        If Par_1 >= -725 And Par_1 <= -720 Then
            If DataGridView1.Rows(e.RowIndex).Cells("Column2").Value < 0 Then
                DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Pink
            ElseIf DataGridView1.Rows(e.RowIndex).Cells("Column2").Value = 1 Then
                DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Yellow
            ElseIf DataGridView1.Rows(e.RowIndex).Cells("Column2").Value = 2 Then
                DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.YellowGreen
            Else
                DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.White
            End If
            ' Column13 holds the key_zd found by the lookup, so a green number cell marks a
            ' waybill with a local document.
            If DataGridView1.Rows(e.RowIndex).Cells("Column13").Value > 0 Then
                DataGridView1.Rows(e.RowIndex).Cells("Column3").Style.BackColor = Color.Green
            Else
                DataGridView1.Rows(e.RowIndex).Cells("Column3").Style.BackColor = Color.White
            End If
            ' Column12 is rs_dadast: positive turns the date cell green, negative purple.
            If DataGridView1.Rows(e.RowIndex).Cells("Column12").Value > 0 Then
                DataGridView1.Rows(e.RowIndex).Cells("cl_date").Style.BackColor = Color.Green
            ElseIf DataGridView1.Rows(e.RowIndex).Cells("Column12").Value < 0 Then
                DataGridView1.Rows(e.RowIndex).Cells("cl_date").Style.BackColor = Color.Purple
            Else
                DataGridView1.Rows(e.RowIndex).Cells("cl_date").Style.BackColor = Color.White
            End If
            ' Status 5 leaves the row white but paints the status cell orange.
            If DataGridView1.Rows(e.RowIndex).Cells("Column2").Value = 5 Then
                DataGridView1.Rows(e.RowIndex).Cells("Column2").Style.BackColor = Color.Orange
            Else
                DataGridView1.Rows(e.RowIndex).Cells("Column2").Style.BackColor = Color.White
            End If
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' After a confirmation titled with Column1 of the pressed row, ref_waybill is called with that
    ''' row's rsge (Column11 for the -72x codes, Column8 otherwise). A result of 0 or more counts as
    ''' success and sets only the grid's status cell to -2; no local table is written.
    ''' </summary>
    Private Sub GaeqmToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GaeqmToolStripMenuItem.Click
        If MsgBox("დაადასტურეთ გაუქმების ბრძანება", vbOKCancel + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, DataGridView1.Rows(rw_ind1).Cells("Column1").Value) = MsgBoxResult.Ok Then
            Select Case Par_1
                Case -725, -724, -723, -722, -721, -720
                    If Prox_zd.ref_waybill(RS_su1, RS_sp1, CInt(DataGridView1.Rows(rw_ind1).Cells("Column11").Value)) >= 0 Then
                        Dim sd_nm_ As Object = DataGridView1.Rows(rw_ind1).Cells("Column3").Value
                        MsgBox("ზედნადები № " & DataGridView1.Rows(rw_ind1).Cells("Column3").Value & " გაუქმდა", vbCritical)
                        DataGridView1.Rows(rw_ind1).Cells("Column2").Value = -2
                    Else
                        MsgBox("ზედნადების გაუქმება ვერ მოხერხდა", MsgBoxStyle.Critical)
                    End If
                Case Else
                    If Prox_zd.ref_waybill(RS_su1, RS_sp1, CInt(DataGridView1.Rows(rw_ind1).Cells("Column8").Value)) >= 0 Then
                        MsgBox("ზედნადები № " & DataGridView1.Rows(rw_ind1).Cells("Column1").Value & "გაუქმდა", vbCritical)
                        DataGridView1.Rows(rw_ind1).Cells("Column6").Value = -2
                    Else
                        MsgBox("ზედნადების გაუქმება ვერ მოხერხდა", MsgBoxStyle.Critical)
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Remembers the pressed row for the context-menu command.
    ''' </summary>
    Private Sub DataGridView1_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        Try
            rw_ind1 = e.RowIndex
        Catch ex As Exception
            rw_ind1 = -1
        End Try
    End Sub

    ''' <summary>
    ''' Returns the buyer waybills for the given types and period, as the node given by
    ''' get_buyer_waybills. A STATUS element directly under that node is read as an error code; when
    ''' it is absent the read throws and 0 is kept. A negative code shows its text and ends the
    ''' program.
    ''' </summary>
    Private Function rs_cham(itypes1 As String, dt_tm_bg_s1 As Date?, dt_tm_bg_e1 As Date?) As Xml.XmlNode
        Dim r As XmlNode
        Dim err_val As Integer = 0
        r = Prox_zd.get_buyer_waybills(RS_su1, RS_sp1, itypes1, "", "", "", dt_tm_bg_s1, dt_tm_bg_e1, Nothing, Nothing, "", Nothing, Nothing, Nothing, "", Nothing, Nothing, "", "")
        rs_cham = r
        If r.ChildNodes.Count > 0 Then
            Try
                err_val = r("STATUS").InnerText
            Catch ex As Exception
                err_val = 0
            End Try
            If err_val < 0 Then
                MsgBox(error_val_search(CStr(err_val), ""))
                End
            End If
        End If
    End Function

    ''' <summary>
    ''' Turns each child of the remote node into a t_dt1 row with key_zd and key_m at 0, so the grid
    ''' starts with no local link. The -72x branch of Timer1_Tick fills key_zd in later.
    ''' </summary>
    Private Sub add_dt_xml(xml1 As XmlNode, vrt_1 As Integer)
        Dim it00 As Xml.XmlNode
        Dim dr1 As DataRow
        Dim EXCISE As Integer
        Dim flg_1 As Integer
        For Each it00 In xml1.ChildNodes
            Try
                dr1 = t_dt1.NewRow()
                dr1("key_zd") = 0
                dr1("key_m") = 0
                dr1("rsge") = it00("ID").InnerText
                ' The date tries BEGIN_DATE, then ACTIVATE_DATE, then CREATE_DATE. When none is
                ' readable the date stays empty.
                Try
                    dr1("date") = CDate(it00("BEGIN_DATE").InnerText)
                Catch ex As Exception
                    Try
                        dr1("date") = CDate(it00("ACTIVATE_DATE").InnerText)
                    Catch ex1 As Exception
                        Try
                            dr1("date") = CDate(it00("CREATE_DATE").InnerText)
                        Catch ex2 As Exception
                        End Try
                    End Try
                End Try
                Try
                    dr1("rs_dadast") = it00("IS_CONFIRMED").InnerText
                Catch ex As Exception
                    dr1("rs_dadast") = 0
                End Try
                Try
                    dr1("car") = it00("CAR_NUMBER").InnerText
                Catch ex As Exception
                    ' A missing car number stores 0, which the string column holds as "0".
                    dr1("car") = 0
                End Try
                Try
                    dr1("synotec_nom") = it00("WAYBILL_NUMBER").InnerText
                Catch ex As Exception
                    dr1("synotec_nom") = ""
                End Try
                ' -720, -721, -722 and -724 show the buyer's TIN and name; -723 and -725 show the
                ' seller's.
                If Par_1 = -722 Or Par_1 = -724 Or Par_1 = -721 Or Par_1 = -720 Then
                    dr1("key_kl") = it00("BUYER_TIN").InnerText
                    dr1("name") = it00("BUYER_NAME").InnerText
                Else
                    dr1("key_kl") = it00("SELLER_TIN").InnerText
                    dr1("name") = it00("SELLER_NAME").InnerText
                End If
                dr1("stat_rs") = it00("STATUS").InnerText
                Try
                    dr1("tanxit") = it00("FULL_AMOUNT").InnerText
                Catch ex As Exception
                    dr1("tanxit") = 0
                End Try
                EXCISE = it00("TYPE").InnerText
                dr1("type4") = EXCISE
                ' Addresses are swapped when a TYPE 5 waybill is loaded with vrt_1 1, or a non-5
                ' one with vrt_1 2. In those cases st_misam takes END_ADDRESS and misam takes
                ' START_ADDRESS.
                If (EXCISE = 5 And vrt_1 = 1) Or (EXCISE <> 5 And vrt_1 = 2) Then
                    dr1("st_misam") = it00("END_ADDRESS").InnerText
                    dr1("misam") = it00("START_ADDRESS").InnerText
                Else
                    dr1("st_misam") = it00("START_ADDRESS").InnerText
                    dr1("misam") = it00("END_ADDRESS").InnerText
                End If
                Try
                    dr1("coment") = it00("WAYBILL_COMMENT").InnerText
                Catch ex As Exception
                    dr1("coment") = ""
                End Try
                dr1("shen") = ""
                t_dt1.Rows.Add(dr1)
            Catch ex As Exception
                flg_1 = 1
            End Try

        Next
    End Sub

End Class
