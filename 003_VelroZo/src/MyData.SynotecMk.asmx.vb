Imports System.Xml
Imports System.Xml.Linq
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Globalization
Partial Public Class MyData
    Inherits System.Web.Services.WebService
    <WebMethod()> Public Function Get_synotec_mk(ByVal rs_us As String, ByVal rs_ps As String, ID As Integer) As XmlNode
        Dim ns As XNamespace = ""
        ' This is the response root: every path sets its STATUS, and XElement_to_xmlNode1 converts
        ' it for return.
        Dim d As XElement = <BRUNVA>
                                <STATUS></STATUS>
                                <ERR_MSG></ERR_MSG>
                                <NAME></NAME>
                                <SN></SN>
                                <ID></ID>
                                <SIA></SIA>
                            </BRUNVA>
        ' This is the per-day template, copied for each row, so STATUS starts at 1 and becomes -1
        ' only for a row whose values fail to convert.
        Dim c As XElement = <MIMD>
                                <DATE></DATE>
                                <TANXA1></TANXA1>
                                <TANXA></TANXA>
                                <VALI></VALI>
                                <STATUS>1</STATUS>
                            </MIMD>
        Dim b As Boolean = True
        ' get_dir's reply is split on the pipe: the first part is an integer status, and the
        ' second is a message when negative or the Data Source path otherwise.
        Dim m_dir() As String = get_dir(rs_us, rs_ps).Split("|")
        If CInt(m_dir(0)) < 0 Then
            d.Elements("STATUS").Value = CInt(m_dir(0)) : d.Elements("ERR_MSG").Value = m_dir(1)
        Else
            If ID > 0 Then
                vfp_con = New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & m_dir(1))
                Dim str_err As String = "" : Dim str_mel As String
                vfp_con.Open()
                Try
                    ' With SET DELETED ON, the following queries skip rows marked deleted.
                    dcD = New OleDbCommand("SET DELETED ON", vfp_con)
                    dcD.ExecuteNonQuery()
                    dt1m1 = New DataTable()
                    str_mel = String.Format("SELECT key_kl,name FROM momcod WHERE key_m={0}", ID)
                    daD = New OleDbDataAdapter(str_mel, vfp_con) : daD.Fill(dt1m1)
                    d.Element("ID").Value = ID
                    ' If momcod has no row for ID, dt1m1(0) throws and the outer Catch keeps its
                    ' message.
                    d.Element("SN").Value = Trim(dt1m1(0)("key_kl"))
                    d.Element("NAME").Value = conv_geoTimes(dt1m1(0)("name"))

                    ' nsh1 is 1 when oper mod 10 equals 1 and -1 otherwise, so oper 21 adds a
                    ' line's amounts and oper 12 subtracts them; a line counts when the object is
                    ' either key_gm or key_mk.
                    str_mel = String.Format("SELECT date,SUM((tanxa_2-fasd*raod)*nsh1) tanxa1,SUM(tanxa*nsh1) tanxa FROM (SELECT a.date,IIF(INLIST(a.oper%10,1),01,-1) nsh1,b.Tanxa_2,b.fasd,b.raod,tanxa FROM synotec a INNER JOIN qseli b ON a.key_zd=b.key_zd WHERE a.key_gm={0} OR a.key_mk={0}) m1 GROUP BY date ORDER BY date", ID)
                    dt_t1 = New DataTable()
                    daD = New OleDbDataAdapter(str_mel, vfp_con) : daD.Fill(dt_t1)
                    Dim v_val As Decimal = 0
                    For Each dr As DataRow In dt_t1.Rows
                        Dim d_item As XElement = New XElement(c)
                        d.Element("SIA").Add(d_item)
                        Try
                            Dim dTime As Date = dr("date")
                            d_item.Elements("DATE").Value = dTime.ToString("dd.MM.yyyy")
                            d_item.Elements("TANXA1").Value = CDec(Math.Round(dr("tanxa1"), 2)).ToString("G", culture1)
                            d_item.Elements("TANXA").Value = CDec(Math.Round(dr("tanxa"), 2)).ToString("G", culture1)
                            ' The balance sums unrounded daily differences: tanxa1 100 and tanxa
                            ' 30 give 70, then 10 and 50 the next day give 30.
                            v_val += dr("tanxa1") - dr("tanxa")
                            d_item.Elements("VALI").Value = Math.Round(v_val, 2).ToString("G", culture1)
                        Catch
                            d_item.Elements("STATUS").Value = -1 : str_err = "შეცდომა ჩანაწერში" : b = True
                        End Try
                    Next : b = False
                Catch ex As Exception
                    str_err = ex.Message
                Finally
                    vfp_con.Close()
                End Try
                ' b stays True only when an exception reaches the outer Catch, because it is
                ' cleared after the loop.
                If b Then
                    d.Elements("STATUS").Value = -10 : d.Elements("ERR_MSG").Value = str_err
                Else
                    d.Elements("STATUS").Value = 10
                End If
            Else
                d.Elements("STATUS").Value = -11 : d.Elements("ERR_MSG").Value = "მიუთითე ობიექტის კოდი"
            End If
        End If
        Dim xml As XmlNode = XElement_to_xmlNode1(d)
        Return xml
    End Function
End Class
