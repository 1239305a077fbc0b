' Stand-in for the finance ministry's NtosService SOAP service (NtosService.asmx, namespace
' http://tempuri.org/), with only the operations RSfaq calls through mofGE.NtosService. Own code,
' written from the callers. Invoices, their goods lines and waybill numbers live in SQLite
' (Store.vb); service users and taxpayers come from App_Data/data.xml. A wrong user or password
' gets False (or -1, "" or no table). Callers send user_id but are known by su/sp alone.
' Invoice status: 0 saved, 1 sent, 4 correction saved, 5 correction sent, -1 deleted. Goods and
' waybill numbers change only while the invoice is saved (0 or 4), and only by its seller.
Imports System.Runtime.InteropServices
Imports System.Web.Services

<WebService(Namespace:="http://tempuri.org/")>
<WebServiceBinding(Name:="NtosServiceSoap", ConformsTo:=WsiProfiles.None)>
Public Class NtosService
    Inherits WebService

    Private Const Series As String = "ეა"

    ''' <summary>The invoice, if the user's taxpayer is its seller (or, when reading, its buyer).</summary>
    Private Shared Function Invoice(u As SvcUser, id As Integer, Optional reading As Boolean = False, Optional editable As Boolean = False) As Dictionary(Of String, Object)
        If u Is Nothing Then Return Nothing
        Dim r = Row("SELECT * FROM invoice WHERE id=?", id)
        If r Is Nothing Then Return Nothing
        Dim mine = CInt(r("seller_un_id")) = u.UnId
        If Not mine AndAlso Not (reading AndAlso CInt(r("buyer_un_id")) = u.UnId AndAlso CInt(r("status")) <> -1) Then Return Nothing
        If editable AndAlso Not (mine AndAlso {0, 4}.Contains(CInt(r("status")))) Then Return Nothing
        Return r
    End Function

    ''' <summary>user_id: the service user's id, sent with every later call; sua: its taxpayer's un_id.</summary>
    <WebMethod()>
    Public Function chek(su As String, sp As String, ByRef user_id As Integer, <Out()> ByRef sua As Integer) As Boolean
        Dim u = FindUser(su, sp)
        user_id = If(u Is Nothing, 0, u.UserId)
        sua = If(u Is Nothing, 0, u.UnId)
        Return u IsNot Nothing
    End Function

    ''' <summary>The taxpayer's un_id and name; -1 and "" when unknown or refused.</summary>
    <WebMethod()>
    Public Function get_un_id_from_tin(user_id As Integer, tin As String, su As String, sp As String, <Out()> ByRef name As String) As Integer
        Dim t = If(FindUser(su, sp) Is Nothing, Nothing, TaxpayerByTin(tin))
        name = If(t Is Nothing, "", t.Name)
        Return If(t Is Nothing, -1, t.UnId)
    End Function

    <WebMethod()>
    Public Function get_org_name_from_un_id(user_id As Integer, un_id As Integer, su As String, sp As String) As String
        Dim t = If(FindUser(su, sp) Is Nothing, Nothing, TaxpayerByUnId(un_id))
        Return If(t Is Nothing, "", t.Name)
    End Function

    ''' <summary>
    ''' invois_id 0 creates a saved invoice (status 0, series and number given) and returns its id;
    ''' another id updates that saved invoice. The seller must be the user's taxpayer, the buyer
    ''' another known taxpayer.
    ''' </summary>
    <WebMethod()>
    Public Function save_invoice(user_id As Integer, ByRef invois_id As Integer, operation_date As Date, seller_un_id As Integer, buyer_un_id As Integer, overhead_no As String, overhead_dt As Date, b_s_user_id As Integer, su As String, sp As String) As Boolean
        Dim u = FindUser(su, sp)
        If u Is Nothing OrElse seller_un_id <> u.UnId OrElse buyer_un_id = seller_un_id OrElse TaxpayerByUnId(buyer_un_id) Is Nothing Then Return False
        SyncLock Gate
            Dim v As Object() = {D(operation_date), buyer_un_id, If(overhead_no, ""), D(overhead_dt), b_s_user_id}
            If invois_id = 0 Then
                invois_id = CInt(Exec("INSERT INTO invoice (operation_dt,buyer_un_id,overhead_no,overhead_dt,b_s_user_id,seller_un_id,status,f_series,reg_dt,user_id,seq_num_s,seq_num_b) VALUES (?,?,?,?,?,?,0,?,?,?,'','')",
                                      v.Concat({CObj(u.UnId), Series, D(Date.Now), u.UserId}).ToArray))
                Exec("UPDATE invoice SET f_number=? WHERE id=?", 1000000 + invois_id, invois_id)
                Return True
            End If
            If Invoice(u, invois_id, editable:=True) Is Nothing Then Return False
            Exec("UPDATE invoice SET operation_dt=?,buyer_un_id=?,overhead_no=?,overhead_dt=?,b_s_user_id=? WHERE id=?", v.Concat({CObj(invois_id)}).ToArray)
            Return True
        End SyncLock
    End Function

    ''' <summary>The invoice's header; k_id is the corrected invoice's id for a correction, else 0.</summary>
    <WebMethod()>
    Public Function get_invoice(user_id As Integer, invois_id As Integer, su As String, sp As String, <Out()> ByRef f_series As String, <Out()> ByRef f_number As Integer, <Out()> ByRef operation_dt As Date, <Out()> ByRef reg_dt As Date, <Out()> ByRef seller_un_id As Integer, <Out()> ByRef buyer_un_id As Integer, <Out()> ByRef overhead_no As String, <Out()> ByRef overhead_dt As Date, <Out()> ByRef status As Integer, <Out()> ByRef seq_num_s As String, <Out()> ByRef seq_num_b As String, <Out()> ByRef k_id As Integer, <Out()> ByRef r_un_id As Integer, <Out()> ByRef k_type As Integer, <Out()> ByRef b_s_user_id As Integer, <Out()> ByRef dec_status As Integer) As Boolean
        Dim r = Invoice(FindUser(su, sp), invois_id, reading:=True)
        Dim n = Function(c As String) If(r Is Nothing OrElse r(c) Is Nothing, 0, CInt(r(c)))
        Dim s = Function(c As String) If(r Is Nothing OrElse r(c) Is Nothing, "", CStr(r(c)))
        f_series = s("f_series") : f_number = n("f_number") : overhead_no = s("overhead_no")
        operation_dt = ToDate(s("operation_dt")) : reg_dt = ToDate(s("reg_dt")) : overhead_dt = ToDate(s("overhead_dt"))
        seller_un_id = n("seller_un_id") : buyer_un_id = n("buyer_un_id") : status = n("status")
        seq_num_s = s("seq_num_s") : seq_num_b = s("seq_num_b") : k_id = n("k_id") : r_un_id = n("r_un_id")
        k_type = n("k_type") : b_s_user_id = n("b_s_user_id") : dec_status = n("dec_status")
        Return r IsNot Nothing
    End Function

    ''' <summary>
    ''' Starts a correction (status 4, k_type as given) of a sent invoice that has none yet,
    ''' copying its goods and waybill numbers; k_id is the correction's id.
    ''' </summary>
    <WebMethod()>
    Public Function k_invoice(user_id As Integer, inv_id As Integer, k_type As Integer, su As String, sp As String, <Out()> ByRef k_id As Integer) As Boolean
        k_id = 0
        Dim u = FindUser(su, sp)
        SyncLock Gate
            Dim r = Invoice(u, inv_id)
            If r Is Nothing OrElse Not {1, 5}.Contains(CInt(r("status"))) OrElse Correction(inv_id) > 0 Then Return False
            k_id = CInt(Exec("INSERT INTO invoice (f_series,operation_dt,reg_dt,seller_un_id,buyer_un_id,overhead_no,overhead_dt,status,seq_num_s,seq_num_b,k_id,k_type,b_s_user_id,user_id) " &
                             "SELECT f_series,operation_dt,?,seller_un_id,buyer_un_id,overhead_no,overhead_dt,4,'','',id,?,b_s_user_id,? FROM invoice WHERE id=?",
                             D(Date.Now), k_type, u.UserId, inv_id))
            Exec("UPDATE invoice SET f_number=? WHERE id=?", 1000000 + k_id, k_id)
            Exec("INSERT INTO invoice_desc (inv_id,goods,g_unit,g_number,full_amount,drg_amount,aqcizi_amount,akciz_id) SELECT ?,goods,g_unit,g_number,full_amount,drg_amount,aqcizi_amount,akciz_id FROM invoice_desc WHERE inv_id=? ORDER BY id", k_id, inv_id)
            Exec("INSERT INTO invoice_inv_nos (inv_id,overhead_no,overhead_dt) SELECT ?,overhead_no,overhead_dt FROM invoice_inv_nos WHERE inv_id=? ORDER BY id", k_id, inv_id)
            Return True
        End SyncLock
    End Function

    Private Shared Function Correction(inv_id As Integer) As Integer
        Dim c = Row("SELECT id FROM invoice WHERE k_id=? AND status<>-1 ORDER BY id DESC", inv_id)
        Return If(c Is Nothing, 0, CInt(c("id")))
    End Function

    ''' <summary>k_id: the live correction of the invoice; False and 0 when it has none.</summary>
    <WebMethod()>
    Public Function get_makoreqtirebeli(user_id As Integer, inv_id As Integer, su As String, sp As String, <Out()> ByRef k_id As Integer) As Boolean
        k_id = If(Invoice(FindUser(su, sp), inv_id, reading:=True) Is Nothing, 0, Correction(inv_id))
        Return k_id > 0
    End Function

    ''' <summary>Seller's moves: 0 to 1 (send), 4 to 5 (send correction), 0 or 4 to -1 (delete).</summary>
    <WebMethod()>
    Public Function change_invoice_status(user_id As Integer, inv_id As Integer, status As Integer, su As String, sp As String) As Boolean
        SyncLock Gate
            Dim r = Invoice(FindUser(su, sp), inv_id)
            If r Is Nothing Then Return False
            Dim cur = CInt(r("status"))
            If cur = status Then Return True
            If Not ((cur = 0 AndAlso status = 1) OrElse (cur = 4 AndAlso status = 5) OrElse ({0, 4}.Contains(cur) AndAlso status = -1)) Then Return False
            Exec("UPDATE invoice SET status=? WHERE id=?", status, inv_id)
            Return True
        End SyncLock
    End Function

    ''' <summary>id 0 adds a goods line (its new id comes back); another id rewrites that line.</summary>
    <WebMethod()>
    Public Function save_invoice_desc(user_id As Integer, ByRef id As Integer, su As String, sp As String, invois_id As Integer, goods As String, g_unit As String, g_number As Decimal, full_amount As Decimal, drg_amount As Decimal, aqcizi_amount As Decimal, akciz_id As Integer) As Boolean
        SyncLock Gate
            If Invoice(FindUser(su, sp), invois_id, editable:=True) Is Nothing OrElse String.IsNullOrWhiteSpace(goods) Then Return False
            Dim v As Object() = {goods.Trim, If(g_unit, ""), CDbl(g_number), CDbl(full_amount), CDbl(drg_amount), CDbl(aqcizi_amount), akciz_id}
            If id = 0 Then
                id = CInt(Exec("INSERT INTO invoice_desc (goods,g_unit,g_number,full_amount,drg_amount,aqcizi_amount,akciz_id,inv_id) VALUES (?,?,?,?,?,?,?,?)", v.Concat({CObj(invois_id)}).ToArray))
                Return True
            End If
            Return Exec("UPDATE invoice_desc SET goods=?,g_unit=?,g_number=?,full_amount=?,drg_amount=?,aqcizi_amount=?,akciz_id=? WHERE inv_id=? AND id=?", v.Concat({CObj(invois_id), id}).ToArray) = 1
        End SyncLock
    End Function

    ''' <summary>Table invoice_desc: id, inv_id, goods, g_unit, g_number, full_amount, drg_amount, aqcizi_amount, akciz_id.</summary>
    <WebMethod()>
    Public Function get_invoice_desc(user_id As Integer, invois_id As Integer, su As String, sp As String) As DataTable
        Dim u = FindUser(su, sp)
        If u Is Nothing Then Return Nothing
        Dim t As New DataTable("invoice_desc")
        For Each c In {"id:I", "inv_id:I", "goods:S", "g_unit:S", "g_number:D", "full_amount:D", "drg_amount:D", "aqcizi_amount:D", "akciz_id:I"}
            t.Columns.Add(c.Split(":"c)(0), If(c.EndsWith("I"), GetType(Integer), If(c.EndsWith("D"), GetType(Decimal), GetType(String))))
        Next
        If Invoice(u, invois_id, reading:=True) IsNot Nothing Then
            For Each r In Rows("SELECT * FROM invoice_desc WHERE inv_id=? ORDER BY id", invois_id)
                t.Rows.Add(t.Columns.Cast(Of DataColumn).Select(Function(c) If(r(c.ColumnName) Is Nothing, DBNull.Value, Convert.ChangeType(r(c.ColumnName), c.DataType, Inv))).ToArray)
            Next
        End If
        Return t
    End Function

    <WebMethod()>
    Public Function delete_invoice_desc(user_id As Integer, id As Integer, inv_id As Integer, su As String, sp As String) As Boolean
        SyncLock Gate
            If Invoice(FindUser(su, sp), inv_id, editable:=True) Is Nothing Then Return False
            Return Exec("DELETE FROM invoice_desc WHERE inv_id=? AND id=?", inv_id, id) = 1
        End SyncLock
    End Function

    ''' <summary>Adds a waybill number to the invoice (a number already there is not added twice).</summary>
    <WebMethod()>
    Public Function save_ntos_invoices_inv_nos(invois_id As Integer, user_id As Integer, overhead_no As String, overhead_dt As Date, su As String, sp As String) As Boolean
        SyncLock Gate
            If Invoice(FindUser(su, sp), invois_id, editable:=True) Is Nothing OrElse String.IsNullOrWhiteSpace(overhead_no) Then Return False
            If Row("SELECT id FROM invoice_inv_nos WHERE inv_id=? AND overhead_no=?", invois_id, overhead_no.Trim) Is Nothing Then
                Exec("INSERT INTO invoice_inv_nos (inv_id,overhead_no,overhead_dt) VALUES (?,?,?)", invois_id, overhead_no.Trim, D(overhead_dt))
            End If
            Return True
        End SyncLock
    End Function

    ''' <summary>Table inv_nos: ID, INV_ID, OVERHEAD_NO, OVERHEAD_DT.</summary>
    <WebMethod()>
    Public Function get_ntos_invoices_inv_nos(user_id As Integer, invois_id As Integer, su As String, sp As String) As DataTable
        Dim u = FindUser(su, sp)
        If u Is Nothing Then Return Nothing
        Dim t As New DataTable("inv_nos")
        t.Columns.Add("ID", GetType(Integer)) : t.Columns.Add("INV_ID", GetType(Integer))
        t.Columns.Add("OVERHEAD_NO", GetType(String)) : t.Columns.Add("OVERHEAD_DT", GetType(Date))
        If Invoice(u, invois_id, reading:=True) IsNot Nothing Then
            For Each r In Rows("SELECT * FROM invoice_inv_nos WHERE inv_id=? ORDER BY id", invois_id)
                t.Rows.Add(CInt(r("id")), CInt(r("inv_id")), CStr(r("overhead_no")), ToDate(r("overhead_dt")))
            Next
        End If
        Return t
    End Function

    <WebMethod()>
    Public Function delete_ntos_invoices_inv_nos(user_id As Integer, id As Integer, inv_id As Integer, su As String, sp As String) As Boolean
        SyncLock Gate
            If Invoice(FindUser(su, sp), inv_id, editable:=True) Is Nothing Then Return False
            Return Exec("DELETE FROM invoice_inv_nos WHERE inv_id=? AND id=?", inv_id, id) = 1
        End SyncLock
    End Function
End Class
