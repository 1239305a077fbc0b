Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Xml
Imports System.Xml.Xsl

Imports System.Web.Configuration
Imports MySql.Data
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient
Imports System.Xml.Linq
Imports System.Environment
Imports System.Data.SqlClient
Imports System.Web

Partial Public Class MyData
    Inherits System.Web.Services.WebService

    ''' <summary>
    ''' Parses with the invariant culture and writes the number back out, so a value such as 12.5
    ''' goes into SQL with a dot; non-numeric text throws, and the surrounding handler catches it.
    ''' </summary>
    Private Function Num_txt(value As String) As String
        Return Double.Parse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    <WebMethod()>
    Public Function Save_Sacx(su As String, sp As String, data_in As XmlNode) As XmlNode
        ' This is the default reply; it is overwritten with status 1, a negative code, or
        ' get_dir's error text.
        Dim data_out As XElement = <rt_Objects>
                                       <Key_zd></Key_zd>
                                       <Status>0</Status>
                                       <Err_msg></Err_msg>
                                   </rt_Objects>

        Dim _r_out As XmlNode = Nothing
        ' get_dir returns "code|text": a negative code is passed back with the text as the
        ' message, otherwise the text is used as the data source path.
        Dim att() As String = get_dir(su, sp).Split("|")
        If CInt(att(0)) < 0 Then
            data_out...<Status>.Value = CInt(att(0))
            data_out...<Err_msg>.Value = att(1)
        Else
            Dim dT As New DataTable

#Region "Initialize database connection"

            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & att(1))
            vfp_con.Open()
            Try
                dcD = New OleDbCommand("SET NULL OFF", vfp_con) : dcD.ExecuteNonQuery()
                ' With SET DELETED OFF, rows marked deleted stay visible, so the max keys and
                ' stock sums below include them.
                dcD = New OleDbCommand("SET DELETED OFF", vfp_con) : dcD.ExecuteNonQuery()
#End Region
#Region "Exctract parametrs"
                dcD = New OleDbCommand("SELECT NVL(max(key_zd),0) key_zd FROM synotec", vfp_con) : Dim k1 As Integer = dcD.ExecuteScalar()
                dcD = New OleDbCommand("SELECT NVL(max(key_zd),0) key_zd FROM qseli", vfp_con) : Dim k2 As Integer = dcD.ExecuteScalar()
                ' key_chq0 is incremented again before each line is written, so with a max key_chq
                ' of 100 the first line gets 102.
                dcD = New OleDbCommand("SELECT NVL(max(key_chq),0) key_chq FROM qseli", vfp_con) : Dim key_chq0 As Integer = dcD.ExecuteScalar() + 1

                ' Takes the larger max across synotec and qseli, e.g. 40 and 42 gives key_zd 43.
                Dim key_zd As Integer = IIf(k1 < k2, k2, k1) + 1
                Dim sq As Integer = data_in("Cur_sq1").InnerText
                Dim curkl As Integer = data_in("Cur_kl1").InnerText
                Dim flg_sabit As Boolean = data_in("Flg_sabit").InnerText
                Dim Dt1 As Date = data_in("Date_bg").InnerText

                Dim dt_calc As New DataTable
                ' For each product in open lots (arq=0) of this point, raod is the remaining
                ' quantity. tanxa is the priced value and rd1 counts only priced rows, so
                ' tanxa/rd1 is an average price that ignores zero-priced rows.
                sql_txt = String.Format("SELECT key_p,sum(raod) as raod,SUM(IIF(prise1#0,1,0)*prise1*raod) as tanxa,SUM(IIF(prise1#0,1,0)*raod) as rd1 FROM sacx_br WHERE arq=0 AND key_sq={0} GROUP BY key_sq,key_p ORDER BY key_sq,key_p ", sq)


                ' Sorting dv2 on key_p lets Find locate an ingredient's stock row by key.
                daD = New OleDbDataAdapter(sql_txt, vfp_con) : daD.Fill(dt_calc) : Dim dv2 As DataView = dt_calc.DefaultView : dv2.Sort = "key_p"

                ' Flattens recipes to two levels per portion: pr_kt1=2 ingredients give raod/porc,
                ' and pr_kt1=3 ingredients are expanded through their own recipe. Example: 2 per 4
                ' portions of an intermediate that uses 3 per 1 portion gives 2*3/(4*1)=1.5; the
                ' two paths are summed per key_p and key_nd.
                sql_txt = "SELECT key_p,key_nd,Cast(sum(raod) As DOUBLE) raod FROM " _
                        & "(SELECT key_p,key_nd,raod FROM " _
                        & "(SELECT a.key_p,a.key_nd,a.raod/a.porc raod FROM pr_rc_sac a " _
                        & "INNER JOIN produqti b ON a.key_nd=b.key_p WHERE b.pr_kt1=2) r " _
                        & "UNION ALL " _
                        & "SELECT key_p,key_nd,raod FROM " _
                        & "(SELECT a.key_p,c.key_nd,a.raod*c.raod/(a.porc*c.porc) raod FROM " _
                        & "(pr_rc_sac a INNER JOIN pr_rc_sac c ON a.key_nd=c.key_p) " _
                        & "INNER JOIN produqti b ON a.key_nd=b.key_p WHERE b.pr_kt1=3) x ) y " _
                        & "GROUP BY key_p,key_nd " _
                        & "ORDER BY key_p,key_nd"
                daD = New OleDbDataAdapter(sql_txt, vfp_con) : daD.Fill(dT)
