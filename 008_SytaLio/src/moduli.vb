''' <summary>
''' Holds the program's shared state and fills it from settings stored under the current user's
''' registry hive. bz_init builds an OLE DB connection string for a named database from the saved
''' server, port, login and password, and init_my fills five account slots and six time windows
''' through rs_init and tm_init. Every read goes through My_Get_Setting, which falls back to the
''' caller's default when the key or value is absent or the read fails, and My_Save_Setting writes
''' under the same path. Three further routines add, check or remove this program's entry under the
''' current user's Run key.
''' </summary>
Module moduli
    Public Const My_Ps1 As String = "CHANGE_ME_KEY"
    ''' <summary>
    ''' Created with the constant above when the module is first used; each stored password read in
    ''' this module passes through its DecryptData before use.
    ''' </summary>
    Public wrapper As New Simple3Des(My_Ps1)
    Public prox_zd As New RsGe.WayBills
    ''' <summary>
    ''' Stays Nothing until bz_init runs, and each bz_init call replaces it with a new connection
    ''' object; nothing in this module opens it.
    ''' </summary>
    Public conn As OleDb.OleDbConnection
    Public connection_string As String = ""
    Public bz_names() As String
    Public bz_shen() As String

    ''' <summary>
    ''' Set only by init_my: each flag is True exactly when that account's note setting is non-empty
    ''' after trimming.
    ''' </summary>
    Public flg_rs1, flg_rs2, flg_rs3, flg_rs4, flg_rs5 As Boolean
    Public rs1_us, rs1_ps, rs1_nm As String
    Public rs2_us, rs2_ps, rs2_nm As String
    Public rs3_us, rs3_ps, rs3_nm As String
    Public rs4_us, rs4_ps, rs4_nm As String
    Public rs5_us, rs5_ps, rs5_nm As String

    ''' <summary>
    ''' True only for windows whose interval is above zero and whose start and stop texts both pass
    ''' IsDate.
    ''' </summary>
    Public flg_tm1, flg_tm2, flg_tm3 As Boolean
    Public Int_tmstr1, Int_tmstr2, Int_tmstr3 As Date
    Public Int_tmstp1, Int_tmstp2, Int_tmstp3 As Date
    Public Int_Vl1, Int_Vl2, Int_Vl3 As Integer

    Public flgrs_tm1, flgrs_tm2, flgrs_tm3 As Boolean
    Public Intrs_tmstr1, Intrs_tmstr2, Intrs_tmstr3 As Date
    Public Intrs_tmstp1, Intrs_tmstp2, Intrs_tmstp3 As Date
    Public Intrs_Vl1, Intrs_Vl2, Intrs_Vl3 As Integer

    Const Run_Key As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    ''' <summary>
    ''' The same connection string as the settings form's test button, for database bz_nm with the
    ''' saved server, port, login and password.
    ''' </summary>
    Public Sub bz_init(ByVal bz_nm As String)
        ' The port ({4}) follows the server after a comma, so server "srv" and port "1433" give
        ' Data Source=srv,1433; the server, login and port are trimmed, but the decrypted password
        ' is inserted as DecryptData returns it.
        connection_string = String.Format("Provider=sqloledb;Data Source={0},{4};Network Library=DBMSSOCN;Initial Catalog={1};User Id={2};Password={3};", _
                                     My_Get_Setting("", "", "serv_ip", "").Trim, bz_nm, My_Get_Setting("", "", "serv_use", "").Trim, _
                                     wrapper.DecryptData(My_Get_Setting("", "", "serv_ps", "")), My_Get_Setting("", "", "serv_port", "").Trim)
        conn = New OleDb.OleDbConnection(connection_string)
    End Sub

    ''' <summary>
    ''' Loads the accounts and the time windows with the keys and defaults the settings form shows.
    ''' An account counts only when its note is filled in; a window only when its interval is above
    ''' zero and both times are set ("--:--" is no window).
    ''' </summary>
    Public Sub init_my()
        flg_rs1 = rs_init(1, rs1_nm, rs1_us, rs1_ps)
        flg_rs2 = rs_init(2, rs2_nm, rs2_us, rs2_ps)
        flg_rs3 = rs_init(3, rs3_nm, rs3_us, rs3_ps)
        flg_rs4 = rs_init(4, rs4_nm, rs4_us, rs4_ps)
        flg_rs5 = rs_init(5, rs5_nm, rs5_us, rs5_ps)

        flg_tm1 = tm_init("Int_Vl1", "Int_tmstr1", "Int_tmstp1", "1", "07:00", "12:00", Int_Vl1, Int_tmstr1, Int_tmstp1)
        flg_tm2 = tm_init("Int_Vl2", "Int_tmstr2", "Int_tmstp2", "5", "12:00", "13:00", Int_Vl2, Int_tmstr2, Int_tmstp2)
        flg_tm3 = tm_init("Int_Vl3", "Int_tmstr3", "Int_tmstp3", "60", "13:00", "23:00", Int_Vl3, Int_tmstr3, Int_tmstp3)

        flgrs_tm1 = tm_init("Int_Vlrs1", "Int_rs_tmstr1", "Int_rs_tmstp1", "5", "07:00", "13:00", Intrs_Vl1, Intrs_tmstr1, Intrs_tmstp1)
        flgrs_tm2 = tm_init("Int_Vlrs2", "Int_rs_tmstr2", "Int_rs_tmstp2", "60", "13:00", "23:00", Intrs_Vl2, Intrs_tmstr2, Intrs_tmstp2)
        ' With no saved values this window's default interval is 0, so tm_init stops at its
        ' interval check and the flag is False.
        flgrs_tm3 = tm_init("Int_Vlrs3", "Int_rs_tmstr3", "Int_rs_tmstp3", "0", "--:--", "--:--", Intrs_Vl3, Intrs_tmstr3, Intrs_tmstp3)
    End Sub

    Private Function rs_init(ByVal n As Integer, ByRef nm As String, ByRef us As String, ByRef ps As String) As Boolean
        ' The note is read first; when it is empty, the login and password keep the empty strings
        ' set below and are never read from the registry.
        nm = My_Get_Setting("", "rs.ge", "rs" & n & "_nm", "").Trim
        us = ""
        ps = ""
        If nm.Length > 0 Then
            us = My_Get_Setting("", "rs.ge", "rs" & n & "_us", "").Trim
            ps = wrapper.DecryptData(My_Get_Setting("", "rs.ge", "rs" & n & "_ps", ""))
        End If
        Return nm.Length > 0
    End Function

    Private Function tm_init(ByVal k_vl As String, ByVal k_str As String, ByVal k_stp As String, ByVal d_vl As String, ByVal d_str As String, ByVal d_stp As String, _
                             ByRef vl As Integer, ByRef tm_str As Date, ByRef tm_stp As Date) As Boolean
        ' CInt on the stored text throws for a non-numeric value, and nothing here catches it, so
        ' the exception reaches init_my's caller.
        vl = CInt(My_Get_Setting("", "Interval", k_vl, d_vl))
        ' On either False return the interval is already stored but the start and stop dates keep
        ' whatever values they held before.
        If vl <= 0 Then Return False
        Dim s_str As String = My_Get_Setting("", "Interval", k_str, d_str)
        Dim s_stp As String = My_Get_Setting("", "Interval", k_stp, d_stp)
        ' A window's default of "--:--" fails IsDate, so that window stays off even when its
        ' interval is positive.
        If Not IsDate(s_str) OrElse Not IsDate(s_stp) Then Return False
        tm_str = CDate(s_str)
        tm_stp = CDate(s_stp)
        Return True
    End Function

