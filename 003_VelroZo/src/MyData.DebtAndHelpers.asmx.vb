' Supplies a supplier debt listing and the helpers that the service's web methods share. get_dir
' and the related lookups read the caller's row from the users table in the us_dir1 folder and
' decrypt the stored password with Simple3Des. They reply with a "code|text" string, where a
' negative code carries an error message. conv_geoTimes and conv_geo_times_b translate text
' between two character code ranges through a table, and XElement_to_xmlNode1 turns each reply
' tree into the XmlNode a web method returns. The constructor must set us_dir1 before any lookup,
' and the instance-level tables and connections are reused between calls.
Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Data.OleDb
Imports System.Xml.Linq
Imports System.Text
Imports IniReader
Imports MySql.Data.MySqlClient
Imports System.Xml
Imports IniReader.Org.Mentalis.Files
Imports System.Security.Cryptography
Imports System.Web.Caching
Imports System.IO
Imports System.Web.HttpContext
Imports System.Globalization
Imports Microsoft.Win32

Partial Public Class MyData
    Inherits System.Web.Services.WebService
    Dim srv_dr1 As String = ""
    Dim tmp_dr1 As String = ""
    ''' <summary>
    ''' dt_t1 and dt1m1 are instance-level tables that each web method replaces with a new DataTable
    ''' before filling, so rows from one call never carry into the next.
    ''' </summary>
    Dim dt_t1 As New DataTable
    Dim dt1m1 As New DataTable
    Const My_Ps1 As String = "ENCRYPTION_KEY_PLACEHOLDER"
    ''' <summary>
    ''' dt_mt receives the users row during a login check; each lookup clears it first because Fill
    ''' appends rows, and dt_mt(0) must be the current user.
    ''' </summary>
    Dim dt_mt As New DataTable
    ''' <summary>
    ''' Decrypts the passwords stored in the users table; the Simple3Des constructor derives its key
    ''' once per service instance.
    ''' </summary>
    Dim wrapper As New Simple3Des(My_Ps1)
    Dim Prox_zd As New RsGe.WayBills
    ''' <summary>
    ''' en-GB formatting writes decimals with a point, for example 12.5, whatever the server culture
    ''' is.
    ''' </summary>
    Dim culture1 As CultureInfo = CultureInfo.CreateSpecificCulture("en-GB")
    ''' <summary>
    ''' Returns each supplier's balance from goods documents, optionally only for suppliers whose
    ''' key_kl equals sn; Status is 1 on success, -1 when the query fails, or the negative code from
    ''' get_dir.
    ''' </summary>
    <WebMethod()> _
    Public Function Get_Debt(ByVal rs_us As String, ByVal rs_ps As String, ByVal sn As String) As XmlNode
        ' These XNames are in the empty namespace, so they match the plain names used later in
        ' calls such as Elements("Status").
        Dim nd As XName, nst As XName, n_err As XName, n_objs As XName, n_obj As XName, nid As XName, nuid As XName, n_kod As XName, name1 As XName
        Dim xdoc As New XElement("rt_Objects")
        nd = XNamespace.Get("").GetName("rt_Objects")
        nst = XNamespace.Get("").GetName("Status")
        n_err = XNamespace.Get("").GetName("Err_msg")
        n_objs = XNamespace.Get("").GetName("Objects")
        n_obj = XNamespace.Get("").GetName("Object")
        nid = XNamespace.Get("").GetName("ID")
        nuid = XNamespace.Get("").GetName("Date")
        n_kod = XNamespace.Get("").GetName("Name")
        name1 = XNamespace.Get("").GetName("Debt")

        xdoc.Add(New XElement(nst, ""))
        xdoc.Add(New XElement(n_err, ""))
        xdoc.Add(New XElement(n_objs, ""))

        Dim xel = xdoc
        '--------------------------------------------------
        Dim dr_lst() As String
        sn = sn.Trim
        dr_lst = get_dir(rs_us, rs_ps).Split("|")
        ' A negative code skips the database and jumps to the conversion at last1, leaving Objects
        ' empty.
        If CInt(dr_lst(0)) < 0 Then
            xel.Elements("Status").Value = CInt(dr_lst(0))
            xel.Elements("Err_msg").Value = dr_lst(1)
            GoTo last1
        Else
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & dr_lst(1))
        End If
        ' Template for one Object; each result row gets its own copy, whose Status stays 1 unless
        ' filling it fails.
        Dim xEl_obj As New XElement(n_obj)
        Dim el_obj As XElement = xEl_obj
        el_obj.Add(New XElement(nid, ""))
        el_obj.Add(New XElement(nuid, ""))
        el_obj.Add(New XElement(n_kod, ""))
        el_obj.Add(New XElement(name1, ""))


        el_obj.Add(New XElement(nst, "1"))
        ' sss stays True unless the query and the whole loop finish, so an exception from the
        ' command or from Fill gives Status -1 with sob1 as the message.
        Dim sss As Boolean = True
        Dim sob1 = ""
        vfp_con.Open()
        Try
            dcD = New OleDbCommand("SET DELETED ON", vfp_con)
            dcD.ExecuteNonQuery()
            Dim szx As String
            ' Each line of an oper%10 = 3 document counts for its key_gm with kt 1, and each line
            ' of an oper%10 = 6 document counts for its key_mk with kt -1. vali is
            ' (raod*prise1-tanxa)*kt, summed per key_m. Example: raod 2, prise1 5, tanxa 3 with kt
            ' 1 gives 7, and raod 1, prise1 4, tanxa 0 with kt -1 gives -4, so Debt is 3. The
            ' inner join drops keys with no momcod row.
            If sn.Trim.Length = 0 Then
                szx = "SELECT k.*,m.name FROM (SELECT key_m,SUM(vali) vali FROM (SELECT a.key_m,(b.raod*b.prise1-tanxa)*kt vali FROM (SELECT key_gm key_m,key_zd,01 kt FROM synotec WHERE INLIST(oper%10,3) AND stat_rs>=0 UNION ALL SELECT key_mk key_m,key_zd,-1 kt FROM synotec WHERE INLIST(oper%10,6) AND stat_rs>=0) a INNER JOIN qseli b ON a.key_zd=b.key_zd) d GROUP BY key_m ORDER BY key_m) k INNER JOIN momcod m on k.key_m=m.key_m"
            Else
                ' Same sum, but each branch keeps only the key_m values whose momcod key_kl,
                ' trimmed, equals the trimmed sn exactly.
                szx = "SELECT k.*,m.name FROM (SELECT key_m,SUM(vali) vali FROM (SELECT a.key_m,(b.raod*b.prise1-tanxa)*kt vali FROM (SELECT key_gm key_m,key_zd,01 kt FROM synotec WHERE INLIST(oper%10,3) AND stat_rs>=0 AND key_gm IN (SELECT key_m FROM momcod WHERE ALLTRIM(key_kl)==ALLTRIM(?)) UNION ALL SELECT key_mk key_m,key_zd,-1 kt FROM synotec WHERE INLIST(oper%10,6) AND stat_rs>=0 AND key_mk IN (SELECT key_m FROM momcod WHERE ALLTRIM(key_kl)==ALLTRIM(?))) a INNER JOIN qseli b ON a.key_zd=b.key_zd) d GROUP BY key_m ORDER BY key_m) k INNER JOIN momcod m on k.key_m=m.key_m"
            End If
            dt_t1 = New DataTable
            daD = New OleDbDataAdapter(szx, vfp_con)
            ' OLE DB binds ? markers by position, so the first value fills the first branch and
            ' the second fills the other; the parameter names play no part.
            If sn.Trim.Length > 0 Then
                daD.SelectCommand.Parameters.AddWithValue("sn1", sn)
                daD.SelectCommand.Parameters.AddWithValue("sn2", sn)
            End If
            daD.Fill(dt_t1)
            ' Each row is added before it is filled, so a row that fails stays in Objects with
            ' Status -1 while the overall Status can still be 1.
            For Each dr1 As DataRow In dt_t1.Rows
                Dim xEl_obj_new = New XElement(xEl_obj)
                xel.Element("Objects").Add(xEl_obj_new)
                Dim el_obj_nw As XElement = xEl_obj_new
                Try
                    el_obj_nw.Elements("ID").Value = dr1("key_m")
                    el_obj_nw.Elements("Name").Value = conv_geoTimes(dr1("name"))
                    ' Rounding goes to even at the midpoint, so a vali of 3.125 is sent as 3.12.
                    el_obj_nw.Elements("Debt").Value = CDec(Math.Round(dr1("vali"), 2)).ToString("G", culture1)
                Catch ex As Exception
                    el_obj_nw.Elements("Status").Value = -1
                End Try
            Next
            sss = False
        Catch ex As Exception
            sob1 = ex.Message
        Finally
            vfp_con.Close()
        End Try
        If sss Then
            xel.Elements("Status").Value = -1
            xel.Elements("Err_msg").Value = sob1
        Else
            xel.Elements("Status").Value = 1
        End If
' Reached directly from the get_dir failure branch, where vfp_con was never opened.
last1:
        Dim xx_nd As XmlNode = XElement_to_xmlNode1(xel)
        Return xx_nd
    End Function
    ''' <summary>
    ''' Checks the password like get_dir, but the reply text is the ini file path stored for the
    ''' user, not a folder read from that file.
    ''' </summary>
    Private Function get_ini_dr(ByVal rs_us As String, ByVal rs_ps As String) As String
        Try
            ' Any exception from Clear is swallowed, so the lookup goes on either way.
            dt_mt.Clear()
        Catch
        End Try
        vfp_mcon = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & us_dir1)
        Dim szx As String
        Dim st_ini As String
        ' Open is outside the Try, so a failure to open propagates to the caller instead of
        ' producing -1.
        vfp_mcon.Open()
        Try
            szx = "SELECT ini_fl,pass FROM users WHERE allt(user)==?"
            daD = New OleDbDataAdapter(szx, vfp_mcon)
            ' The name is lower-cased and trimmed, then compared exactly with ALLTRIM(user);
            ' "Admin " therefore matches a stored "admin" but not a stored "Admin".
            daD.SelectCommand.Parameters.AddWithValue("us", rs_us.ToLower.Trim)
            daD.Fill(dt_mt)
            If dt_mt.Rows.Count = 0 Then
                st_ini = "-2|ასეთი მომხმარებელი ბაზაში არ არის"
            Else
                ' A stored password that is not valid Base-64 makes DecryptData throw here,
                ' outside the inner Try, so the outer Catch replies -1.
                Dim dcr As String = wrapper.DecryptData(Trim(dt_mt(0).Item("pass")))
                Try
                    If dcr.Equals(rs_ps.Trim) Then
                        st_ini = "1|" & Trim(dt_mt(0).Item("ini_fl"))
                    Else
                        st_ini = "-4|მომხმარებლის პაროლი არასწორია"
                    End If
                Catch ex As Exception
                    st_ini = "-3|შეცდომა პაროლის შემოწმებისას"
                End Try
            End If
        Catch ex As Exception
            st_ini = "-1|შეცდომა მთავარ ბაზასთან დაკავშირებისას"
        Finally
            vfp_mcon.Close()
        End Try
        Return st_ini
    End Function
    ''' <summary>
    ''' Same check as get_dir, but on success the text is the serv_tmp value from the path section
    ''' of the user's ini file, read with an empty default.
    ''' </summary>
    Private Function get_tmp_dir(ByVal rs_us As String, ByVal rs_ps As String) As String
        Try
            dt_mt.Clear()
        Catch
        End Try
        vfp_mcon = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & us_dir1)
        Dim szx As String
        Dim st_ini As String
        vfp_mcon.Open()
        Try
            szx = "SELECT ini_fl,pass FROM users WHERE allt(user)==?"
            daD = New OleDbDataAdapter(szx, vfp_mcon)
            daD.SelectCommand.Parameters.AddWithValue("us", rs_us.ToLower.Trim)
            daD.Fill(dt_mt)
            If dt_mt.Rows.Count = 0 Then
                st_ini = "-2|ასეთი მომხმარებელი ბაზაში არ არის"
            Else
                Dim dcr As String = wrapper.DecryptData(Trim(dt_mt(0).Item("pass")))
                Try
                    If dcr.Equals(rs_ps.Trim) Then
                        ini = New IniReader.Org.Mentalis.Files.IniReader(Trim(dt_mt(0).Item("ini_fl")))
                        st_ini = "1|" & ini.ReadString("path", "serv_tmp", "")
                    Else
                        st_ini = "-4|მომხმარებლის პაროლი არასწორია"
                    End If
                Catch ex As Exception
                    st_ini = "-3|შეცდომა პაროლის შემოწმებისას"
                End Try
            End If
        Catch ex As Exception
            st_ini = "-1|შეცდომა მთავარ ბაზასთან დაკავშირებისას"
        Finally
            vfp_mcon.Close()
        End Try
        Return st_ini
    End Function
    ''' <summary>
    ''' Returns DirSrv from the ini file of any user name found in the users table: -2 when no row
    ''' matches, -3 when reading the ini file throws, -1 when the query fails.
    ''' </summary>
    Private Function get_loc_dir(ByVal rs_us As String, ByVal rs_ps As String) As String
        Try
            dt_mt.Clear()
        Catch ex As Exception
        End Try
        vfp_mcon = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & us_dir1)
        Dim szx As String
        Dim st_ini As String
        vfp_mcon.Open()
        Try
            szx = "SELECT ini_fl,pass FROM users WHERE allt(user)==?"
            daD = New OleDbDataAdapter(szx, vfp_mcon)
            daD.SelectCommand.Parameters.AddWithValue("us", rs_us.ToLower.Trim)
            daD.Fill(dt_mt)
            If dt_mt.Rows.Count = 0 Then
                st_ini = "-2|ასეთი მომხმარებელი ბაზაში არ არის"
                ' The jump leaves the Try, but the Finally still closes vfp_mcon before last1 is
                ' reached.
                GoTo last1
            End If
            Dim dcr As String = wrapper.DecryptData(Trim(dt_mt(0).Item("pass")))
            '--------------------------
            Try
                ini = New IniReader.Org.Mentalis.Files.IniReader(Trim(dt_mt(0).Item("ini_fl")))
                st_ini = "1|" & ini.ReadString("path", "DirSrv", "")
            Catch ex As Exception
                st_ini = "-3|შეცდომა შემოწმებისას"
            End Try
        Catch ex As Exception
            st_ini = "-1|შეცდომა მთავარ ბაზასთან დაკავშირებისას"
        Finally
            vfp_mcon.Close()
        End Try
last1:
        Return st_ini
    End Function
    ''' <summary>
    ''' Login check behind the web methods. It returns "1|folder" from DirSrv on success, -2 for an
    ''' unknown user, -4 for a wrong password and -3 when reading the ini file throws. A query
    ''' failure gives -1 with the message, and -5 means the connection could not be created or
    ''' opened.
    ''' </summary>
    Private Function get_dir(ByVal rs_us As String, ByVal rs_ps As String) As String
        Try
            dt_mt.Clear()
        Catch
        End Try
        Dim szx As String
        Dim st_ini As String
        Try
            vfp_mcon = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & us_dir1)
            vfp_mcon.Open()
            Try
                szx = "SELECT ini_fl,pass FROM users WHERE allt(user)==?"
                daD = New OleDbDataAdapter(szx, vfp_mcon)
                daD.SelectCommand.Parameters.AddWithValue("us", rs_us.ToLower.Trim)
                daD.Fill(dt_mt)
                If dt_mt.Rows.Count = 0 Then
                    st_ini = "-2|ასეთი მომხმარებელი ბაზაში არ არის"
                Else
                    Dim dcr As String = wrapper.DecryptData(Trim(dt_mt(0).Item("pass")))
                    Try
                        ' The comparison is case-sensitive, and only the supplied password is
                        ' trimmed.
                        If dcr.Equals(rs_ps.Trim) Then
                            ini = New IniReader.Org.Mentalis.Files.IniReader(Trim(dt_mt(0).Item("ini_fl")))
                            st_ini = "1|" & ini.ReadString("path", "DirSrv", "")
                        Else
                            st_ini = "-4|მომხმარებლის პაროლი არასწორია"
                        End If
                    Catch ex As Exception
                        st_ini = "-3|შეცდომა პაროლის შემოწმებისას"
                    End Try
                End If
            Catch ex As Exception
                st_ini = "-1|შეცდომა მთავარ ბაზასთან დაკავშირებისას: " & ex.Message
            Finally
                vfp_mcon.Close()
            End Try
        Catch ex As Exception
            st_ini = "-5|" & ex.Message
        End Try
        Return st_ini
    End Function
    Private Function conv_geoTimes(ByVal txt As String) As String
        ' Execution resumes at the next statement after any error, so this function does not
        ' raise.
        On Error Resume Next
        ' lst starts as the identity for 0 to 228. The assignments below replace 33 of the 37
        ' entries from 192 to 228, and 199, 206, 213 and 226 stay as identity.
        Dim lst(228) As Integer
        Dim i As Integer
        For i = 0 To 228
            lst(i) = i
        Next
        lst(192) = 4304
        lst(193) = 4305
        lst(194) = 4306
        lst(195) = 4307
        lst(196) = 4308
        lst(197) = 4309
        lst(198) = 4310
        lst(200) = 4311
        lst(201) = 4312
        lst(202) = 4313
        lst(203) = 4314
        lst(204) = 4315
        lst(205) = 4316
        lst(207) = 4317
        lst(208) = 4318
        lst(209) = 4319
        lst(210) = 4320
        lst(211) = 4321
        lst(212) = 4322
        lst(214) = 4323
        lst(215) = 4324
        lst(216) = 4325
        lst(217) = 4326
        lst(218) = 4327
        lst(219) = 4328
        lst(220) = 4329
        lst(221) = 4330
        lst(222) = 4331
        lst(223) = 4332
        lst(224) = 4333
        lst(225) = 4334
        lst(227) = 4335
        lst(228) = 4336
        Dim rez As String = ""
        Dim iClear As Integer = 848
        Dim ascCode As Integer
        Dim fClear As Integer = Len(txt)
        For i = 1 To fClear
            ' Each code is shifted down by 848. A code of 1040 gives 192 and is written as
            ' ChrW(lst(192)), while 1047 gives 199 and is written as ChrW(199). Characters whose
            ' shifted code falls outside 192 to 228 are kept as they are.
            ascCode = (AscW(Mid(txt, i, 1)) - iClear)
            If ascCode > 191 And ascCode < 229 Then
                rez = rez & ChrW(lst(ascCode))
            ElseIf ascCode = -4294 Or ascCode = -4265 Then
                rez = rez & " "
            Else
                rez = rez & Mid(txt, i, 1)
            End If
        Next
        ' Only this direction trims the result; conv_geo_times_b returns its text untrimmed.
        Return rez.Trim
    End Function
    ''' <summary>
    ''' Inverse of conv_geoTimes. lst(k) is the shifted code whose replacement there is 4304+k, so
    ''' each code from 4304 to 4336 maps back. Example: 4304 gives k 0 and lst(0) 192, and adding
    ''' 848 yields 1040.
    ''' </summary>
    Private Function conv_geo_times_b(ByVal txt As String) As String
        On Error Resume Next
        Dim lst(228) As Integer
        Dim c As Integer
        For c = 0 To 32
            lst(c) = c
        Next
        Dim fReGeo As Integer = 4304
        lst(0) = 192
        lst(1) = 193
        lst(2) = 194
        lst(3) = 195
        lst(4) = 196
        lst(5) = 197
        lst(6) = 198
        lst(7) = 200
        lst(8) = 201
        lst(9) = 202
        lst(10) = 203
        lst(11) = 204
        lst(12) = 205
        lst(13) = 207
        lst(14) = 208
        lst(15) = 209
        lst(16) = 210
        lst(17) = 211
        lst(18) = 212
        lst(19) = 214
        lst(20) = 215
        lst(21) = 216
        lst(22) = 217
        lst(23) = 218
        lst(24) = 219
        lst(25) = 220
        lst(26) = 221
        lst(27) = 222
        lst(28) = 223
        lst(29) = 224
        lst(30) = 225
        lst(31) = 227
        lst(32) = 228
        '------------
        Dim rez As String = ""
        Dim iClear As Integer = 848
        Dim ascCode As Integer
        Dim fClear As Integer = Len(txt)
        For c = 1 To fClear
            ascCode = (AscW(Mid(txt, c, 1)) - fReGeo)
            If ascCode >= 0 And ascCode < 33 Then
                rez = rez & ChrW(lst(ascCode) + iClear)
            Else
                rez = rez & Mid(txt, c, 1)
            End If
        Next
        Return rez
    End Function
    ''' <summary>
    ''' A reader over an element yields no XML declaration, so ChildNodes(0) is the root element of
    ''' the reply.
    ''' </summary>
    Private Function XElement_to_xmlNode1(ByVal xel11 As XElement) As XmlNode
        Dim xrd As XmlReader = xel11.CreateReader
        Dim xdoc As New XmlDocument
        xdoc.Load(xrd)
        Return xdoc.ChildNodes(0)
    End Function
    ''' <summary>
    ''' Builds a FoxPro Date or DateTime expression as text for use inside queries. Parts are not
    ''' padded, so month 3 and day 5 appear as 3 and 5, and the time form adds hour, minute and
    ''' second.
    ''' </summary>
    Private Function f_Date(ByVal d_vl1 As Date, Optional ByVal fl_time1 As Boolean = False) As String
        Dim ss As String
        If fl_time1 Then
            ss = "DateTime(" & Year(d_vl1).ToString & "," & Month(d_vl1).ToString & "," & Day(d_vl1).ToString & "," & Hour(d_vl1).ToString & "," & Minute(d_vl1).ToString & "," & Second(d_vl1).ToString & ")"
        Else
            ss = "Date(" & Year(d_vl1).ToString & "," & Month(d_vl1).ToString & "," & Day(d_vl1).ToString & ")"
        End If
        Return ss
    End Function
    ''' <summary>
    ''' Reads a string from a current-user registry key built from the section and subkey names,
    ''' with defaults when either is empty. mValue is returned when the key or value is missing,
    ''' because a missing key leaves MySubKey Nothing, GetValue throws, and the Catch keeps
    ''' mSetting.
    ''' </summary>
    Private Function My_Get_Setting(ByVal mseqcia As String, ByVal mgankof As String, ByVal myKey As String, ByVal mValue As String) As String
        Dim MySubKey As RegistryKey = Nothing
        Dim mSetting As String = mValue
        If mseqcia.Length = 0 Then
            mseqcia = "DALRIVEX"
        End If
        If mgankof.Length = 0 Then
            mgankof = "setting"
        End If
        Try
            MySubKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\FENLEREN\" & mseqcia & "\" & mgankof)
            With MySubKey
                MySubKey.OpenSubKey("SOFTWARE\FENLEREN\" & mseqcia & "\" & mgankof, True)
                mSetting = CStr(.GetValue(myKey, mValue))
            End With
        Catch
        Finally
            If MySubKey IsNot Nothing Then MySubKey.Close()
        End Try
        Return mSetting
    End Function
    ''' <summary>
    ''' Runs for each service instance. It reads myinfo.ini from the service folder and sets
    ''' us_dir1, the folder with the users table that each login check opens.
    ''' </summary>
    Sub New()
        ini = New IniReader.Org.Mentalis.Files.IniReader(Current.Server.MapPath("myinfo.ini"))
        us_dir1 = ini.ReadString("path", "users", "D:\DISTRIBUCIA\")
    End Sub
End Class
''' <summary>
''' Triple DES keyed from a passphrase; the UTF-16 bytes of the text are encrypted and exchanged as
''' Base-64 strings.
''' </summary>
Public NotInheritable Class Simple3Des
    Private TripleDes As New TripleDESCryptoServiceProvider
    ''' <summary>
    ''' SHA-1 yields 20 bytes, and ReDim Preserve cuts or zero-pads them to length, so a 24-byte key
    ''' gets four zero bytes and an 8-byte IV keeps the first eight.
    ''' </summary>
    Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()

        Dim sha1 As New SHA1CryptoServiceProvider

        'Hash the key 
        Dim keyBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1.ComputeHash(keyBytes)

        'Truncate or pad the hash 
        ReDim Preserve hash(length - 1)
        Return hash
    End Function
    Sub New(ByVal key As String)
        'Initialize the crypto provider.
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        ' The IV comes from the same hashing of an empty string, cut to the 8-byte block size.
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

    Public Function EncryptData(ByVal plaintext As String) As String

        'Convert the plaintext string to a byte array. 
        If Len(Trim(plaintext)) = 0 Then
            Return plaintext
        End If
        Dim plaintextBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(plaintext)

        'Create the stream.
        Dim ms As New System.IO.MemoryStream
        'Create the encoder to write to the stream.
        Dim encStream As New CryptoStream(ms, TripleDes.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)

        'Use the crypto stream to write the byte array to the stream.
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        ' FlushFinalBlock writes the padded last block; without it, ms would lack the final bytes
        ' of the ciphertext.
        encStream.FlushFinalBlock()

        'Convert the encrypted stream to a printable string.
        Return Convert.ToBase64String(ms.ToArray)
    End Function
    Public Function DecryptData(ByVal encryptedtext As String) As String

        'Convert the encrypted text string to a byte array. 
        If Len(Trim(encryptedtext)) = 0 Then
            Return encryptedtext
        End If
        ' Text that is not valid Base-64 throws here, and each login check reports it through its
        ' query-level Catch.
        Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)

        'Create the stream.
        Dim ms As New System.IO.MemoryStream
        'Create the decoder to write to the stream.
        Dim decStream As New CryptoStream(ms, TripleDes.CreateDecryptor(), System.Security.Cryptography.CryptoStreamMode.Write)

        'Use the crypto stream to write the byte array to the stream.
        decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        decStream.FlushFinalBlock()

        'Convert the plaintext stream to a string.
        Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
    End Function
End Class
