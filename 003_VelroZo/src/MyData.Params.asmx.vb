Imports System.Web.Services
Imports IniReader.Org.Mentalis.Files
Imports System.Data.OleDb
Imports System.Xml
Imports MySql.Data.MySqlClient
Imports System.Xml.Linq
Imports System.Data
Imports System.Xml.Serialization
Partial Public Class MyData
    Inherits System.Web.Services.WebService


    ''' <summary>
    ''' Builds an rt_Objects envelope with Status, Err_msg and Objects, and adds one Object to it
    ''' for each matching user row; the Object holds every column except the key and credential
    ''' columns listed below.
    ''' </summary>
    <WebMethod()> _
    Public Function Get_Params(ByVal su As String, ByVal sp As String) As System.Xml.XmlNode
        Dim Ret_val As XmlNode

        Dim T As XNamespace = XNamespace.Get("")
        Dim El_name As XName = T.GetName("Object")
        Dim Status_name As XName = T.GetName("Status")
        Dim rt_Objects_name As XName = T.GetName("rt_Objects")
        Dim Err_msg_name As XName = T.GetName("Err_msg")
        Dim Objects_name As XName = T.GetName("Objects")

        Ret_val = Nothing

        ' Template Object element. It starts with an empty Status, and each column that is kept is
        ' appended after it, so all row clones share the same child set.
        Dim el_new As XElement = New XElement(El_name)
        el_new.Add(New XElement(Status_name, ""))
        Dim el As XElement = el_new

        ' Envelope Status stays "0" on success; only the Objects inside it get 1 or -1.
        el_new = New XElement(rt_Objects_name)
        el_new.Add(New XElement(Status_name, "0"))
        el_new.Add(New XElement(Err_msg_name, ""))
        el_new.Add(New XElement(Objects_name, ""))

        Dim ret_el As XElement = el_new

        ' get_dir answers "code|text". A negative code skips the query: for "-5|text" the envelope
        ' gets Status -5 and Err_msg text.
        Dim at_dir1 As String = get_dir(su, sp)
        Dim l_pos As Integer
        Dim l_str() As String
        l_str = at_dir1.Split("|")

        If CInt(l_str(0)) < 0 Then
            ret_el.Elements("Status").Value = CInt(l_str(0))
            ret_el.Elements("Err_msg").Value = l_str(1)
            GoTo Go_Out
        End If

        Dim tc As DataTable
        tc = New DataTable
        vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & us_dir1)


        Try
            vfp_con.Open()
            ' With DELETED ON, FoxPro hides rows that are marked deleted, so such users are never
            ' returned.
            dcD = New OleDb.OleDbCommand("SET DELETED ON", vfp_con)
            dcD.ExecuteNonQuery()

            ' allt trims the stored name and == compares it exactly, which is why the parameter is
            ' lower-cased and trimmed first; the OLE DB "?" placeholder binds by position.
            daD = New OleDb.OleDbDataAdapter("SELECT * FROM users WHERE allt(user)==?", vfp_con)
            daD.SelectCommand.Parameters.AddWithValue("?", su.ToLower.Trim)
            daD.Fill(tc)
            ' col_name is sized for every column, but only its first cnt_Val entries are filled.
            Dim l_nos As Integer = tc.Columns.Count - 1
            Dim col_name(l_nos) As String
            Dim cnt_Val As Integer = 0

            ' Columns named in the empty cases are dropped from the output. Every other column
            ' becomes an empty child of the template and is recorded in col_name in table order.
            For Each dcx As DataColumn In tc.Columns
                Select Case dcx.ColumnName
                    Case "key_u"

                    Case "sn"

                    Case "user"

                    Case "pass"

                    Case "enb1"

                    Case "baza"

                    Case "ini_fl"

                    Case Else
                        el.Add(New XElement(dcx.ColumnName))
                        col_name(cnt_Val) = dcx.ColumnName
                        cnt_Val += 1
                End Select
            Next

            ' Each row gets its own deep copy of the template, so values are written into the copy
            ' while the template stays empty for the next row.
            For Each drc As DataRow In tc.Rows
                Dim el_2 As XElement = New XElement(el)
                ret_el.Element("Objects").Add(el_2)
                Try
                    Dim dt1 As Date
                    For l_pos = 0 To cnt_Val - 1
Ide_pos:
                        Select Case col_name(l_pos)
                            Case "key_u"

                            Case "sn"

                            Case "user"

                            Case "pass"

                            Case "enb1"

                            Case "baza"

                            Case "ini_fl"

                            Case Else
                                ' Values are formatted by their runtime type. A Date becomes
                                ' two-digit day.month.four-digit year, a String is trimmed, and a
                                ' Decimal or Double uses "G" in culture1, so 1.5 shows as 1,5
                                ' under a comma culture. A null leaves the field empty, and
                                ' anything else is assigned through an implicit conversion.
                                If TypeOf drc(col_name(l_pos)) Is Date Then
                                    dt1 = drc(col_name(l_pos))
                                    el_2.Elements(col_name(l_pos)).Value = dt1.ToString("dd.MM.yyyy")
                                Else
                                    If TypeOf drc(col_name(l_pos)) Is String Then
                                        el_2.Elements(col_name(l_pos)).Value = Trim(drc(col_name(l_pos)))
                                    Else
                                        If TypeOf drc(col_name(l_pos)) Is Decimal Then
                                            el_2.Elements(col_name(l_pos)).Value = CDec(drc(col_name(l_pos))).ToString("G", culture1)
                                        Else
                                            If TypeOf drc(col_name(l_pos)) Is Double Then
                                                el_2.Elements(col_name(l_pos)).Value = CDbl(drc(col_name(l_pos))).ToString("G", culture1)
                                            ElseIf Not IsDBNull(drc(col_name(l_pos))) Then
                                                el_2.Elements(col_name(l_pos)).Value = drc(col_name(l_pos))
                                            End If
                                        End If
                                    End If
                                End If

                        End Select
                    Next
                    ' Status 1 is reached only after every column has been written. An exception
                    ' marks just this row -1, leaves its later fields empty, and lets the other
                    ' rows carry on.
                    el_2.Elements("Status").Value = 1

                Catch ex As Exception
                    el_2.Elements("Status").Value = -1
                End Try
            Next

        Catch ex As Exception
            ' A failure in the query or in setup sets envelope Status -12 with the exception text;
            ' rows added before the failure stay in Objects.
            ret_el.Elements("Status").Value = -12

            ret_el.Elements("Err_msg").Value = ex.Message
        Finally
            vfp_con.Close()
        End Try
GO_OUT:
        ' The envelope is converted to an XmlNode for the ASMX response.
        Ret_val = XElement_to_xmlNode1(ret_el)

        Return Ret_val
    End Function


    ''' <summary>
    ''' Looks up settings values. snd_txt is a "|"-separated list of "section~key" pairs, and each
    ''' pair becomes an Object with param1, param2, valu and Status.
    ''' </summary>
    <WebMethod()> _
    Public Function Get_Info(ByVal su As String, ByVal sp As String, ByVal snd_txt As String) As System.Xml.XmlNode

        Dim Ret_val As XmlNode

        Dim T As XNamespace = XNamespace.Get("")
        Dim El_name As XName = T.GetName("Object")
        Dim nm_param1 As XName = T.GetName("param1")
        Dim nm_param2 As XName = T.GetName("param2")
        Dim nm_Valu As XName = T.GetName("valu")
        Dim Status_name As XName = T.GetName("Status")
        Dim rt_Objects_name As XName = T.GetName("rt_Objects")
        Dim Err_msg_name As XName = T.GetName("Err_msg")
        Dim Objects_name As XName = T.GetName("Objects")

        Ret_val = Nothing
        Dim el_new As XElement = New XElement(El_name)
        el_new.Add(New XElement(nm_param1, ""))
        el_new.Add(New XElement(nm_param2, ""))
        el_new.Add(New XElement(nm_Valu, ""))
        el_new.Add(New XElement(Status_name, ""))
        Dim el As XElement = el_new

        el_new = New XElement(rt_Objects_name)
        el_new.Add(New XElement(Status_name, "0"))
        el_new.Add(New XElement(Err_msg_name, ""))
        el_new.Add(New XElement(Objects_name, ""))

        Dim ret_el As XElement = el_new

        ' Same "code|text" answer as in Get_Params; on success the second part is the settings
        ' file path.
        Dim at_dir1 As String = get_ini_dr(su, sp)
        Dim l_str() As String
        l_str = at_dir1.Split("|")

        If CInt(l_str(0)) < 0 Then
            ret_el.Elements("Status").Value = CInt(l_str(0))
            ret_el.Elements("Err_msg").Value = l_str(1)
        Else
            ' A request that is empty or only whitespace gets Status -9 and the fixed message.
            Dim bol1 As Boolean = IIf(snd_txt.Trim.Length > 0, True, False)
            Dim err_msg As String = ""
            If bol1 Then
                ini = New IniReader.Org.Mentalis.Files.IniReader(l_str(1))

                Dim n_msge As String = ""  ' განსაზღვრავს შეტყობინების არსებობას

                Try
                    Dim sn_Str() As String
                    ' "A~x|B~y" gives two Objects. A pair without "~" makes cls_Dt(1) throw, so
                    ' that Object keeps param1, gets Status -1, and its message is collected.
                    sn_Str = snd_txt.Split("|")
                    Dim i_str As String
                    For Each i_str In sn_Str
                        Dim el_2 As XElement = New XElement(el)
                        ret_el.Element("Objects").Add(el_2)
                        Try

                            Dim cls_Dt() As String

                            cls_Dt = i_str.Split("~")
                            el_2.Elements("param1").Value = cls_Dt(0)
                            el_2.Elements("param2").Value = cls_Dt(1)

                            ' Passing "" as the default means a missing key still counts as
                            ' success, with an empty valu.
                            el_2.Elements("valu").Value = ini.ReadString(cls_Dt(0), cls_Dt(1), "")
                            el_2.Elements("Status").Value = 1
                        Catch ex As Exception
                            n_msge = n_msge & vbCrLf & ex.Message
                            el_2.Elements("Status").Value = -1
                        End Try
                    Next
                Catch ex As Exception
                    ' Status -3 covers failures outside a single pair, such as the split or the
                    ' loop itself.
                    ret_el.Elements("Status").Value = -3

                    ret_el.Elements("Err_msg").Value = ex.Message
                End Try
                ' If any pair failed, Status -2 and the collected messages replace the envelope
                ' values, overriding an earlier -3.
                If n_msge.Length > 0 Then
                    ret_el.Elements("Status").Value = -2

                    ret_el.Elements("Err_msg").Value = n_msge.Substring(2)
                End If

            Else
                ret_el.Elements("Status").Value = -9

                ret_el.Elements("Err_msg").Value = "მოთხოვნა ცარიელია"
            End If

        End If

GO_OUT:
        Ret_val = XElement_to_xmlNode1(ret_el)

        Return Ret_val
    End Function

    ''' <summary>
    ''' Reports the caller's culture, taken from the first Accept-Language entry, and the decimal
    ''' separator of the server thread's current culture.
    ''' </summary>
    <WebMethod()> _
    Public Function TestCulture() As XmlNode
        Dim Ret_val As XmlNode

        Dim T As XNamespace = XNamespace.Get("")
        Dim rt_Objects_name As XName = T.GetName("rt_Objects")
        Dim Status_name As XName = T.GetName("Status")
        Dim Culture_name As XName = T.GetName("Culture")
        Dim NumberFormat_name As XName = T.GetName("NumberFormat")
        Dim Err_msg_name As XName = T.GetName("Err_msg")
        Dim Objects_name As XName = T.GetName("Objects")

        Ret_val = Nothing

        Dim el_new As XElement = New XElement(rt_Objects_name)
        el_new.Add(New XElement(Status_name, "0"))
        el_new.Add(New XElement(Culture_name, ""))
        el_new.Add(New XElement(NumberFormat_name, ""))
        el_new.Add(New XElement(Err_msg_name, ""))
        el_new.Add(New XElement(Objects_name, ""))

        Dim ret_el As XElement = el_new
        Try
            Dim currCulture As System.Globalization.CultureInfo
            ' A missing header or an unknown culture name throws, which gives Status -1 and leaves
            ' Culture empty.
            currCulture = New System.Globalization.CultureInfo(Context.Request.UserLanguages(0))

            ' Status 1 is set before the two fields so that their own catches can lower it; -3
            ' wins if both fail.
            ret_el.Elements("Status").Value = 1
            Try

                ret_el.Elements("Culture").Value = currCulture.Name.ToString
            Catch ex As Exception
                ret_el.Elements("Status").Value = -2
            End Try
            Try
                ' The separator comes from the server's current culture, not from the caller's
                ' culture above.
                ret_el.Elements("NumberFormat").Value = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
            Catch ex As Exception
                ret_el.Elements("Status").Value = -3

            End Try

        Catch ex As Exception
            ret_el.Elements("Status").Value = -1
        End Try

        Ret_val = XElement_to_xmlNode1(ret_el)

        Return Ret_val

    End Function

    ''' <summary>
    ''' Returns local server time with no zone or offset; the "T" is copied literally into the
    ''' string.
    ''' </summary>
    <WebMethod(Description:="სერვერის დრო yyyy-MM-ddTHH:mm:ss")> _
    Public Function get_Time() As String

        Dim str As String = System.DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")
        Return str
    End Function

End Class
