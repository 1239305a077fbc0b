' Opens a form that runs one waybill operation chosen by the command line, then shows its outcome.
' On load it parses the code and key and reads the INI settings, then fetches one waybill row from
' the local database. It passes that row to the matching upload, close or cancel routine, then
' reads the row again to display what was written back. Any amounts table that is set is shown in
' a grid, with rows coloured by their error and status values.
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports System.Security.Cryptography
Imports IniReader
Public Class mtavari
    Dim dt_set1 As DataSet = New DataSet
    Dim dt_mit1 As DateTime = Date.Now

    Public Sub New()
        InitializeComponent()
        AddHandler Load, AddressOf mtavari_Load
    End Sub

    ''' <summary>
    ''' Command line code|key: 1 upload, 2 upload without the client's note, 3 close, 4 cancel or
    ''' delete the synotec waybill key_zd=key; 11-14 the same for the distribution waybill gzis
    ''' key_gz=key; 5 refresh the units, 6 the settings. The INI main.ini beside the program gives
    ''' the service user and the data folder.
    ''' </summary>
    Private Sub mtavari_Load(sender As Object, e As EventArgs)
        ' The culture is set before any parsing, so numbers convert to text with "." as the
        ' decimal separator, which inv_num2 relies on.
        Application.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-GB")
        saw_Par1 = Trim(Command())
        Try
            If Len(saw_Par1) > 0 Then
                ' A first character that is neither a digit nor "-" is taken as a wrapping quote,
                ' and both ends are cut off: "\"1|25\"" becomes "1|25".
                If Not (IsNumeric(Mid(saw_Par1, 1, 1)) Or Mid(saw_Par1, 1, 1) = "-") Then
                    saw_Par1 = Mid(saw_Par1, 2, Len(saw_Par1) - 2)
                End If
                par_arr1 = saw_Par1.Split("|")
                Par_1 = CInt(par_arr1(0))
                Par_2 = CInt(par_arr1(1))
            End If
        Catch ex As Exception

        End Try
        If Not flags1("main.ini") Then
            Me.Close()
            Exit Sub
        End If
        baz_add_tbl()
        If Par_1 = 5 Then erteulebis_ganaxleba()
        If Par_1 = 6 Then User1.ShowDialog()
        ' Only a last digit from 1 to 4 goes on: 13 becomes 3, a close on gzis, while 5 and 6 stop
        ' here after their own action.
        If Par_1 Mod 10 < 1 Or Par_1 Mod 10 > 4 Then Exit Sub
        Label3.Visible = True

        Dim zd_dt1 As New DataTable("zd")
        ' These columns are added before Fill, so the query's columns are appended beside them and
        ' each fetched row starts with these defaults.
        zd_dt1.Columns.Add("tm_beg1", Type.GetType("System.String")).DefaultValue = tm_beg1
        zd_dt1.Columns.Add("tm_end1", Type.GetType("System.String")).DefaultValue = tm_end1
        zd_dt1.Columns.Add("shen2", Type.GetType("System.String")).DefaultValue = ""
        If Par_1 > 10 Then
            ' A constant zd_tp1 of 4 and key_gz aliased as key_zd give both queries the same
            ' column set for the routines below.
            txt_sql = "SELECT 4 zd_tp1,m.key_kl mk_kd,m.name,m.misam,a.key_gz key_zd,a.rsge,a.stat_rs,a.key_gz,a.date,a.synotec_nom FROM gzis a LEFT JOIN momcod m ON a.key_rl=m.key_m WHERE a.key_gz=?"
        Else
            txt_sql = "SELECT a.zd_tp1,m.key_kl mk_kd,m.name,m.misam,a.key_zd,a.rsge,a.stat_rs,a.key_gz,a.date,a.synotec_nom FROM synotec a LEFT JOIN momcod m ON a.key_mk=m.key_m WHERE a.key_zd=?"
        End If
        dadp = New OleDbDataAdapter(txt_sql, New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir))
        ' The VFP OLE DB provider binds "?" by position, so the parameter name does not matter.
        dadp.SelectCommand.Parameters.AddWithValue("?", Par_2)
        dadp.Fill(zd_dt1)
        If zd_dt1.Rows.Count = 0 Then
            Label3.Text = "ჩანაწერი ვერ მოინახა"
            Exit Sub
        End If
        Select Case Par_1 Mod 10
            Case 1
                synotec_atvirtva(zd_dt1.Rows(0))
            Case 2
                synotec_atv_sack(zd_dt1.Rows(0))
            Case 3
                synotec_dasruleba(zd_dt1.Rows(0))
            Case 4
                synotec_gauqmeba(zd_dt1.Rows(0))
        End Select
        ' shen2 is read from the row passed to the operation and stays empty unless that routine
        ' sets it.
        Label3.Text = zd_dt1.Rows(0)("shen2")
        ' Read again for the ID, number and status the operation wrote back.
        zd_dt1.Clear()
        dadp.Fill(zd_dt1)
        Dim dr1 As DataRow = zd_dt1.Rows(0)
        ID1.Text = dr1("rsge")
        ' Appending "" turns a DBNull into an empty string before Trim.
        waybill_number1.Text = Trim(dr1("synotec_nom") & "")
        mkidv.Text = Trim(dr1("mk_kd") & "") & " - " & conv_geoTimes(Trim(dr1("name") & ""))
        misam.Text = conv_geoTimes(Trim(dr1("misam") & ""))
        If dt_tmp_dt1 IsNot Nothing Then
            DataGridView1.DataSource = dt_tmp_dt1
            TextBox1.Text = dt_tmp_dt1.Compute("SUM(AMOUNT)", "").ToString
        End If
    End Sub

    ''' <summary>
    ''' Reverses the fractional digits, reads them as a number and prefixes its hex form with vL22.
    ''' For example, 12.345 gives "345", which reverses to "543", so the result is vL22 &amp; "21F".
    ''' A value with no fractional part gives "".
    ''' </summary>
    Private Function inv_num2(ByRef vl11 As Double, ByRef vL22 As String) As String
        Dim invois_num_old As String = vl11.ToString
        Dim invois_num_array() As String = invois_num_old.Split(".")
        Dim invois_num_s As String = ""
        If invois_num_array.Length = 2 Then
            Dim ss_mit1 As String = ""
            For i1 As Integer = Len(invois_num_array(1)) To 1 Step -1
                ss_mit1 = ss_mit1 + Mid(invois_num_array(1), i1, 1)
            Next
            invois_num_s = vL22 + Hex(ss_mit1)
        End If

        Return invois_num_s
    End Function

    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        Try


            ' Errors are swallowed, covering header rows with index -1 and grids that lack ERROR1
            ' or STATUS.
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = IIf(Int(DataGridView1.Rows(e.RowIndex).Cells("ERROR1").Value) = 0, Color.GreenYellow, Color.Pink)
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.ForeColor = IIf(Int(DataGridView1.Rows(e.RowIndex).Cells("STATUS").Value) = -1, Color.Red, Color.Black)
        Catch ex As Exception
        End Try
    End Sub

    
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub
    Dim key_rl88 As Integer = 0
End Class
