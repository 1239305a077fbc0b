''' <summary>
''' Holds the program's shared state as public module fields, plus helpers built around the
''' RsGe.WayBills proxy Prox_zd. siebi fills the unit, waybill-type and transport-type arrays,
''' either from Prox_zd or from built-in lists depending on tr_ekon1, and callers then look rows up
''' with search_in_array. Error texts are cached in errors.mdb beside the executable: baz_add_tbl
''' makes sure the file and the ERROR_CODES table exist, and error_val_search reads one code,
''' downloading and storing the whole list on a miss. Both of those share Access_con, dcmd_ac and
''' drdr_ac, so their calls must not overlap. The remaining functions stand alone: a barcode
''' check-digit test, fixed-position date reshaping, vehicle-number shortening, XElement-to-XmlNode
''' conversion and table-driven character remapping.
''' </summary>
Module moduli
    'global variables
    'Global dataset  ds 
    Public Prox_zd As New RsGe.WayBills
    'master user for reading things
    Public vfp__dz_dir As String = ""
    Public vfp__tmp_dir As String = ""
    Public vfp_ttmp_dir As String = ""
    Public RS_un_id1 As Integer = 0
    Public rs_s_user_id1 As Integer = 0

    ''' <summary>
    ''' RS_su1 and RS_sp1 are the two credential strings passed with every Prox_zd call in this
    ''' module. Both start as Nothing, so they must be assigned before siebi takes its service path
    ''' or error_val_search has to download codes.
    ''' </summary>
    Public RS_su1 As String
    Public RS_sp1 As String
    Public RS_dz_zd_ID1 As Integer

    Public uS_Id As Integer

    Public saw_Par1 As String

    Public par_arr1() As Object


    Public VFP_con As System.Data.OleDb.OleDbConnection
    'entrance passwords section
    Public Const My_Ps1 As String = "YOUR_ENTRANCE_PASSWORD"

    ''' <summary>
    ''' Built once, at module initialisation, from the My_Ps1 constant.
    ''' </summary>
    Public wrapper As New Simple3Des(My_Ps1)
    Public gamk1a As String

    ''' <summary>
    ''' These three start as 2 by 2 placeholders. siebi replaces each with one row per list entry,
    ''' where column 0 is the ID and column 1 is the name, and search_in_array finds rows by column.
    ''' </summary>
    Public saq_ert1(1, 1) As String
    Public synotec_tp1(1, 1) As String
    Public trans_tp1(1, 1) As String

    Public tmp_nd1 As Xml.XmlNode = Nothing
    Public k_zd1 As Integer = 0 'zedds are ther in array
    Public txt_con_st1 As String = ""
    Public Par_1 As Integer = 0
    Public Par_2 As Integer = 0
    Public xml_er1 As Xml.XmlNode = Nothing
    Public dt_tmp As String = ""
    Public zd_id1 As Integer = 0
    'flags
    Public saq_kd11 As Boolean
    ''' <summary>
    ''' Chooses siebi's source: False downloads the lists through Prox_zd, and True builds them from
    ''' the fixed entries in siebi without any service call.
    ''' </summary>
    Public tr_ekon1 As Boolean
    Public avT_Con1 As Boolean
    Public ds11 As New System.Data.DataSet
    Public ds12 As New System.Data.DataSet
    ' datasets and tables and views
    Public DV_g2 As System.Data.DataView
    Public sql_txt As String = ""
    Public txt_con As String = ""
    Public tbl_ind As String = ""
    Public DV_G1 As System.Data.DataView
    Public dt_tbl1 As System.Data.DataTable
    'ACCCES DATABES connection
    Public cmD As System.Data.OleDb.OleDbCommand
    Public dRd As System.Data.OleDb.OleDbDataReader
    Public dadp As System.Data.OleDb.OleDbDataAdapter
    'statics

    Public Access_con As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' txt_sql, dcmd_ac and drdr_ac are scratch objects shared by baz_add_tbl and error_val_search,
    ''' and each statement overwrites them. Access_con is likewise replaced by a new connection on
    ''' every call of either method.
    ''' </summary>
    Public txt_sql As String
    Public dadp_ac As System.Data.OleDb.OleDbDataAdapter
    Public dcmd_ac As System.Data.OleDb.OleDbCommand
    Public drdr_ac As System.Data.OleDb.OleDbDataReader

    ''' <summary>
    ''' Returns True when the trimmed text passes the weighted check-digit sum for 8-digit or
    ''' 13-digit codes; the weighted sum of all digits, check digit included, must be a multiple of
    ''' 10. Any other length leaves R_ez1 at 1 and returns False, so does empty text. A non-digit
    ''' makes CInt throw, which sets R_ez1 to -1 and also gives False.
    ''' </summary>
    Function barkod_kntr1(ByVal B_kd3 As String) As Boolean
        'proc checks the numbers like price and number lable rules
        Dim R_ez1 As Integer
        Dim L1 As Integer
        Dim ltr1 As String
        Dim i As Integer
        Dim z1 As Integer
        Dim x1 As Integer
        B_kd3 = Trim(B_kd3)
        L1 = Len(B_kd3)

        ' Prefixing "0" moves every digit one place right, so a 12-digit code takes weight 3 on
        ' its own odd positions and 1 on its even ones, and the leading zero adds nothing to the
        ' sum.
        If L1 = 12 Then ''  standard code UPC-A
            L1 = 13
            B_kd3 = "0" & B_kd3
        End If
        R_ez1 = 1
        Try
            Select Case L1
                ' Example "96385074": digits at odd positions 9+3+5+7=24, times 3 is 72; even
                ' positions 6+8+0+4=18; the total is 90, so the result is True.
                Case 8
                    R_ez1 = 0
                    For x1 = 1 To L1 Step 2
                        R_ez1 = R_ez1 + CInt(Mid(B_kd3, x1, 1)) * 3
                    Next
                    For x1 = 2 To L1 Step 2
                        R_ez1 = R_ez1 + CInt(Mid(B_kd3, x1, 1)) * 1
                    Next
                Case 9, 10, 11, 12
                ' Example "4006381333931": odd positions sum to 21 with weight 1; even positions
                ' sum to 23, times 3 is 69; the total is 90, so the result is True.
                Case 13   ' newton :)
                    R_ez1 = 0
                    For x1 = 1 To L1 Step 2
                        R_ez1 = R_ez1 + CInt(Mid(B_kd3, x1, 1)) * 1
                    Next
                    For x1 = 2 To L1 Step 2
                        R_ez1 = R_ez1 + CInt(Mid(B_kd3, x1, 1)) * 3
                    Next
            End Select
        Catch ex As Exception
            R_ez1 = -1
        End Try
        If R_ez1 Mod 10 = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Takes characters 1-4, 6-7 and 9-10 as year, month and day and wraps them as "date(y,m,d)"
    ''' query text. Characters 5 and 8 are skipped whatever they hold, so the input must be
    ''' year-month-day with one-character separators. Nothing is validated, and short input yields
    ''' empty pieces.
    ''' </summary>
    Function dt_to_vfp(ByVal dt1 As String) As String
        Dim A1 As String
        A1 = "date(" & Mid(dt1, 1, 4) & "," & Mid(dt1, 6, 2) & "," & Mid(dt1, 9, 2) & ")"
        Return A1
    End Function

    ''' <summary>
    ''' Only positions matter here: pieces at 1-2, 4-5, 7-10, 12-13 and 15-16 are joined as "a.b.c
    ''' (d:e)". Text in another layout comes out scrambled, with no error.
    ''' </summary>
    Function dt_st2(ByVal dt1 As String) As String
        Return Mid(dt1, 1, 2) & "." & Mid(dt1, 4, 2) & "." & Mid(dt1, 7, 4) & " (" & Mid(dt1, 12, 2) & ":" & Mid(dt1, 15, 2) & ")"
    End Function

    ''' <summary>
    ''' Parses a text that begins with a four-character amount marker, followed by the amount, a
    ''' comma-prefixed key marker and an integer key. The amount goes to tanxa1 and the key to
    ''' key_m1. Returns False only for empty text.
    ''' </summary>
    Function txt_to_val(ByVal txt1 As String, ByRef key_m1 As Integer, ByRef tanxa1 As Double) As Boolean
        ' body structure "გად:" & CStr(T_pr1) & ",ოდ:" & CStr(Mk_1)
        key_m1 = 0
        Dim r1 As Integer = 0
        Dim k1 As Integer = 0
        tanxa1 = 0
        ' Example: the four-character marker, then "12.5", then the comma marker, then "7". Here
        ' r1 is 1 and k1 is 9, so Mid(txt1,5,4) gives 12.5. The three-character key marker is
        ' found at 10, so key_m1 = CInt(Mid(txt1,13)) = 7.
        If Len(txt1) > 0 Then
            r1 = InStr(txt1, "გად:", CompareMethod.Binary)
            k1 = InStr(txt1, ",ობ:", CompareMethod.Binary)
            If r1 > 0 Then
                If k1 > 0 Then
                    ' The amount is read from position 5 onward, so the amount marker must start
                    ' the text; when the comma marker is absent, the whole remainder is taken as
                    ' the amount.
                    tanxa1 = CDbl(Mid(txt1, 5, k1 - 5))
                Else
                    tanxa1 = CDbl(Mid(txt1, 5))
                End If
            End If
            r1 = InStr(txt1, "ობ:", CompareMethod.Binary)
            ' If the key marker is missing, r1 is 0 and CInt parses from position 3. CInt or CDbl
            ' failures are not caught here and reach the caller.
            key_m1 = CInt(Mid(txt1, r1 + 3))
            Return True
        End If
        Return False
    End Function
    Public Sub flags1()

    End Sub
    Public Sub main()

    End Sub

    'for xml conversion
    Function dt_xml_conv(ByVal dt_txt As String) As Date
        Dim dd_di As Date
        ' Reads year 1-4, month 6-7, day 9-10, hour 12-13 and minute 15-16, which fits
        ' "yyyy-mm-ddThh:mm" style text. Seconds and anything after position 16 are dropped, and
        ' seconds are set to 0. A non-numeric piece or an out-of-range value throws, uncaught.
        dd_di = New Date(CInt(Mid(dt_txt, 1, 4)), CInt(Mid(dt_txt, 6, 2)), CInt(Mid(dt_txt, 9, 2)), CInt(Mid(dt_txt, 12, 2)), CInt(Mid(dt_txt, 15, 2)), 0)
        Return dd_di
    End Function

    ''' <summary>
    ''' Prepares the local error-code cache and then seeds it. The Access file is created through
    ''' ADOX when absent, the table is created when a probe query fails, and finally
    ''' error_val_search runs once for "-102", which downloads the full code list if that code is
    ''' not yet stored.
    ''' </summary>
    Public Sub baz_add_tbl()
        Dim pt1 As String = Application.StartupPath & "\errors.mdb"
        ' ADOX.Catalog.Create makes an empty Jet database file, so the connection opened below
        ' always has a file to attach to.
        If My.Computer.FileSystem.FileExists(pt1) = False Then
            Dim cat As Object = CreateObject("ADOX.Catalog")
            cat.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & pt1 & ";")
            cat = Nothing
        End If
        Access_con = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & pt1)
        Access_con.Open()
        Try
            ' Only the outcome of this probe matters, not its rows: any exception is taken to mean
            ' ERROR_CODES is missing, and the Catch branch creates it.
            txt_sql = "Select id1 from ERROR_CODES where id1=-1001"
            dcmd_ac = New System.Data.OleDb.OleDbCommand(txt_sql, Access_con)
            dcmd_ac.ExecuteNonQuery()
        Catch ex As Exception
            Try
                ' ID1 is the primary key, so the insert-or-update logic in error_val_search
                ' depends on each code appearing once.
                txt_sql = "create table ERROR_CODES (ID1 long,TEXT1 varchar (250),TYPE1 long,primary key(ID1))"
                dcmd_ac = New System.Data.OleDb.OleDbCommand(txt_sql, Access_con)
                dcmd_ac.ExecuteNonQuery()
            Catch ex0 As Exception
                MsgBox(ex0.Message & vbCrLf & ex0.StackTrace)
            End Try
        Finally
            ' The connection is closed before error_val_search runs, because that method assigns a
            ' new connection to the same Access_con field.
            Access_con.Close()
        End Try
        ' The returned text is discarded; the call is made only for its side effect of filling
        ' ERROR_CODES on a miss.
        error_val_search("-102", "")
    End Sub

    ''' <summary>
    ''' Returns the cached text for err_nm. When the code is not in ERROR_CODES, it fetches every
    ''' code from Prox_zd and inserts new IDs or updates existing ones, then returns the fetched
    ''' text for err_nm, or err_nm itself if the service does not list it. Errors are shown in a
    ''' message box instead of being thrown, and in that case the returned text may be "".
    ''' </summary>
    Public Function error_val_search(ByVal err_nm As String, ByVal dam_pr As String) As String
        Dim txt1 As String = ""
        Access_con = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\errors.mdb")
        Access_con.Open()
        Try
            txt_sql = "SELECT TEXT1 FROM ERROR_CODES WHERE id1=?"
            dcmd_ac = New System.Data.OleDb.OleDbCommand(txt_sql, Access_con)
            ' OleDb binds "?" placeholders by position, not by name, so each AddWithValue call
            ' must follow the order of the "?" marks in the SQL. The UPDATE below therefore adds
            ' id1 last.
            dcmd_ac.Parameters.AddWithValue("@id1", err_nm)
            drdr_ac = dcmd_ac.ExecuteReader
            Dim add_mod1 As Boolean = True
            ' add_mod1 stays True only when no row was read. With several rows, txt1 would keep
            ' the last one.
            While drdr_ac.Read()
                add_mod1 = False
                txt1 = drdr_ac(0)
            End While
            drdr_ac.Close()
            drdr_ac.Dispose()
            If add_mod1 = True Then ' we didn't find error code 
                Dim xnd1 As Xml.XmlNode = Nothing
                ' Both strings are tested, because "And" does not short-circuit. RS_su1 or RS_sp1
                ' being Nothing makes .Length throw; the outer Catch then shows it, and the
                ' function returns "".
                If RS_su1.Length > 0 And RS_sp1.Length > 0 Then
                    xnd1 = Prox_zd.get_error_codes(RS_su1, RS_sp1)
                Else
                    xnd1 = Prox_zd.get_error_codes("TEST_USER", "TEST_PASSWORD")
                End If
                'Some times we don't make password and username ok
                'in that case we also need to try somthing.
                txt1 = err_nm
                ' err_nm is the fallback result when the downloaded list does not contain it. An
                ' exception part-way through the loop, including xnd1 being Nothing, stops the
                ' remaining rows, but rows already written stay in the table.
                Try
                    For Each xd1 As Xml.XmlNode In xnd1.ChildNodes
                        txt_sql = "SELECT TEXT1 FROM ERROR_CODES WHERE id1=?"
                        dcmd_ac = New System.Data.OleDb.OleDbCommand(txt_sql, Access_con)
                        dcmd_ac.Parameters.AddWithValue("@id1", xd1("ID").InnerText)
                        drdr_ac = dcmd_ac.ExecuteReader
                        add_mod1 = True
                        While drdr_ac.Read()
                            add_mod1 = False
                        End While
                        drdr_ac.Close()
                        drdr_ac.Dispose()
                        ' A missing or non-numeric TYPE element leaves the type at 0 instead of
                        ' aborting the row.
                        Dim y22 As Integer = 0
                        Try
                            y22 = CInt(xd1("TYPE").InnerText)
                        Catch ex1 As Exception

                        End Try

                        ' Only the insert branch can set the result: err_nm was absent before the
                        ' download, so its row arrives through an insert.
                        If add_mod1 = True Then
                            txt_sql = "INSERT INTO ERROR_CODES (id1,text1,TYPE1) VALUES (?,?,?)"
                            dcmd_ac = New System.Data.OleDb.OleDbCommand(txt_sql, Access_con)
                            dcmd_ac.Parameters.AddWithValue("@id1", xd1("ID").InnerText)
                            dcmd_ac.Parameters.AddWithValue("@text1", xd1("TEXT").InnerText)
                            dcmd_ac.Parameters.AddWithValue("@type1", y22)
                            dcmd_ac.ExecuteNonQuery()
                            If xd1("ID").InnerText = err_nm Then
                                txt1 = xd1("TEXT").InnerText
                            End If
                        Else 'update
                            ' Existing codes are refreshed with the service's current text and
                            ' type, so one miss resynchronises the whole table.
                            txt_sql = "UPDATE ERROR_CODES SET text1=?,TYPE1=? WHERE id1=?"
                            dcmd_ac = New System.Data.OleDb.OleDbCommand(txt_sql, Access_con)
                            dcmd_ac.Parameters.AddWithValue("@text1", xd1("TEXT").InnerText)
                            dcmd_ac.Parameters.AddWithValue("@type1", y22)
                            dcmd_ac.Parameters.AddWithValue("@id1", xd1("ID").InnerText)
                            dcmd_ac.ExecuteNonQuery()
                        End If

                    Next
                Catch ex0 As Exception
                    MsgBox(ex0.Message & vbCrLf & ex0.StackTrace)
                End Try


            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        Finally
            ' Runs whether or not the lookup failed, so each call opens and closes its own
            ' connection.
            Access_con.Close()
        End Try


        Return txt1
    End Function

    ''' <summary>
    ''' Fills saq_ert1, synotec_tp1 and trans_tp1 with [row, 0] = ID and [row, 1] = name. When tr_ekon1
    ''' is False the lists come from the service; otherwise the fixed lists below are used with no
    ''' service call.
    ''' </summary>
    Public Sub siebi()
        Dim index As Integer
        Dim nd1 As Xml.XmlNode
        Dim i As Integer
        Dim j As Integer
        Dim x1 As Integer
        Dim y1 As Integer
        Dim buf1 As String
        Dim buf2 As String
        Dim ndlst As Xml.XmlNode

        ' These names are in the empty namespace, so the <ID> and <NAME> axis lookups below match
        ' the elements built with them.
        Dim newwaybill_unit As XName = XNamespace.Get("").GetName("WAYBILL_UNITS")
        Dim waybill_unit As XName = XNamespace.Get("").GetName("WAYBILL_UNIT")
        Dim id22 As XName = XNamespace.Get("").GetName("ID")
        Dim name11 As XName = XNamespace.Get("").GetName("NAME")
        Dim newwaybill_type As XName = XNamespace.Get("").GetName("WAYBILL_TYPES")
        Dim waybill_type As XName = XNamespace.Get("").GetName("WAYBILL_TYPE")
        Dim newtrans_type As XName = XNamespace.Get("").GetName("TRANSPORT_TYPES")
        Dim trans_type As XName = XNamespace.Get("").GetName("TRANSPORT_TYPE")

        nd1 = Nothing
        If tr_ekon1 = False Then
            ' Each child node is read by position: ChildNodes(0) as ID and ChildNodes(1) as name.
            ' A different element order in the reply would swap the columns. Service failures are
            ' not caught here.
            nd1 = Prox_zd.get_waybill_units(RS_su1, RS_sp1)
            ' A reply with no children gives a first dimension of -1, that is, an empty array, and
            ' the sort loops then do nothing.
            ReDim saq_ert1(nd1.ChildNodes.Count - 1, 1)
            index = 0
            For Each nd11 As Xml.XmlNode In nd1
                saq_ert1(index, 0) = nd11.ChildNodes(0).InnerText
                saq_ert1(index, 1) = nd11.ChildNodes(1).InnerText
                index = index + 1
            Next
            '  sort for counterns
            For i = 0 To UBound(saq_ert1) - 1
                For j = i + 1 To UBound(saq_ert1)
                    ' Exchange sort on the ID column, which compares IDs as strings, so "10" sorts
                    ' before "2". Both columns are swapped together to keep each pair intact.
                    ' trans_tp1 is filled below without this sort.
                    If saq_ert1(i, 0) > saq_ert1(j, 0) Then
                        buf1 = saq_ert1(i, 0)
                        buf2 = saq_ert1(i, 1)
                        saq_ert1(i, 0) = saq_ert1(j, 0)
                        saq_ert1(i, 1) = saq_ert1(j, 1)
                        saq_ert1(j, 0) = buf1
                        saq_ert1(j, 1) = buf2
                    End If
                Next
            Next
            ' zedds download
            nd1 = Prox_zd.get_waybill_types(RS_su1, RS_sp1)
            ' Same fill and string sort as the units, applied to the waybill types.
            ReDim synotec_tp1(nd1.ChildNodes.Count - 1, 1)
            index = 0
            For Each nd11 As Xml.XmlNode In nd1
                synotec_tp1(index, 0) = nd11.ChildNodes(0).InnerText
                synotec_tp1(index, 1) = nd11.ChildNodes(1).InnerText
                index = index + 1
            Next
            '  sort for counterns
            For i = 0 To UBound(synotec_tp1) - 1
                For j = i + 1 To UBound(synotec_tp1)
                    If synotec_tp1(i, 0) > synotec_tp1(j, 0) Then
                        buf1 = synotec_tp1(i, 0)
                        buf2 = synotec_tp1(i, 1)
                        synotec_tp1(i, 0) = synotec_tp1(j, 0)
                        synotec_tp1(i, 1) = synotec_tp1(j, 1)
                        synotec_tp1(j, 0) = buf1
                        synotec_tp1(j, 1) = buf2
                    End If
                Next
            Next

            ' transes downlodad
            nd1 = Prox_zd.get_trans_types(RS_su1, RS_sp1)
            ReDim trans_tp1(nd1.ChildNodes.Count - 1, 1)
            index = 0
            For Each nd11 As Xml.XmlNode In nd1
                trans_tp1(index, 0) = nd11.ChildNodes(0).InnerText
                trans_tp1(index, 1) = nd11.ChildNodes(1).InnerText
                index = index + 1
            Next
        Else
            Dim xel11 As XElement
            Dim xel12 As XElement
            Dim xel13 As XElement

            ' The fixed lists are built as XElement trees and then read back with the same ID/NAME
            ' access the service path uses. They keep the order they are built in, without the
            ' sort.
            xel11 = New XElement(newwaybill_unit)
            With xel11
                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "1")
                    .Add(xel13)
                    xel13 = New XElement(name11, "ცალი")
                    .Add(xel13)
                End With
                .Add(xel12)

                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "2")
                    .Add(xel13)
                    xel13 = New XElement(name11, "კილო")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "3")
                    .Add(xel13)
                    xel13 = New XElement(name11, "გრამი")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "4")
                    .Add(xel13)
                    xel13 = New XElement(name11, "ლიტრი")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "5")
                    .Add(xel13)
                    xel13 = New XElement(name11, "ტონა")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "7")
                    .Add(xel13)
                    xel13 = New XElement(name11, "სანტიმეტრი")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "8")
                    .Add(xel13)
                    xel13 = New XElement(name11, "მეტრი")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "9")
                    .Add(xel13)
                    xel13 = New XElement(name11, "კილომეტრი")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "10")
                    .Add(xel13)
                    xel13 = New XElement(name11, "სმ²")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "11")
                    .Add(xel13)
                    xel13 = New XElement(name11, "მ²")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "12")
                    .Add(xel13)
                    xel13 = New XElement(name11, "მ³")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "13")
                    .Add(xel13)
                    xel13 = New XElement(name11, "მილილიტრი")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_unit)
                With xel12
                    xel13 = New XElement(id22, "99")
                    .Add(xel13)
                    xel13 = New XElement(name11, "სხვა")
                    .Add(xel13)
                End With
                .Add(xel12)
            End With
            Dim xel15 As XElement = xel11
            index = 0
            ' Elements.Count gives one array row per built child element.
            ReDim saq_ert1(xel15.Elements.Count - 1, 1)
            For Each xel16 As XElement In xel15.Elements
                saq_ert1(index, 0) = xel16.<ID>.Value
                saq_ert1(index, 1) = xel16.<NAME>.Value
                index = index + 1
            Next

            'synotec download
            'synotec_tp1
            xel11 = New XElement(newwaybill_type)
            With xel11
                xel12 = New XElement(waybill_type)
                With xel12
                    xel13 = New XElement(id22, "1")
                    .Add(xel13)
                    xel13 = New XElement(name11, "შიდა გადაზიდვა")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_type)
                With xel12
                    xel13 = New XElement(id22, "2")
                    .Add(xel13)
                    xel13 = New XElement(name11, "ტრანსპორტირებით")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_type)
                With xel12
                    xel13 = New XElement(id22, "3")
                    .Add(xel13)
                    xel13 = New XElement(name11, "ტრანსპორტირების გარეშე")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_type)
                With xel12
                    xel13 = New XElement(id22, "4")
                    .Add(xel13)
                    xel13 = New XElement(name11, "დისტრიბუცია")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_type)
                With xel12
                    xel13 = New XElement(id22, "5")
                    .Add(xel13)
                    xel13 = New XElement(name11, "უკან დაბრუნება")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(waybill_type)
                With xel12
                    xel13 = New XElement(id22, "6")
                    .Add(xel13)
                    xel13 = New XElement(name11, "ქვე-ზედნადები")
                    .Add(xel13)
                End With
                .Add(xel12)
            End With
            xel15 = xel11
            index = 0
            ReDim synotec_tp1(xel15.Elements.Count - 1, 1)
            For Each xel16 As XElement In xel15.Elements
                synotec_tp1(index, 0) = xel16.<ID>.Value
                synotec_tp1(index, 1) = xel16.<NAME>.Value
                index = index + 1
            Next

            xel11 = New XElement(newtrans_type)
            With xel11
                xel12 = New XElement(trans_type)
                With xel12
                    xel13 = New XElement(id22, "1")
                    .Add(xel13)
                    xel13 = New XElement(name11, "საავტომობილო")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(trans_type)
                With xel12
                    xel13 = New XElement(id22, "2")
                    .Add(xel13)
                    xel13 = New XElement(name11, "სარკინიგზო")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(trans_type)
                With xel12
                    xel13 = New XElement(id22, "3")
                    .Add(xel13)
                    xel13 = New XElement(name11, "საავიაციო")
                    .Add(xel13)
                End With
                .Add(xel12)
                xel12 = New XElement(trans_type)
                With xel12
                    xel13 = New XElement(id22, "4")
                    .Add(xel13)
                    xel13 = New XElement(name11, "სხვა")
                    .Add(xel13)
                End With
                .Add(xel12)
            End With
            xel15 = xel11
            index = 0
            ReDim trans_tp1(xel15.Elements.Count - 1, 1)
            For Each xel16 As XElement In xel15.Elements
                trans_tp1(index, 0) = xel16.<ID>.Value
                trans_tp1(index, 1) = xel16.<NAME>.Value
                index = index + 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the index of the first row whose value equals sh_txt, or -1 when there is none. With
    ''' cl_ind = -1 the array is treated as one-dimensional; otherwise column cl_ind of a
    ''' two-dimensional array is compared. UBound gives the upper bound of the first dimension in
    ''' both cases. For example, search_in_array("2", saq_ert1, 0) finds the row whose ID is "2".
    ''' </summary>
    Public Function search_in_array(ByVal sh_txt As String, ByVal arr_nm As Array, ByVal cl_ind As Integer) As Integer
        Dim i As Integer
        'this func returns first value if it is included 
        'in row's zred index
        'counting bigens from 0
        If cl_ind = -1 Then
            For i = 0 To UBound(arr_nm)
                If sh_txt = arr_nm(i) Then
                    Return i
                End If
            Next
        Else
            For i = 0 To UBound(arr_nm)
                If sh_txt = arr_nm(i, cl_ind) Then
                    Return i
                End If
            Next
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Builds the same "Date(y,m,d)" expression shape as dt_to_vfp, but from a Date value, so the
    ''' month and day have no leading zeros.
    ''' </summary>
    Function f_Date(ByVal d_vl1 As Date) As String
        Return "Date(" & CStr(Year(d_vl1)) & "," & CStr(Month(d_vl1)) & "," & CStr(Day(d_vl1)) & ")"
    End Function

    ''' <summary>
    ''' ByRef: the caller's variable is trimmed in place. Text longer than six characters keeps only
    ''' its first three characters, upper-cased, and its last three; for example "abc1234" becomes
    ''' "ABC234". Shorter text is returned trimmed but not upper-cased.
    ''' </summary>
    Public Function car_nom_conv1(ByRef txt_nom1 As String)
        Dim str1 As String
        txt_nom1 = Trim(txt_nom1)
        str1 = txt_nom1
        If Len(Trim(txt_nom1)) > 6 Then
            str1 = Microsoft.VisualBasic.Left(txt_nom1, 3).ToUpper & Microsoft.VisualBasic.Right(txt_nom1, 3)
        End If
        Return str1
    End Function

    Public Function XElement_to_xmlNode1(ByVal xel11 As Xml.Linq.XElement) As Xml.XmlNode
        Dim xrdr1 As System.Xml.XmlReader = xel11.CreateReader
        Dim XDM11 As New Xml.XmlDocument()
        ' A reader created from an XElement has no XML declaration, so the document's first child
        ' is the copied root element, which is what ChildNodes(0) returns.
        XDM11.Load(xrdr1)
        Dim X_ND11 As Xml.XmlNode
        X_ND11 = XDM11.ChildNodes(0)
        Return X_ND11
    End Function
    ''' <summary>
    ''' tranlfromates mtscix to ge text
    ''' </summary>
    ''' <param name="txt">Input text</param>
    ''' <returns></returns>
    ''' <remarks>To make some crapy txt anymore</remarks>
    Public Function conv_geoTimes(ByVal txt As String) As String
        ' On Error Resume Next means any failed statement is skipped instead of raising, so bad
        ' input never reaches the caller.
        On Error Resume Next
        Dim brunvebi(228) As Integer
        Dim i As Integer
        ' Starting from identity leaves every unmapped slot pointing to itself; the assignments
        ' below then replace the slots used for conversion.
        For i = 0 To 228
            brunvebi(i) = i
        Next
        Dim str1 As String
        brunvebi(192) = 4304
        brunvebi(193) = 4305
        brunvebi(194) = 4306
        brunvebi(195) = 4307
        brunvebi(196) = 4308
        brunvebi(197) = 4309
        brunvebi(198) = 4310
        brunvebi(200) = 4311
        brunvebi(201) = 4312
        brunvebi(202) = 4313
        brunvebi(203) = 4314
        brunvebi(204) = 4315
        brunvebi(205) = 4316
        brunvebi(207) = 4317
        brunvebi(208) = 4318
        brunvebi(209) = 4319
        brunvebi(210) = 4320
        brunvebi(211) = 4321
        brunvebi(212) = 4322
        brunvebi(214) = 4323
        brunvebi(215) = 4324
        brunvebi(216) = 4325
        brunvebi(217) = 4326
        brunvebi(218) = 4327
        brunvebi(219) = 4328
        brunvebi(220) = 4329
        brunvebi(221) = 4330
        brunvebi(222) = 4331
        brunvebi(223) = 4332
        brunvebi(224) = 4333
        brunvebi(225) = 4334
        brunvebi(227) = 4335
        brunvebi(228) = 4336
        str1 = ""
        Dim c_ell1 As Integer
        ' Each input code has 848 subtracted, and only results from 192 to 228 are looked up. For
        ' example, code 1040 gives 192, which maps to 4304, while characters outside the range are
        ' copied unchanged.
        c_ell1 = 848
        Dim L1 As Integer
        L1 = Len(txt)
        Dim ind_1 As Integer
        For i = 1 To L1
            ind_1 = AscW(Mid(txt, i, 1)) - c_ell1
            If ind_1 > 191 And ind_1 < 229 Then
                str1 = str1 & ChrW(brunvebi(ind_1))
            Else
                str1 = str1 & Mid(txt, i, 1)
            End If
        Next
        Return str1
    End Function


    ''' <summary>
    ''' Reverses conv_geoTimes: input codes 4304 to 4336 are indexed 0 to 32, turned back into slots
    ''' 192 to 228, and shifted by 848 - cor_kod1. Input is trimmed first, and empty text returns
    ''' "".
    ''' </summary>
    Public Function conv_geo_times_b(ByVal txt As String, ByVal cor_kod1 As Integer) As String
        On Error Resume Next
        Dim ret_nm As String
        ret_nm = ""
        txt = txt.Trim
        Dim brunvebi(228) As Integer
        If Len(txt) > 0 Then
            Dim i As Integer
            For i = 0 To 32
                brunvebi(i) = i
            Next
            '            abgdevzTiklmnopJrstufqRyShCzwWxjh
            Dim ind1, ind_in1 As Integer
            Dim L1 As Integer
            ind_in1 = 4304
            brunvebi(0) = 192
            brunvebi(1) = 193
            brunvebi(2) = 194
            brunvebi(3) = 195
            brunvebi(4) = 196
            brunvebi(5) = 197
            brunvebi(6) = 198
            brunvebi(7) = 200
            brunvebi(8) = 201
            brunvebi(9) = 202
            brunvebi(10) = 203
            brunvebi(11) = 204
            brunvebi(12) = 205
            brunvebi(13) = 207
            brunvebi(14) = 208
            brunvebi(15) = 209
            brunvebi(16) = 210
            brunvebi(17) = 211
            brunvebi(18) = 212
            brunvebi(19) = 214
            brunvebi(20) = 215
            brunvebi(21) = 216
            brunvebi(22) = 217
            brunvebi(23) = 218
            brunvebi(24) = 219
            brunvebi(25) = 220
            brunvebi(26) = 221
            brunvebi(27) = 222
            brunvebi(28) = 223
            brunvebi(29) = 224
            brunvebi(30) = 225
            brunvebi(31) = 227
            brunvebi(32) = 228
            Dim c_ell1 As Integer
            ' With cor_kod1 = 0, code 4304 gives index 0, slot 192, and 192 + 848 = 1040, the
            ' inverse of conv_geoTimes. With cor_kod1 = 848 the slot value itself is emitted.
            c_ell1 = 848 - cor_kod1
            L1 = Len(txt)
            For i = 1 To L1
                Dim s0 As Integer
                s0 = AscW(Mid(txt, i, 1))
                ind1 = AscW(Mid(txt, i, 1)) - ind_in1
                If ind1 >= 0 And ind1 < 33 Then
                    ret_nm = ret_nm & ChrW(brunvebi(ind1) + c_ell1)
                ElseIf ind1 = -4294 Or ind1 = -4265 Then
                    ret_nm = ret_nm & Chr(32)
                Else
                    ret_nm = ret_nm & Mid(txt, i, 1)
                End If
            Next
        End If
        Return ret_nm
    End Function

    ''' <summary>
    ''' transfromes from text with medea to ge 
    ''' </summary>
    ''' <param name="txt">import text with medea text</param>
    ''' <returns></returns>
    ''' <remarks>aq</remarks>
    Public Function conv_medea(ByVal txt As String) As String
        ' Like the other converters, errors are silently skipped.
        On Error Resume Next
        Dim tanxmoba(32) As Integer
        Dim i As Integer
        Dim ind_in As Integer
        ' Input codes from 1072 onward become indexes into tanxmoba. For example, 1072 gives index
        ' 0 and 4304, and index 6 gives 4311.
        ind_in = 1072
        Dim str_ret As String

        tanxmoba(0) = 4304
        tanxmoba(1) = 4305
        tanxmoba(2) = 4306
        tanxmoba(3) = 4307
        tanxmoba(4) = 4308
        tanxmoba(5) = 4309
        tanxmoba(6) = 4311
        tanxmoba(7) = 4312
        tanxmoba(8) = 4313
        tanxmoba(9) = 4314
        tanxmoba(10) = 4315
        tanxmoba(11) = 4316
        tanxmoba(12) = 4317
        tanxmoba(13) = 4318
        tanxmoba(14) = 4319
        tanxmoba(15) = 4320
        tanxmoba(16) = 4321
        tanxmoba(17) = 4322
        tanxmoba(18) = 4323
        tanxmoba(19) = 4324
        tanxmoba(20) = 4325
        tanxmoba(21) = 4326
        tanxmoba(22) = 4327
        tanxmoba(23) = 4328
        tanxmoba(24) = 4329
        tanxmoba(25) = 4330
        tanxmoba(26) = 4331
        tanxmoba(27) = 4332
        tanxmoba(28) = 4333
        tanxmoba(29) = 4334
        tanxmoba(30) = 4335
        tanxmoba(31) = 4336
        tanxmoba(32) = 4310


        str_ret = ""
        Dim L1 As Integer
        L1 = Len(txt)
        Dim ind_1 As Integer
        For i = 1 To L1
            ind_1 = AscW(Mid(txt, i, 1)) - ind_in
            ' Index 33 (code 1105) is folded onto 32, so both code 1104 and code 1105 produce
            ' 4310.
            If ind_1 = 33 Then ind_1 = 32
            If ind_1 >= 0 And ind_1 < 33 Then
                str_ret = str_ret & ChrW(tanxmoba(ind_1))
            Else
                str_ret = str_ret & Mid(txt, i, 1)
            End If
        Next
        Return str_ret
    End Function
    ''' <summary>
    ''' Transforms some other stuff to georgian font times
    ''' </summary>
    ''' <param name="txt">some other text</param>
    ''' <returns></returns>
    ''' <remarks>Language Conversion</remarks>
    Public Function con_acadnusx(ByVal txt As String) As String
        ' Unlike the offset-based converters, this table is indexed by the raw character code, and
        ' the identity start keeps unlisted codes unchanged.
        On Error Resume Next
        Dim brunvebi(122) As Integer
        Dim i As Integer
        For i = 0 To 122
            brunvebi(i) = i
        Next
        ' 4335, 4309, 4325, 4304, 4307, 4311, 4327, 4333, 4321, 4336, 4332, 4314, 4315
        ' 4331,4317, 4306, 4319, 4329,4330,4310, 4322, 4334, 4316, 4320, 4313,4324, 4326,4328
        'a 97 aseqi 4304"
        'b 98 aseqi 4305"
        'g  103 aseqi 4306"
        'd  100 aseqi 4307"
        'e  101 aseqi 4308"
        'v  118 aseqi 4309"
        'z  122 aseqi 4310"
        'T  84 aseqi  4311"
        'i  105 aseqi   4312"
        'k  107 aseqi   4313"
        'l  108 aseqi   4314"
        'm  109 aseqi   4315"
        'n  110 aseqi   4316"
        'o  111 aseqi   4317"
        'p  112 aseqi   4318"
        'J  74  aseqi   4319"
        'r  114 aseqi   4320"
        's  115 aseqi   4321"
        't  116 aseqi   4322"
        'u  117 aseqi   4323"
        'f  102 aseqi   4324"
        'q  113 aseqi   4325"
        'R  82 aseqi   4326"
        'y  121 aseqi   4327"
        'S  83 aseqi   4328"
        'C  67 aseqi   4329"
        'c  99 aseqi   4330"
        'Z  90 aseqi   4331"
        'w  119 aseqi   4332"
        'W  87 aseqi   4333"
        'x  120 aseqi   4334"
        'j  106 aseqi   4335"
        'h  104 aseqi   4336"

        brunvebi(97) = 4304
        brunvebi(98) = 4305
        brunvebi(103) = 4306
        brunvebi(100) = 4307
        brunvebi(101) = 4308
        brunvebi(118) = 4309
        brunvebi(122) = 4310
        brunvebi(84) = 4311
        brunvebi(105) = 4312
        brunvebi(107) = 4313
        brunvebi(108) = 4314
        brunvebi(109) = 4315
        brunvebi(110) = 4316
        brunvebi(111) = 4317
        brunvebi(112) = 4318
        brunvebi(74) = 4319
        brunvebi(114) = 4320
        brunvebi(115) = 4321
        brunvebi(116) = 4322
        brunvebi(117) = 4323
        brunvebi(102) = 4324
        brunvebi(113) = 4325
        brunvebi(82) = 4326
        brunvebi(121) = 4327
        brunvebi(83) = 4328
        brunvebi(67) = 4329
        brunvebi(99) = 4330
        brunvebi(90) = 4331
        brunvebi(119) = 4332
        brunvebi(87) = 4333
        brunvebi(120) = 4334
        brunvebi(106) = 4335
        brunvebi(104) = 4336

        Dim str1 As String
        str1 = ""
        Dim L1 As Integer
        L1 = Len(txt)
        Dim ind_1 As Integer
        For i = 1 To L1
            ind_1 = AscW(Mid(txt, i, 1))
            ' Codes from 67 to 122 go through the table, and unlisted ones in that range map to
            ' themselves. For example "a" (97) becomes 4304, while "A" (65) falls outside the
            ' range and is copied unchanged.
            If ind_1 >= 67 And ind_1 <= 122 Then
                str1 = str1 & ChrW(brunvebi(ind_1))
            Else
                str1 = str1 & Mid(txt, i, 1)
            End If
        Next

        Return str1
    End Function


End Module