#End Region

                ' Every insert below uses dbTran, so the header, stock movements and sale lines
                ' commit or roll back together.
                Dim dbTran As OleDbTransaction = vfp_con.BeginTransaction()
                Try

#Region "Update SYNOTEC"

                    sql_txt = String.Format("INSERT INTO synotec (key_zd,key_gm,key_mk,date,time,oper,key_mn,key_md) VALUES ({0},{1},{2},{3},{4},{5},{6},{7})", key_zd _
                                                                           , sq _
                                                                           , curkl _
                                                                           , f_Date(Dt1, False) _
                                                                           , f_Date(Dt1, True) _
                                                                           , Num_txt(data_in("Op_type").InnerText) _
                                                                           , Num_txt(data_in("Car_id").InnerText) _
                                                                           , Num_txt(data_in("Driver_id").InnerText))
                    dcD = New OleDbCommand(sql_txt, vfp_con, dbTran) : dcD.ExecuteNonQuery()
                    Dim obj_obr_goods As XmlNode
#End Region

#Region "Update QSELI"
                    For Each obj_obr_goods In data_in("SV_Goods")
                        Dim raodx As Double = obj_obr_goods("Raod").InnerText
                        ' Items with zero or negative Raod are skipped and use no key_chq.
                        If raodx > 0 Then
                            key_chq0 += 1
                            Dim dv1 As DataView
                            Dim prisex As Double = 0
                            Dim key_nd As Integer = 0
                            Dim raodx1 As Double = 0
                            Dim prisex1 As Double = 0
                            Dim raodx11 As Double = 0
                            Dim kch_z1 As Integer = -1
                            ' A product with no recipe rows writes no movements and gets cost 0.
                            dv1 = New DataView(dT, "key_p=" & Num_txt(obj_obr_goods("Key_p").InnerText), "key_p", DataViewRowState.CurrentRows)
                            For Each rw_rd As DataRowView In dv1
                                key_nd = rw_rd("key_nd")
                                ' raodx1 is the ingredient quantity needed for the sold amount.
                                raodx1 = rw_rd("raod") * raodx
                                kch_z1 = dv2.Find(rw_rd("key_nd"))
                                If kch_z1 >= 0 Then
                                    prisex1 = 0
                                    If dv2(kch_z1)("rd1") > 0 Then prisex1 = dv2(kch_z1)("tanxa") / dv2(kch_z1)("rd1")
                                    ' Stock is reduced in memory, so later items in the same
                                    ' request see the remaining quantity.
                                    raodx11 = dv2(kch_z1)("raod") : dv2(kch_z1)("raod") -= raodx1
                                    ' If nothing remains, the ingredient is costed at 0.
                                    If raodx11 <= 0 Then prisex1 = 0
                                Else
                                    prisex1 = 0
                                    raodx11 = 0
                                End If
                                ' Splits a partial shortage. With price 10, 3 remaining and 5
                                ' needed, it writes -3 at 10 (cost 30) and then -2 at price 0.
                                If raodx11 < raodx1 And raodx11 > 0 Then
                                    dcD = New OleDbCommand(String.Format(Globalization.CultureInfo.InvariantCulture, "INSERT INTO sacx_br (key_chq,key_sq,date,key_p,prise1,raod,arq) VALUES ({0},{1},{2},{3},{4},{5},0)", key_chq0, sq, f_Date(Dt1, True), key_nd, prisex1, -raodx11), vfp_con, dbTran) : dcD.ExecuteNonQuery()
                                    prisex += prisex1 * raodx11 : raodx1 -= raodx11 : prisex1 = 0
                                End If
                                dcD = New OleDbCommand(String.Format(Globalization.CultureInfo.InvariantCulture, "INSERT INTO sacx_br (key_chq,key_sq,date,key_p,prise1,raod,arq) VALUES ({0},{1},{2},{3},{4},{5},0)", key_chq0, sq, f_Date(Dt1, True), key_nd, prisex1, -raodx1), vfp_con, dbTran) : dcD.ExecuteNonQuery()
                                prisex += prisex1 * raodx1
                            Next
                            ' Turns the total cost into a unit cost, e.g. 30 over 2 sold gives 15.
                            prisex /= raodx

                            ' prise1 is the computed unit cost, while prise2 and tanxa_2 come from
                            ' the input as sent.
                            sql_txt = String.Format(Globalization.CultureInfo.InvariantCulture, "INSERT INTO qseli (key_chq,key_zd,key_p,prise1,prise2,raod,tanxa_2,time,key_srv) VALUES ({0},{1},{2},{3},{4},{5},{6},{7},-1)", key_chq0, key_zd _
                                                                                           , Num_txt(obj_obr_goods("Key_p").InnerText) _
                                                                                           , prisex _
                                                                                           , Num_txt(obj_obr_goods("Price2").InnerText) _
                                                                                           , raodx _
                                                                                           , Num_txt(obj_obr_goods("Tanxa").InnerText) _
                                                                                           , f_Date(Dt1, True))
                            dcD = New OleDbCommand(sql_txt, vfp_con, dbTran) : dcD.ExecuteNonQuery()

                        End If
                    Next

                    ' The key and status 1 are set only after the commit succeeds.
                    dbTran.Commit()

                    data_out...<Key_zd>.Value = key_zd
                    data_out...<Status>.Value = 1

#End Region
                Catch ex As Exception
                    ' Err_msg receives the code -11 as text, not the exception message.
                    data_out...<Key_zd>.Value = 0 : data_out...<Status>.Value = -11 : data_out...<Err_msg>.Value = data_out...<Status>.Value
                    Trace.WriteLine(ex.Message + vbCrLf + ex.StackTrace)
#Region "Rollback"
                    ' A failing rollback is swallowed so the reply is still returned.
                    Try : dbTran.Rollback() : Catch : End Try

#End Region
                End Try

            Catch ex As Exception
                ' Status -12 covers failures before the transaction: the SET commands, the key and
                ' stock queries, and the input conversions.
                data_out...<Key_zd>.Value = 0 : data_out...<Status>.Value = -12 : data_out...<Err_msg>.Value = data_out...<Status>.Value
            Finally
                ' The connection is closed on success and on every caught failure.
                vfp_con.Close()
            End Try

        End If
        ' Converts the reply to an XmlNode for the web method's return type.
        _r_out = XElement_to_xmlNode1(data_out)
        Save_Sacx = _r_out
    End Function
End Class
