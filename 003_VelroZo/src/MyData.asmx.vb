' Exposes a SOAP web service that runs caller-supplied SQL and returns the results or status. Each
' method first resolves the caller's credentials through get_dir, or through get_loc_dir for local
' and 192.168.* addresses. Both return a "code|value" string: a negative code carries an error
' message, and otherwise the value is the folder of a FoxPro database opened through the VFPOLEDB
' provider. Get_My_SQL instead queries a MySQL server configured in appSettings. Results are
' wrapped in an rt_Objects element with Status and Err_msg children, and XElement_to_xmlNode1
' turns it into an XmlNode.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Data.OleDb
Imports IniReader.Org.Mentalis.Files
Imports System.Web.Services.Description
Imports System.Net.Mail
Imports System.Math
Imports System.Globalization
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports VelroZo.RsGe

<System.Web.Services.WebService(Namespace:="http://tempuri.org/")> _
<System.Web.Services.WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)> _
<ToolboxItem(False)> _
Partial Public Class MyData
    Inherits System.Web.Services.WebService
    Dim ini As IniReader.Org.Mentalis.Files.IniReader
    ''' <summary>
    ''' Shared connection field. Each FoxPro method puts a new connection here, opens it and closes
    ''' it in its own Finally before returning.
    ''' </summary>
    Dim vfp_mcon, vfp_con As OleDbConnection
    ''' <summary>
    ''' Adapter and command fields below are reassigned by whichever method runs; nothing carries
    ''' over between calls.
    ''' </summary>
    Dim daD As OleDbDataAdapter
    Dim dcD As OleDbCommand
    ''' <summary>
    ''' Only Save_Inv builds statements into this field; the other methods take a parameter of the
    ''' same name that hides it.
    ''' </summary>
    Dim sql_txt As String
    ''' <summary>
    ''' Returned as is by Get_locU.
    ''' </summary>
    Dim us_dir1 As String

    ''' <summary>
    ''' Runs Sql_txt against MySQL and returns one Object element per row, with a child per column
    ''' plus a Status child. The top Status stays 0 on success. It becomes -10 if any row failed to
    ''' convert, -12 if the query failed and -13 if the connection could not be built, and the
    ''' failing paths also fill Err_msg.
    ''' </summary>
    <WebMethod()> _
    Public Function Get_My_SQL(ByVal su As String, ByVal sp As String, ByVal Sql_txt As String) As XmlNode
        Dim dateFormat = "dd.MM.yyyy HH:mm:ss"

        Dim ns As XNamespace = ""
        Dim objectName As XName = ns.GetName("Object")
        Dim statusName As XName = ns.GetName("Status")
        Dim rt_objectsName As XName = ns.GetName("rt_Objects")
        Dim err_msgName As XName = ns.GetName("Err_msg")
        Dim objectsName As XName = ns.GetName("Objects")
        Dim rt_xmlNode As XmlNode
        rt_xmlNode = Nothing
        Dim FirstNode As XElement
        ' Template for one row: a Status child first, then one empty child per result column,
        ' added after the fill.
        FirstNode = New XElement(objectName)
        FirstNode.Add(New XElement(statusName, ""))
        Dim KeyNode As XElement
        ' KeyNode and FirstNode are the same element, so the column children added below extend
        ' the template itself.
        KeyNode = FirstNode
        Dim rtNode As XElement
        rtNode = New XElement(rt_objectsName)
        rtNode.Add(New XElement(statusName, "0"))
        rtNode.Add(New XElement(err_msgName, ""))
        rtNode.Add(New XElement(objectsName, ""))
        Dim rt As XElement
        rt = rtNode

        ' A negative code from get_dir stops before any database work, returning that code and its
        ' message.
        Dim dir_r() As String = get_dir(su, sp).Split("|")
        If CInt(dir_r(0)) < 0 Then
            rt.Elements("Status").Value = dir_r(0)
            rt.Elements("Err_msg").Value = dir_r(1)
            Return XElement_to_xmlNode1(rt)
        End If

        Dim myHost As String = ConfigurationManager.AppSettings("MySqlHost")
        Dim myPort As Integer = CInt(ConfigurationManager.AppSettings("MySqlPort"))
        Dim myUser As String = ConfigurationManager.AppSettings("MySqlUser")
        Dim myPass As String = ConfigurationManager.AppSettings("MySqlPassword")
        Dim myDb As String = ConfigurationManager.AppSettings("MySqlDb")

        Dim dt As New DataTable
        Try
            Dim connectionString As String
            ' Pooling is off, so each call opens a fresh physical connection that Close in the
            ' Finally fully releases.
            connectionString = String.Format("server={0};Port={1};user id={2}; password={3}; database={4}; pooling=false", myHost, myPort, myUser, myPass, myDb)
            Dim mConnection As New MySqlConnection(connectionString)
            Try
                Dim mcomd As MySqlDataAdapter = New MySqlDataAdapter(Sql_txt, mConnection)
                mcomd.Fill(dt)
                Dim colCount = dt.Columns.Count - 1
                ' colCount is the last index, so the array holds exactly one name per column; a
                ' result with no columns gives an empty array.
                Dim colIndex(colCount) As String
                Dim i As Integer

                i = 0
                For Each column As DataColumn In dt.Columns
                    KeyNode.Add(New XElement(column.ColumnName))
                    colIndex(i) = column.ColumnName
                    i = i + 1
                Next

                'Filling Rows

                For Each row As DataRow In dt.Rows
                    Dim myObject As XElement
                    ' The XElement copy constructor clones the template, giving each row its own
                    ' element with all column children present.
                    myObject = New XElement(KeyNode)

                    rt.Element(objectsName).Add(myObject)

                    Try
                        For i = 0 To colCount
                            ' Values are formatted by runtime type. A DateTime of 5 March 2021
                            ' 14:07:09 becomes "05.03.2021 14:07:09", strings are trimmed, and
                            ' Decimal and Double use "G" with culture1. Anything else, including
                            ' DBNull, uses ToString, which gives an empty string for DBNull.
                            If TypeOf (row(colIndex(i))) Is DateTime Then
                                Dim datedtd As Date = row(colIndex(i))
                                myObject.Elements(colIndex(i)).Value = datedtd.ToString(dateFormat)
                            ElseIf TypeOf (row(colIndex(i))) Is String Then
                                myObject.Elements(colIndex(i)).Value = Trim(CType(row(colIndex(i)), String))
                            ElseIf TypeOf (row(colIndex(i))) Is Decimal Then
                                Dim dmlvd As Decimal = row(colIndex(i))
                                myObject.Elements(colIndex(i)).Value = dmlvd.ToString("G", culture1)
                            ElseIf TypeOf (row(colIndex(i))) Is Double Then
                                Dim dblvd As Double = row(colIndex(i))
                                myObject.Elements(colIndex(i)).Value = dblvd.ToString("G", culture1)
                            Else
                                myObject.Elements(colIndex(i)).Value = row(colIndex(i)).ToString
                            End If
                        Next
                        myObject.Elements("Status").Value = CType(1, String)
                    Catch ex As Exception
                        ' A conversion error marks only this row -1 and flags the whole result
                        ' -10; the loop then moves on to the next row.
                        myObject.Elements("Status").Value = CType(-1, String)
                        rt.Elements("Status").Value = CType(-10, String)
                    End Try
                Next
            Catch ex As Exception
                rt.Elements("Status").Value = CType(-12, String)
                rt.Elements("Err_msg").Value = CType(ex.Message, String)
            Finally
                mConnection.Close()
            End Try
        Catch ex As Exception
            rt.Elements("Status").Value = CType(-13, String)
            rt.Elements("Err_msg").Value = CType(ex.Message, String)
        End Try

        rt_xmlNode = XElement_to_xmlNode1(rt)
        Return rt_xmlNode
    End Function

    ''' <summary>
    ''' Records a change of an inventory item's location and then updates its name and group. It
    ''' returns an empty string on success, otherwise an error text.
    ''' </summary>
    <WebMethod()> _
    Public Function Save_Inv(ByVal su As String, ByVal sp As String, ByVal inv_id As Integer, ByVal inv_gr As Integer, ByVal inv_nom As String, ByVal key_m As Integer) As String

        Dim dir_r = get_dir(su, sp)
        Dim dm As String = ""
        Dim dr_arr() As String = dir_r.Split("|")
        If CInt(dr_arr(0)) < 0 Then
            dm = dr_arr(1)
        Else
            Dim dt As New DataTable
            ' Open sits outside the Try, so a failure to open is thrown out of the web method
            ' rather than returned as text.
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & dr_arr(1))
            vfp_con.Open()
            Dim vfp_trans As OleDbTransaction = Nothing

            Try
                ' Switches FoxPro null handling off for this session before the INSERT below,
                ' which leaves several inv_baza columns unnamed.
                Dim nullCmd As OleDbCommand = New OleDbCommand("SET NULL OFF", vfp_con)
                nullCmd.ExecuteNonQuery()


                ' Finds the item's current holder. Each movement row adds +1 to its key_mk and -1
                ' to its key_gm. For rows (gm 0, mk 5) and (gm 5, mk 7) the sums are 0 for -1, 5
                ' for 0 and 7 for +1, so only key 7 survives the rd1=1 filter.
                sql_txt = String.Format("SELECT * FROM (SELECT key_m,key_i,SUM(rd1) rd1 FROM(SELECT key_mk key_m,key_i,1 rd1 FROM inv_baza WHERE key_i={0} UNION ALL SELECT key_gm key_m,key_i,-1 rd1 FROM inv_baza WHERE key_i={0}) a GROUP BY key_m,key_i ORDER BY key_m,key_i) a WHERE rd1=1", inv_id)
                daD = New OleDbDataAdapter(sql_txt, vfp_con)

                Dim dtl As New DataTable
                daD.Fill(dtl)

                ' Exactly one current holder is required; zero or several rows return the fixed
                ' not-found message without writing anything.
                If dtl.Rows.Count = 1 Then
                    vfp_trans = vfp_con.BeginTransaction()

                    ' Only when the holder differs from key_m is a movement written. Every
                    ' existing row for the item gets key_sh=1, then a new row from the old holder
                    ' to key_m is inserted with key_sh 0.
                    If dtl(0)("key_m") <> key_m Then
                        sql_txt = String.Format("UPDATE inv_baza SET key_sh=1 WHERE key_i={0}", inv_id)
                        dcD = New OleDbCommand(sql_txt, vfp_con, vfp_trans)
                        dcD.ExecuteNonQuery()

                        sql_txt = String.Format("INSERT INTO inv_baza (key_i,key_gm,key_mk,date,key_sh,key_zt,upd_vl) VALUES ({0},{1},{2},{3},{4},{5},1)", inv_id, dtl(0)("key_m"), key_m, f_Date(Date.Now, False), 0, 1)
                        dcD = New OleDbCommand(sql_txt, vfp_con, vfp_trans)
                        dcD.ExecuteNonQuery()
                    End If

                    ' inv_nom goes in as a positional OLE DB parameter through the "?" marker,
                    ' while the ids are formatted straight into the text.
                    sql_txt = String.Format("UPDATE inv_sia SET inv_nom=?,key_gr={1},upd_vl=upd_vl+1 WHERE key_i={0}", inv_id, inv_gr)
                    dcD = New OleDbCommand(sql_txt, vfp_con, vfp_trans)
                    dcD.Parameters.AddWithValue("inv_nom", inv_nom)
                    dcD.ExecuteNonQuery()
                    ' The name and group update, plus any movement above, commit together as one
                    ' transaction.
                    vfp_trans.Commit()
                Else
                    dm = "ჩანაწერი ვერ მოინახა"
                End If
            Catch ex As Exception
                dm = ex.Message
            Finally
                Try
                    ' Runs on every path. After a Commit, or when no transaction was begun,
                    ' Rollback throws and the empty Catch swallows it, so only an uncommitted
                    ' transaction is undone.
                    vfp_trans.Rollback()
                Catch
                End Try
                vfp_con.Close()
            End Try

        End If
        Return dm
    End Function


    ''' <summary>
    ''' Executes one statement against the caller's FoxPro database without a transaction. Status
    ''' stays 1 on success, becomes the get_dir code on a credential error, or -12 with the provider
    ''' message if execution fails.
    ''' </summary>
    <WebMethod()> _
    Public Function Update_SQL2(ByVal su As String, ByVal sp As String, ByVal sql_txt As String) As XmlNode
        Dim dir_r = get_dir(su, sp)
        Dim rt_xmlNode As XmlNode
        rt_xmlNode = Nothing

        Dim ns As XNamespace = ""
        Dim rt_objectsName As XName = ns.GetName("rt_Objects")
        Dim statusName As XName = ns.GetName("Status")
        Dim err_msgName As XName = ns.GetName("Err_msg")

        Dim rtNode As XElement
        rtNode = New XElement(rt_objectsName)
        rtNode.Add(New XElement(statusName, "1"))
        rtNode.Add(New XElement(err_msgName, ""))

        Dim rt As XElement
        rt = rtNode
        Dim dr_arr() As String = dir_r.Split("|")

        If CInt(dr_arr(0)) < 0 Then
            ' The negative integer code is converted to text when assigned to the element value.
            rt.Elements("Status").Value = CInt(dr_arr(0))
            rt.Elements("Err_msg").Value = CType(dr_arr(1), String)
        Else
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & dr_arr(1))
            vfp_con.Open()

            Try
                dcD = New OleDbCommand(sql_txt, vfp_con)
                dcD.ExecuteNonQuery()
            Catch ex As Exception
                rt.Elements("Status").Value = CType(-12, String)
                rt.Elements("Err_msg").Value = CType("შეცდომა მონაცემის განახლებისას: " & ex.Message, String)
            Finally
                vfp_con.Close()
            End Try
        End If

        rt_xmlNode = XElement_to_xmlNode1(rt)
        Return rt_xmlNode

    End Function


    ''' <summary>
    ''' Same contract as Update_SQL2, but the statement runs inside a transaction that is rolled
    ''' back when execution fails.
    ''' </summary>
    <WebMethod()> _
    Public Function Update_SQL(ByVal su As String, ByVal sp As String, ByVal sql_txt As String) As XmlNode
        Dim dir_r = get_dir(su, sp)
        Dim rt_xmlNode As XmlNode
        rt_xmlNode = Nothing

        Dim ns As XNamespace = ""
        Dim rt_objectsName As XName = ns.GetName("rt_Objects")
        Dim statusName As XName = ns.GetName("Status")
        Dim err_msgName As XName = ns.GetName("Err_msg")

        Dim rtNode As XElement
        rtNode = New XElement(rt_objectsName)
        rtNode.Add(New XElement(statusName, "1"))
        rtNode.Add(New XElement(err_msgName, ""))

        Dim rt As XElement
        rt = rtNode
        Dim dr_arr() As String = dir_r.Split("|")

        If CInt(dr_arr(0)) < 0 Then
            rt.Elements("Status").Value = CInt(dr_arr(0))
            rt.Elements("Err_msg").Value = CType(dr_arr(1), String)
        Else
            Dim vfp_trans As OleDbTransaction = Nothing

            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & dr_arr(1))
            vfp_con.Open()

            Try
                vfp_trans = vfp_con.BeginTransaction()
                dcD = New OleDbCommand(sql_txt, vfp_con, vfp_trans)
                dcD.ExecuteNonQuery()
                vfp_trans.Commit()
            Catch ex As Exception
                Try
                    ' vfp_trans is Nothing if BeginTransaction itself failed; the inner empty
                    ' Catch absorbs that case too.
                    vfp_trans.Rollback()
                Catch
                End Try
                rt.Elements("Status").Value = CType(-12, String)
                rt.Elements("Err_msg").Value = CType("შეცდომა მონაცემის განახლებისას: " & ex.Message, String)
            Finally
                vfp_con.Close()
            End Try
        End If

        rt_xmlNode = XElement_to_xmlNode1(rt)
        Return rt_xmlNode

    End Function

    ''' <summary>
    ''' Returns us_dir1 only for the trimmed key "mydir", and "---" for any other value.
    ''' </summary>
    <WebMethod()> _
    Public Function Get_locU(ByVal su As String) As String

        If su.Trim = "mydir" Then
            Get_locU = us_dir1
        Else
            Get_locU = "---"
        End If
    End Function

    ''' <summary>
    ''' Executes a semicolon-separated batch in one transaction. It returns Nothing when credentials
    ''' fail or the text is blank, an empty string on success, and otherwise the error message.
    ''' </summary>
    <WebMethod()> _
    Public Function Save_loc_sql(ByVal su As String, ByVal sp As String, ByVal Sql_txt As String) As String
        Dim err_msg As String = ""
        Dim ip = Context.Request.ServerVariables("remote_addr")

        Dim dr_arr() As String
        ' Loopback addresses and any 192.168.* address resolve through get_loc_dir; every other
        ' client goes through get_dir.
        If ip = "::1" Or Left(ip, 8) = "192.168." Or ip = "127.0.0.1" Then
            dr_arr = get_loc_dir(su, sp).Split("|")
        Else
            dr_arr = get_dir(su, sp).Split("|")
        End If


        If CInt(dr_arr(0)) < 0 Then
            Return Nothing
        End If
        Dim dp1 As Boolean = IIf(Sql_txt.Trim.Length > 0, True, False)

        Dim dm As String = ""
        If dp1 Then
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & dr_arr(1))
            vfp_con.Open()
            Dim sql_parts() As String = Sql_txt.Split(";")
            Dim vfp_trans As OleDbTransaction = Nothing

            Try
                vfp_trans = vfp_con.BeginTransaction()
                ' The null setting is issued inside the same transaction so it applies to every
                ' part of the batch that follows.
                dcD = New OleDbCommand("SET NULL OFF", vfp_con, vfp_trans)
                dcD.ExecuteNonQuery()
                ' Each part runs in order, and the first failure jumps to the Catch, so earlier
                ' parts are rolled back along with it.
                For Each sql_t As String In sql_parts
                    dcD = New OleDbCommand(sql_t, vfp_con, vfp_trans)
                    dcD.ExecuteNonQuery()
                Next
                vfp_trans.Commit()
            Catch ex As Exception
                Try
                    vfp_trans.Rollback()
                    err_msg = ex.Message
                Catch ex2 As Exception
                    ' If the rollback also fails, both messages are returned, separated by a line
                    ' break.
                    err_msg = ex.Message & vbCrLf & ex2.Message
                End Try
            Finally
                vfp_con.Close()
            End Try
        Else

            Return Nothing
        End If
        Return err_msg

    End Function


    ''' <summary>
    ''' Runs each semicolon-separated query and returns all results in one DataSet named "tables".
    ''' It returns Nothing for a credential error, blank text or any failure.
    ''' </summary>
    <WebMethod()> _
    Public Function Get_loc_DS(ByVal su As String, ByVal sp As String, ByVal Sql_txt As String) As DataSet
        Dim ds1 As DataSet

        Dim ns As XNamespace = ""
        Dim objectName As XName = ns.GetName("Object")
        Dim statusName As XName = ns.GetName("Status")
        Dim rt_objectsName As XName = ns.GetName("rt_Objects")
        Dim rt_xmlNode As XmlNode
        rt_xmlNode = Nothing
        Dim FirstNode As XElement
        FirstNode = New XElement(objectName)
        FirstNode.Add(New XElement(statusName, ""))
        Dim KeyNode As XElement
        KeyNode = FirstNode
        Dim rtNode As XElement
        rtNode = New XElement(rt_objectsName)
        rtNode.Add("")
        Dim rt As XElement
        rt = rtNode

        Dim ip = Context.Request.ServerVariables("remote_addr")

        Dim dr_arr() As String
        If ip = "::1" Or Left(ip, 8) = "192.168." Or ip = "127.0.0.1" Then
            dr_arr = get_loc_dir(su, sp).Split("|")
        Else
            dr_arr = get_dir(su, sp).Split("|")
        End If


        If CInt(dr_arr(0)) < 0 Then
            Return Nothing
        End If
        Dim dp1 As Boolean = IIf(Sql_txt.Trim.Length > 0, True, False)

        Dim dm As String = ""
        If dp1 Then
            vfp_con = New OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & dr_arr(1))
            vfp_con.Open()


            Try
                ds1 = New DataSet("tables")
                ' Hides records marked deleted in the FoxPro tables from every query that follows.
                dcD = New OleDbCommand("SET DELETED ON", vfp_con)
                dcD.ExecuteNonQuery()

                Dim sql_t() As String = Sql_txt.Split(";")
                For Each sql_it As String In sql_t
                    daD = New OleDbDataAdapter(sql_it, vfp_con)
                    ' Table names follow the number already filled: three queries give Table,
                    ' Table1 and Table2. A statement that yields no table adds none, so later
                    ' names shift down.
                    daD.Fill(ds1, IIf(ds1.Tables.Count = 0, "Table", "Table" & ds1.Tables.Count))
                Next
                ' Returning inside the Try still runs the Finally, so the connection is closed
                ' before the DataSet reaches the caller.
                Return ds1
            Catch ex As Exception
                Return Nothing
            Finally
                vfp_con.Close()

            End Try
        Else

            Return Nothing
        End If
        Return ds1

    End Function

    <WebMethod(Description:="თქვენი IP მისამართი")> _
    Public Function echo() As String
        ' Reads the client address from the REMOTE_ADDR server variable.
        echo = Context.Request.ServerVariables("remote_addr")
    End Function
    <WebMethod(Description:="თქვენი IP მისამართი")> _
    Public Function GetIpAddress() As String
        ' Returns the same client address through UserHostAddress on the current request context.
        GetIpAddress = HttpContext.Current.Request.UserHostAddress
    End Function

End Class
