''' <summary>
''' Runs as a tray notifier that polls a list of databases and up to five accounts through prox_zd,
''' writes what it finds into text boxes, and sounds an alert until both boxes are empty again. Load
''' reads the database names and display names from settings, opens the settings form if the list is
''' empty, and starts the timers. tmr_start fires once to hide the window and run both checks, then
''' Timer1 drives upd_ch_baza and Timer2 drives upd_ch_rs. Each check rebuilds its own text box,
''' retunes its timer from the configured hour windows, and pulls the window to the front when it
''' found something. Timer3 hands one rs2_shem scan to BackgroundWorker1, whose result reaches
''' T_rs2_msg through the shared msg2 field.
''' </summary>
Public Class frm_Mtavari
    ''' <summary>
    ''' Replaced for each query in upd_ch_baza; no state is kept in it between calls.
    ''' </summary>
    Dim dAd As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Set by both exit commands; FormClosing lets a close through when this is True instead of
    ''' hiding the form to the tray.
    ''' </summary>
    Dim frm_close As Boolean = False
    ''' <summary>
    ''' Reused for every database in turn, so upd_ch_baza clears it before each Fill, which would
    ''' otherwise append to the rows left by the previous database.
    ''' </summary>
    Dim dt_datv As New DataTable
    Dim dt_zedds As New DataTable
    ''' <summary>
    ''' Written by BackgroundWorker1_DoWork on the worker thread and read only in
    ''' RunWorkerCompleted, after the work has ended.
    ''' </summary>
    Dim msg2 As String = ""
    ''' <summary>
    ''' Mute switch toggled by bt_volume; while False, Tm_sound ticks stay silent, but bt_sound
    ''' still plays.
    ''' </summary>
    Dim flg_vl1 As Boolean = True
    ''' <summary>
    ''' Closing the window hides it to the tray instead. It really closes when minimized, when
    ''' frm_close is set, or when Windows logs off or shuts down.
    ''' </summary>
    Private Sub frm_Mtavari_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (Me.WindowState = FormWindowState.Minimized) Or frm_close Or e.CloseReason = CloseReason.WindowsShutDown Then
            e.Cancel = False
        Else
            ' Cancelling keeps the form, and with it the timers, alive, so polling goes on while
            ' it sits in the tray.
            e.Cancel = True
            Try
                Me.NotifyIcon1.Visible = True
                Me.Visible = False
            Catch ex As Exception

            End Try

        End If
    End Sub
    Private Sub frm_Mtavari_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True
        NotifyIcon1.Icon = My.Resources.FENLEREN31
        readAtStartup(Application.ProductName, Application.ExecutablePath)

        Dim bz_namess As String = My_Get_Setting("", "", "baza", "").Trim
        Dim frm_settings As frm_Setting

        ' An empty setting splits into a single empty element, which the bz_names(0) test below
        ' relies on. Entries pair by index with bz_shen, so with "a|b" and "A|B" the results from
        ' database a are labelled A.
        bz_names = bz_namess.Split("|")
        Dim bz_namess1 As String = My_Get_Setting("", "", "baza_nm", "").Trim
        bz_shen = bz_namess1.Split("|")

        ' tmr_start is one-shot: its first tick hides the window and runs the first round of both
        ' checks.
        tmr_start.Enabled = True

        If bz_names(0).Length = 0 Then
            frm_settings = New frm_Setting()
            frm_settings.ShowDialog()
            frm_settings.Dispose()
        End If


        ' Timer1 polls the databases only when the first entry is set; otherwise they are checked
        ' only by the startup tick and the manual refresh commands.
        If bz_names(0).Length > 0 Then
            Timer1.Enabled = True
        End If
        init_my()
        ' Both tax service timers start when any account is turned on.
        If flg_rs1 Or flg_rs2 Or flg_rs3 Or flg_rs4 Or flg_rs5 Then
            Timer2.Enabled = True
            Timer3.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Minimizing goes straight to the tray; the icon is shown before the window is hidden so the
    ''' program stays reachable.
    ''' </summary>
    Private Sub frm_mtavari_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If Me.WindowState = FormWindowState.Minimized Then
                Me.NotifyIcon1.Visible = True
                Me.Visible = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
    End Sub

    ''' <summary>
    ''' Restoring hides the tray icon again, so the window and the icon take turns being visible.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Try
            Me.Visible = True
            Me.WindowState = FormWindowState.Normal
            Me.NotifyIcon1.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Hiding comes first so the program starts in the tray; the checks then run even if hiding
    ''' failed.
    ''' </summary>
    Private Sub tmr_start_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_start.Tick
        Try
            Me.NotifyIcon1.Visible = True
            Me.Visible = False
            tmr_start.Enabled = False
        Catch ex As Exception

        End Try

        upd_ch_baza()
        upd_ch_rs()

        ' The alert keeps repeating while either check left text; otherwise the tray tooltip goes
        ' back to its fixed idle text.
        If T_rs_msg.Text.Trim.Length > 0 Or T_msg.Text.Trim.Length > 0 Then
            Tm_sound.Enabled = True
        Else
            Tm_sound.Enabled = False
            NotifyIcon1.Text = "სიახლეები არ არის"
        End If
    End Sub

    ''' <summary>
    ''' The settings dialog is modal, so polling ticks wait until it closes.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim frm_settings As frm_Setting
        frm_settings = New frm_Setting()
        frm_settings.ShowDialog()
        frm_settings.Dispose()
    End Sub

    ''' <summary>
    ''' Only the database check reruns here, yet the sound decision also reads T_rs_msg, so a result
    ''' from the last Timer2 run keeps the alert going.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        upd_ch_baza()
        If T_rs_msg.Text.Trim.Length > 0 Or T_msg.Text.Trim.Length > 0 Then
            Tm_sound.Enabled = True
        Else
            Tm_sound.Enabled = False
            NotifyIcon1.Text = "სიახლეები არ არის"
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds T_msg from scratch on each call, one line per grouped key_rl from each enabled
    ''' database. Every row also rewrites the balloon and tray text and shows the balloon again, so
    ''' the last row of the last query is what stays on the tray.
    ''' </summary>
    Private Sub upd_ch_baza()

        Dim dt As DateTime
        Dim crt_bz As String
        Dim flg_clr As Boolean
        Try
            flg_clr = False
            Me.T_msg.Clear()
            For bz1 = 0 To bz_names.GetUpperBound(0)
                crt_bz = bz_names(bz1)
                ' Each database can be switched off by its number (chk_1..5, as the settings form
                ' saves it). It is checked unless the setting says otherwise.
                Dim tst1 As Boolean = My_Get_Setting("", "SqlSrv", "chk_" & bz1 + 1, True)
                ' Empty names, such as one left by a trailing "|", are skipped, while bz1 still
                ' advances, so bz_shen labels and chk_ numbers stay aligned with their positions.
                If crt_bz.Trim.Length > 0 AndAlso tst1 Then
                    Try
                        dt_datv.Clear()
                    Catch ex As Exception

                    End Try
                    Try
                        dt_zedds.Clear()
                    Catch ex As Exception

                    End Try

                    bz_init(crt_bz.Trim)
                    ' The open sits inside the inner Try, so a failed open skips only this
                    ' database.
                    Try
                        conn.Open()
                        ' GROUP BY returns one row per key_rl, so a value found in many matching
                        ' rows is listed only once.
                        dAd = New OleDb.OleDbDataAdapter("SELECT key_rl FROM zedds WHERE arx=0 and srv_rd1>0 GROUP BY key_rl", conn)
                        dAd.Fill(dt_zedds)
                        For Each row1 As DataRow In dt_zedds.Rows
                            Me.T_msg.Text &= bz_shen(bz1) & " - " & "ზედნადებები: " & row1(0) & vbCrLf
                            Me.NotifyIcon1.BalloonTipText = bz_shen(bz1) & " - " & row1(0)
                            Me.NotifyIcon1.Text = bz_shen(bz1)
                            Me.NotifyIcon1.BalloonTipTitle = "ზედნადებები: "
                            Me.NotifyIcon1.BalloonTipIcon = ToolTipIcon.Warning
                            Me.NotifyIcon1.ShowBalloonTip(0)
                            flg_clr = True
                        Next
                        ' Runs only if the zedds query succeeded; an error there skips this query
                        ' for the same database.
                        dAd = New OleDb.OleDbDataAdapter("SELECT key_rl FROM datvirtva WHERE arx=0 and (chab=0 OR (chab IS NULL)) GROUP BY key_rl", conn)
                        dAd.Fill(dt_datv)
                        For Each row1 As DataRow In dt_datv.Rows
                            Me.T_msg.Text &= bz_shen(bz1) & " - " & "დატვირთვა: " & row1(0) & vbCrLf
                            Me.NotifyIcon1.BalloonTipText = bz_shen(bz1) & " - " & row1(0)
                            Me.NotifyIcon1.Text = bz_shen(bz1)
                            Me.NotifyIcon1.BalloonTipTitle = "დატვირთვა: "
                            Me.NotifyIcon1.BalloonTipIcon = ToolTipIcon.Info
                            Me.NotifyIcon1.ShowBalloonTip(0)
                            flg_clr = True
                        Next

                    Catch ex As Exception
                        ' Only the first 40 characters are shown; the loop then moves on to the
                        ' next database.
                        Me.lbl_error.Text = Microsoft.VisualBasic.Left(ex.Message, 40)
                    Finally
                        ' Closing in Finally leaves conn closed before the next bz_init, whether
                        ' the queries worked or not.
                        conn.Close()

                    End Try
                End If
            Next

            dt = DateTime.Now

            ' Each enabled window covers hours from its start hour up to but not including its
            ' stop hour. With Int_Vl1 = 5, the next poll comes in 300000 ms (5 minutes) when
            ' nothing was found and 3000000 ms (50 minutes) when something was. Windows are tested
            ' in order, so where they overlap the last match wins, and outside all windows the
            ' previous interval stays.
            If flg_tm1 Then
                If dt.Hour >= Int_tmstr1.Hour And dt.Hour < Int_tmstp1.Hour Then
                    If Me.T_msg.Text.Trim.Length = 0 Then
                        Me.Timer1.Interval = Int_Vl1 * 1000 * 60
                    Else
                        Me.Timer1.Interval = Int_Vl1 * 1000 * 60 * 10
                    End If
                End If
            End If

            If flg_tm2 Then
                If dt.Hour >= Int_tmstr2.Hour And dt.Hour < Int_tmstp2.Hour Then
                    If Me.T_msg.Text.Trim.Length = 0 Then
                        Me.Timer1.Interval = Int_Vl2 * 1000 * 60
                    Else
                        Me.Timer1.Interval = Int_Vl2 * 1000 * 60 * 10
                    End If
                End If
            End If

            If flg_tm3 Then
                If dt.Hour >= Int_tmstr3.Hour And dt.Hour < Int_tmstp3.Hour Then
                    If Me.T_msg.Text.Trim.Length = 0 Then
                        Me.Timer1.Interval = Int_Vl3 * 1000 * 60
                    Else
                        Me.Timer1.Interval = Int_Vl3 * 1000 * 60 * 10
                    End If

                End If
            End If
        Catch ex As Exception
            ' Any other failure sets a 30 minute retry and shows the first 40 characters of the
            ' error.
            Me.Timer1.Interval = 30 * 1000 * 60
            Me.lbl_error.Text = Microsoft.VisualBasic.Left(ex.Message, 40)
        End Try

        ' Anything found brings the window out of the tray and on top of other windows.
        If Me.T_msg.Text.Trim.Length > 0 Then
            Try
                Me.Visible = True
                Me.WindowState = FormWindowState.Normal
                Me.NotifyIcon1.Visible = False
                Me.TopMost = True
            Catch ex As Exception
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Returns True when any waybill returned for these credentials from the last 72 hours has a
    ''' STATUS above zero. A STATUS directly on the returned node is taken as an error reply and
    ''' gives False; when it is missing or not numeric, reading it throws and the code goes on to
    ''' scan the child nodes. A child without STATUS throws into the outer Catch, which shows the
    ''' message and returns False.
    ''' </summary>
    Private Function rs_cham(ByVal RS_su1 As String, ByVal RS_sp1 As String) As Boolean
        Dim xml1 As System.Xml.XmlNode
        Dim fnd As Boolean = False
        Dim STATUS As Integer = 0

        Dim end_date As Date? = Date.Now
        Dim begin_date As Date? = DateAdd(DateInterval.Hour, -72, DateTime.Now)

        Try
            xml1 = prox_zd.get_buyer_waybills_ex(RS_su1, RS_sp1, "", "", "", "", begin_date, end_date, _
                                                                Nothing, Nothing, "", Nothing, Nothing, Nothing, "", Nothing, Nothing, "", "", "0")
            If xml1.ChildNodes.Count > 0 Then
                Try
                    STATUS = xml1.Item("STATUS").InnerText
                    rs_cham = False
                    Return False
                Catch
                    STATUS = 0
                End Try
                If STATUS = 0 Then
                    For Each node As System.Xml.XmlNode In xml1.ChildNodes
                        ' InnerText is converted to a number for the comparison, so "2" counts and
                        ' "0" does not; the first hit ends the scan.
                        If node.Item("STATUS").InnerText > 0 Then
                            rs_cham = True
                            Return True
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Me.lbl_error.Text = Microsoft.VisualBasic.Left(ex.Message, 40)
        End Try
        rs_cham = False
        Return False
    End Function
    ''' <summary>
    ''' Adds one line to T_rs_msg for each of the five accounts that is turned on by its flg_rs
    ''' flag, enabled by its rs.ge chk_ setting, and reported True by rs_cham. Timer2 is then
    ''' retuned with the same hour-window rule that upd_ch_baza uses for Timer1.
    ''' </summary>
    Private Sub upd_ch_rs()
        Dim dt As DateTime
        Dim flg_clr As Boolean
        Try
            flg_clr = False
            Me.T_rs_msg.Clear()

            If flg_rs1 AndAlso My_Get_Setting("", "rs.ge", "chk_1", True) Then
                If rs_cham(rs1_us, rs1_ps) Then
                    Me.T_rs_msg.Text &= rs1_nm & " - " & "შემოსავალი: " & vbCrLf
                End If
            End If

            If flg_rs2 AndAlso My_Get_Setting("", "rs.ge", "chk_2", True) Then
                If rs_cham(rs2_us, rs2_ps) Then
                    Me.T_rs_msg.Text &= rs2_nm & " - " & "შემოსავალი: " & vbCrLf
                End If
            End If

            If flg_rs3 AndAlso My_Get_Setting("", "rs.ge", "chk_3", True) Then
                If rs_cham(rs3_us, rs3_ps) Then
                    Me.T_rs_msg.Text &= rs3_nm & " - " & "შემოსავალი: " & vbCrLf
                End If
            End If

            If flg_rs4 AndAlso My_Get_Setting("", "rs.ge", "chk_4", True) Then
                If rs_cham(rs4_us, rs4_ps) Then
                    Me.T_rs_msg.Text &= rs4_nm & " - " & "შემოსავალი: " & vbCrLf
                End If
            End If

            If flg_rs5 AndAlso My_Get_Setting("", "rs.ge", "chk_5", True) Then
                If rs_cham(rs5_us, rs5_ps) Then
                    Me.T_rs_msg.Text &= rs5_nm & " - " & "შემოსავალი: " & vbCrLf
                End If
            End If

            dt = DateTime.Now

            ' With Intrs_Vl2 = 3 inside window 2, for example, Timer2 waits 180000 ms with no news
            ' and 1800000 ms with news.
            If flgrs_tm1 Then
                If dt.Hour >= Intrs_tmstr1.Hour And dt.Hour < Intrs_tmstp1.Hour Then
                    If Me.T_rs_msg.Text.Trim.Length = 0 Then
                        Me.Timer2.Interval = Intrs_Vl1 * 1000 * 60
                    Else
                        Me.Timer2.Interval = Intrs_Vl1 * 1000 * 60 * 10
                    End If
                End If
            End If

            If flgrs_tm2 Then
                If dt.Hour >= Intrs_tmstr2.Hour And dt.Hour < Intrs_tmstp2.Hour Then
                    If Me.T_rs_msg.Text.Trim.Length = 0 Then
                        Me.Timer2.Interval = Intrs_Vl2 * 1000 * 60
                    Else
                        Me.Timer2.Interval = Intrs_Vl2 * 1000 * 60 * 10
                    End If
                End If
            End If

            If flgrs_tm3 Then
                If dt.Hour >= Intrs_tmstr3.Hour And dt.Hour < Intrs_tmstp3.Hour Then
                    If Me.T_rs_msg.Text.Trim.Length = 0 Then
                        Me.Timer2.Interval = Intrs_Vl3 * 1000 * 60
                    Else
                        Me.Timer2.Interval = Intrs_Vl3 * 1000 * 60 * 10
                    End If
                End If
            End If
        Catch ex As Exception
            ' A failure anywhere in these checks falls back to a 30 minute wait before the next
            ' Timer2 tick.
            Me.Timer2.Interval = 30 * 1000 * 60
            Me.lbl_error.Text = Microsoft.VisualBasic.Left(ex.Message, 40)
        End Try

        ' Same pop-up rule as upd_ch_baza, driven by T_rs_msg.
        If Me.T_rs_msg.Text.Trim.Length > 0 Then
            Try
                Me.Visible = True
                Me.WindowState = FormWindowState.Normal
                Me.NotifyIcon1.Visible = False
                Me.TopMost = True
            Catch ex As Exception
            End Try

        End If


    End Sub

    ''' <summary>
    ''' Manual refresh: the same sequence as the startup tick, without hiding the window.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        upd_ch_baza()
        upd_ch_rs()
        If T_rs_msg.Text.Trim.Length > 0 Or T_msg.Text.Trim.Length > 0 Then
            Tm_sound.Enabled = True
        Else
            Tm_sound.Enabled = False
            NotifyIcon1.Text = "სიახლეები არ არის"
        End If
    End Sub

    ''' <summary>
    ''' End stops the whole program at once rather than closing only this form.
    ''' </summary>
    Private Sub TSB_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_Exit.Click
        frm_close = True
        End
    End Sub

    ''' <summary>
    ''' Clicking a balloon restores the window so the listed items can be read.
    ''' </summary>
    Private Sub NotifyIcon1_BalloonTipClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.BalloonTipClicked
        Try
            Me.Visible = True
            Me.WindowState = FormWindowState.Normal
            Me.NotifyIcon1.Visible = False
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Tray menu version of the manual refresh.
    ''' </summary>
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click
        upd_ch_baza()
        upd_ch_rs()
        If T_rs_msg.Text.Trim.Length > 0 Or T_msg.Text.Trim.Length > 0 Then
            Tm_sound.Enabled = True
        Else
            Tm_sound.Enabled = False
            NotifyIcon1.Text = "სიახლეები არ არის"
        End If
    End Sub

    Private Sub GashlaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GashlaToolStripMenuItem.Click
        Try
            Me.Visible = True
            Me.WindowState = FormWindowState.Normal
            Me.NotifyIcon1.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Tray menu version of exit.
    ''' </summary>
    Private Sub GamosvlaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GamosvlaToolStripMenuItem.Click
        frm_close = True
        End
    End Sub

    ''' <summary>
    ''' Only the rs check reruns, but the alert also follows T_msg from the last database poll.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        upd_ch_rs()
        If T_rs_msg.Text.Trim.Length > 0 Or T_msg.Text.Trim.Length > 0 Then
            Tm_sound.Enabled = True
        Else
            Tm_sound.Enabled = False
            NotifyIcon1.Text = "სიახლეები არ არის"
        End If
    End Sub



    ''' <summary>
    ''' rs2_shem writes to no controls; its text is collected in msg2 and shown only in
    ''' RunWorkerCompleted. Accounts go in order 1 to 5, and each is skipped under the same flag and
    ''' chk_ rule as in upd_ch_rs.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        msg2 = ""
        If flg_rs1 AndAlso My_Get_Setting("", "rs.ge", "chk_1", True) Then
            msg2 &= rs2_shem(rs1_us, rs1_ps, rs1_nm)
        End If
        If flg_rs2 AndAlso My_Get_Setting("", "rs.ge", "chk_2", True) Then
            msg2 &= rs2_shem(rs2_us, rs2_ps, rs2_nm)
        End If
        If flg_rs3 AndAlso My_Get_Setting("", "rs.ge", "chk_3", True) Then
            msg2 &= rs2_shem(rs3_us, rs3_ps, rs3_nm)
        End If
        If flg_rs4 AndAlso My_Get_Setting("", "rs.ge", "chk_4", True) Then
            msg2 &= rs2_shem(rs4_us, rs4_ps, rs4_nm)
        End If
        If flg_rs5 AndAlso My_Get_Setting("", "rs.ge", "chk_5", True) Then
            msg2 &= rs2_shem(rs5_us, rs5_ps, rs5_nm)
        End If
    End Sub

    ''' <summary>
    ''' Raised after DoWork ends, so msg2 is complete when copied; T_rs2_msg plays no part in the
    ''' alert decision.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Me.T_rs2_msg.Clear()
        Me.T_rs2_msg.Text = msg2
    End Sub
    ''' <summary>
    ''' Builds the lines for one account from waybills of the last 10 days: one line per child whose
    ''' STATUS is above zero, showing its BEGIN_DATE as dd.MM.yyyy and its BUYER_NAME. A numeric
    ''' STATUS on the returned node becomes an error line; if it is nonzero the children are not
    ''' scanned, while 0 keeps the line and scans anyway. Any exception, including a child with no
    ''' BUYER_NAME or STATUS, replaces everything gathered with a single connection-error line.
    ''' </summary>
    Private Function rs2_shem(ByVal RS_su1 As String, ByVal RS_sp1 As String, ByVal crt_bz As String) As String
        Dim xml1 As System.Xml.XmlNode
        Dim msg As String = ""
        Dim STATUS As Integer = 0
        Dim end_date As Date? = Date.Now
        Dim begin_date As Date? = DateAdd(DateInterval.Day, -10, DateTime.Now)
        Try
            xml1 = prox_zd.get_waybills_ex(RS_su1, RS_sp1, "", "", "", "", begin_date, end_date, _
                                                        Nothing, Nothing, "", Nothing, Nothing, Nothing, "", Nothing, Nothing, "", "", "-1")

            If xml1.ChildNodes.Count > 0 Then
                Try
                    STATUS = xml1.Item("STATUS").InnerText
                    msg = crt_bz & " - " & "შეცდომა: " & STATUS & vbCrLf
                Catch
                    STATUS = 0
                End Try

                If STATUS = 0 Then
                    For Each node As System.Xml.XmlNode In xml1.ChildNodes
                        If node.Item("STATUS").InnerText > 0 Then
                            Dim begin_date2 As Date
                            Try
                                ' A date CDate cannot read falls back to today, so the line is
                                ' kept rather than lost.
                                begin_date2 = CDate(node.Item("BEGIN_DATE").InnerText)
                            Catch ex As Exception
                                begin_date2 = Date.Now
                            End Try

                            msg &= crt_bz & " - " & "უარყოფა: " & begin_date2.ToString("dd.MM.yyyy") & " - " & node.Item("BUYER_NAME").InnerText & vbCrLf

                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            msg = crt_bz & " - " & "შეცდომა დაკავშირებისას" & vbCrLf
        End Try

        rs2_shem = msg
    End Function

    ''' <summary>
    ''' Turns itself off before starting the worker, as RunWorkerAsync throws while
    ''' BackgroundWorker1 is still busy; in this class only Load enables Timer3, so the scan runs
    ''' once after start-up.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Enabled = False
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' The button image shows the current mute state.
    ''' </summary>
    Private Sub bt_volume_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_volume.Click
        If flg_vl1 Then
            flg_vl1 = False
            bt_volume.Image = My.Resources.volume_mute1
        Else
            flg_vl1 = True
            bt_volume.Image = My.Resources.volume1
        End If
    End Sub


    ''' <summary>
    ''' Repeats the Hand system sound at Tm_sound's interval for as long as a check leaves text,
    ''' unless muted.
    ''' </summary>
    Private Sub Tm_sound_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tm_sound.Tick
        If flg_vl1 Then My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
    End Sub

    ''' <summary>
    ''' Plays the same sound once, regardless of flg_vl1.
    ''' </summary>
    Private Sub bt_sound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_sound.Click
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand)
    End Sub
End Class