#Region "registry"

    Public Function My_Save_Setting(ByVal mseqcia As String, ByVal mgankof As String, ByVal myKey As String, ByVal mValue As String) As Boolean

        If mseqcia = "" Then mseqcia = "SytaLio"
        If mgankof = "" Then mgankof = "setting"
        Dim objKey As Microsoft.Win32.RegistryKey
        Dim objSub As Microsoft.Win32.RegistryKey
        Try

            objKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\FENLEREN\" & mseqcia & "\" & mgankof)
            objSub = objKey
            ' The handle this call returns is not kept, so the write below goes through the key
            ' that CreateSubKey opened.
            objSub.OpenSubKey("SOFTWARE\FENLEREN\" & mseqcia & "\" & mgankof, True)
            objSub.SetValue(myKey, mValue)
            objSub.Close()
            objSub = Nothing
            My_Save_Setting = True

        Catch
            ' Any registry error is absorbed here and reported only as False.
            My_Save_Setting = False
        End Try
    End Function

    Public Function My_Get_Setting(ByVal mseqcia As String, ByVal mgankof As String, ByVal myKey As String, ByVal mValue As String) As String
        ' The default is assigned first so that each early exit, including the empty Catch,
        ' returns mValue.
        My_Get_Setting = mValue
        If mseqcia.Length = 0 Then mseqcia = "SytaLio"
        If mgankof.Length = 0 Then mgankof = "setting"
        Dim objKey As Microsoft.Win32.RegistryKey
        Dim objSub As Microsoft.Win32.RegistryKey
        Try
            ' Opened read-only; when the key does not exist the function returns the default
            ' without creating anything.
            objKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\FENLEREN\" & mseqcia & "\" & mgankof)
            If objKey Is Nothing Then Exit Function
            objSub = objKey
            ' GetValue gives mValue only when the value name is absent; a stored non-string value
            ' is converted to String when it is assigned to the function result.
            My_Get_Setting = objSub.GetValue(myKey, mValue)
            objSub.Close()
            objSub = Nothing
        Catch
        End Try
    End Function

    ''' <summary>
    ''' True when the current user's Run key starts AppPath under AppName.
    ''' </summary>
    Public Function readAtStartup(ByVal AppName As String, ByVal AppPath As String) As Boolean
        ' CreateSubKey opens the Run key for writing and creates it if it is missing, so this
        ' check never fails for lack of the key; a value that is absent compares as "".
        Dim objKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Run_Key)
        readAtStartup = (objKey.GetValue(AppName, "").ToString = AppPath)
        objKey.Close()
    End Function

    Public Sub RunAtStartup(ByVal AppName As String, ByVal AppPath As String)
        Dim objKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Run_Key)
        ' Overwrites any existing value under AppName, so calling this again with a new AppPath
        ' replaces the old start-up command rather than adding a second one.
        objKey.SetValue(AppName, AppPath)
        objKey.Close()
    End Sub

    Public Sub RemoveValue(ByVal AppName As String)
        Dim objKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Run_Key)
        ' Passing False means removing a value that is not present does nothing instead of
        ' throwing.
        objKey.DeleteValue(AppName, False)
        objKey.Close()
    End Sub

#End Region
End Module
