' The command line and main.ini are read into shared fields, the service login is checked, and
' then the month's faqt rows are loaded from the FoxPro folder into dt_tmp_dt1. start1 does all of
' this and returns False, which cancels startup, when the login fails or the query throws. The
' code, year and month come from elements 0, 1 and 2 of par_arr1, and the SQL depends on that
' order.
Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The command line is code|year|month (111 upload, 112 send, 113 check); main.ini beside
        ''' the program names the service user and the FoxPro folder. frm_status opens only when
        ''' start1 succeeds.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            e.Cancel = Not start1(Command(), My.Application.Info.DirectoryPath & "\main.ini")
        End Sub

        Friend Shared Function start1(ByVal cmd_ln As String, ByVal ini_fl_name As String) As Boolean
            saw_Par1 = Trim(cmd_ln)
            Try
                If Len(saw_Par1) > 0 Then
                    If Not (IsNumeric(Mid(saw_Par1, 1, 1)) Or Mid(saw_Par1, 1, 1) = "-") Then
                        ' An argument whose first character is neither a digit nor a minus sign is
                        ' treated as wrapped, so Mid drops its first and last characters; a quoted
                        ' code|year|month loses both quotes.
                        saw_Par1 = Mid(saw_Par1, 2, Len(saw_Par1) - 2)
                    End If
                    par_arr1 = saw_Par1.Split("|")
                    ' A non-numeric code throws here, and the empty Catch swallows the error, so
                    ' Par_1 keeps its earlier value.
                    Par_1 = CInt(par_arr1(0))
                End If
            Catch ex As Exception

            End Try

            ini = New IniReader.Org.Mentalis.Files.IniReader(ini_fl_name)
            RS_su1 = ini.ReadString("Def_Us", "user", "")
            RS_un_id1 = Val(ini.ReadString("Def_Us", "un_id", ""))
            RS_sp1 = wrapper.DecryptData(Trim(ini.ReadString("Def_Us", "pass", "")))
            Dim pp1 As String = IO.Path.GetDirectoryName(ini_fl_name)
            vfp__dz_dir = ini.ReadString("path", "DirSrv", pp1 & "\data")
            vfp__tmp_dir = ini.ReadString("path", "serv_tmp", pp1 & "\data")

            Dim sua As Integer = 0
            ' A failed login returns here, before any FoxPro connection is made.
            If Not Proxy.chek(RS_su1, RS_sp1, RS_dek_un1, sua) Then
                MsgBox("სერვისის მომხმარებლის სახელი ან პაროლი არასწორია", MsgBoxStyle.OkOnly, "")
                Return False
            End If

            ' 111 takes the month's invoices not yet uploaded; 112 and 113 take the month's rows,
            ' and st_atv (1 or 5 saved, 2 sent) picks the ones they work on.
            dt_tmp_dt1 = New DataTable
            VFP_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & vfp__dz_dir)
            Try
                ' A worked case for st_atv: fq_nmb 0 gives 0; otherwise stat 0 gives 1, stat 4
                ' gives 5 and any other stat gives 2. For example, fq_nmb 7 with stat 4 gives 5.
                dAd = New OleDb.OleDbDataAdapter("SELECT key_f,date,faq_nom,key_mk,name_mk,tanxa_sr,PADR(' ',100) shen2,fq_nmb id_f,stat,weli,tve,sv_us_id,fq_nmb,dk_f_nmb," & _
                                                 "IIF(fq_nmb=0,0,IIF(stat=0,1,IIF(stat=4,5,2))) st_atv FROM faqt WHERE weli=? AND tve=? AND (fq_nmb=0 OR ?<>111)", VFP_con)
                ' OleDb binds ? markers by position, not by name, so these adds must stay in the
                ' order weli, tve, code. If the command line was empty or too short, par_arr1
                ' lacks the element and the Catch below returns False.
                dAd.SelectCommand.Parameters.AddWithValue("weli", CInt(par_arr1(1)))
                dAd.SelectCommand.Parameters.AddWithValue("tve", CInt(par_arr1(2)))
                dAd.SelectCommand.Parameters.AddWithValue("par_1", Par_1)
                dAd.Fill(dt_tmp_dt1)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Return False
            End Try
            Return True
        End Function
    End Class
End Namespace
