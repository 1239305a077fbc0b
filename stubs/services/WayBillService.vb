' Stand-in for the revenue service's WayBills SOAP service (WayBillService.asmx, namespace
' http://tempuri.org/), with only the operations the parts call through RsGe.WayBills. Own code,
' written from the callers: the XML shapes are the ones they read. Waybills live in SQLite
' (Store.vb); users, taxpayers and reference lists come from App_Data/data.xml.
' Codes: -100 wrong service user or password, -101 another taxpayer's waybill, -102 no such
' waybill, -103 not allowed in this status; the rest are listed by get_error_codes.
' Waybill STATUS: 0 saved, 1 active, 2 closed, -1 deleted, -2 cancelled. IS_CONFIRMED: 0, 1, -1.
Imports System.Runtime.InteropServices
Imports System.Web.Services
Imports System.Xml
Imports System.Xml.Serialization

<WebService(Namespace:="http://tempuri.org/")>
<WebServiceBinding(Name:="WayBillsSoap", ConformsTo:=WsiProfiles.None)>
Public Class WayBillService
    Inherits WebService

    ''' <summary>Header fields a caller may send in a WAYBILL, as stored.</summary>
    Private Shared ReadOnly Sent As String() = {"PAR_ID", "START_ADDRESS", "END_ADDRESS", "DRIVER_TIN", "DRIVER_NAME",
        "CHEK_DRIVER_TIN", "TRANS_ID", "CAR_NUMBER", "TRAN_COST_PAYER", "TRANSPORT_COAST", "COMMENT"}

    ''' <summary>Header elements of get_waybill and of each list entry, in this order.</summary>
    Private Shared ReadOnly Shown As String() = {"ID", "TYPE", "CREATE_DATE", "BUYER_TIN", "CHEK_BUYER_TIN", "BUYER_NAME",
        "BUYER_UN_ID", "START_ADDRESS", "END_ADDRESS", "DRIVER_TIN", "CHEK_DRIVER_TIN", "DRIVER_NAME", "TRANSPORT_COAST",
        "DELIVERY_DATE", "STATUS", "SELER_UN_ID", "SELLER_TIN", "SELLER_NAME", "ACTIVATE_DATE", "PAR_ID", "FULL_AMOUNT",
        "CAR_NUMBER", "WAYBILL_NUMBER", "CLOSE_DATE", "S_USER_ID", "BEGIN_DATE", "TRAN_COST_PAYER", "TRANS_ID", "COMMENT",
        "IS_CONFIRMED"}

    Private Shared ReadOnly GoodsShown As String() = {"ID", "W_NAME", "UNIT_ID", "UNIT_TXT", "QUANTITY", "PRICE", "AMOUNT",
        "BAR_CODE", "A_ID", "VAT_TYPE", "STATUS"}

    Private Shared Function IsUn(v As Object, unId As Integer) As Boolean
        Return v IsNot Nothing AndAlso CInt(v) = unId
    End Function

    Private Shared Function Result(code As Integer) As XmlNode
        Return Node(<RESULT><STATUS><%= code %></STATUS></RESULT>)
    End Function

    ' save_waybill's refusal: its caller reads GOODS_LIST in every answer.
    Private Shared Function Refused(code As Integer) As XmlNode
        Return Node(<RESULT><STATUS><%= code %></STATUS><GOODS_LIST/></RESULT>)
    End Function

    Private Shared Function RefNode(list As String, root As String, item As String) As XmlNode
        Return Node(New XElement(root, RefList(list).Select(Function(e) New XElement(item, New XElement("ID", e.@id), New XElement("NAME", e.@name)))))
    End Function

    <WebMethod()>
    Public Function what_is_my_ip() As String
        Return Context.Request.UserHostAddress
    End Function

    <WebMethod()>
    Public Function get_server_time() As String
        Return D(Date.Now)
    End Function

    <WebMethod()>
    Public Function chek_service_user(su As String, sp As String, <Out()> ByRef un_id As Integer, <Out()> ByRef s_user_id As Integer) As Boolean
        Dim u = FindUser(su, sp)
        un_id = If(u Is Nothing, 0, u.UnId)
        s_user_id = If(u Is Nothing, 0, u.UserId)
        Return u IsNot Nothing
    End Function

    ''' <summary>Public reference data: answered whoever asks (callers ask before logging in).</summary>
    <WebMethod()>
    Public Function get_error_codes(su As String, sp As String) As XmlNode
        Return Node(New XElement("ERROR_CODES", RefList("error_codes").Select(Function(e) _
            New XElement("ERROR_CODE", New XElement("ID", e.@id), New XElement("TEXT", e.@text), New XElement("TYPE", e.@type)))))
    End Function

    <WebMethod()>
    Public Function get_waybill_units(su As String, sp As String) As XmlNode
        If FindUser(su, sp) Is Nothing Then Return Result(-100)
        Return RefNode("units", "WAYBILL_UNITS", "WAYBILL_UNIT")
    End Function

    <WebMethod()>
    Public Function get_waybill_types(su As String, sp As String) As XmlNode
        If FindUser(su, sp) Is Nothing Then Return Result(-100)
        Return RefNode("waybill_types", "WAYBILL_TYPES", "WAYBILL_TYPE")
    End Function

    <WebMethod()>
    Public Function get_trans_types(su As String, sp As String) As XmlNode
        If FindUser(su, sp) Is Nothing Then Return Result(-100)
        Return RefNode("trans_types", "TRANSPORT_TYPES", "TRANSPORT_TYPE")
    End Function

    ''' <summary>
    ''' Creates (ID 0) or corrects a waybill of the user's taxpayer. Answers RESULT with STATUS
    ''' (0 done, or an error code), ID, WAYBILL_NUMBER (given on activation), dates, FULL_AMOUNT
    ''' and GOODS_LIST: each GOODS sent, with its stored ID and ERROR (0 or a goods error code).
    ''' </summary>
    <WebMethod()>
    Public Function save_waybill(su As String, sp As String, waybill As XmlNode) As XmlNode
        Dim u = FindUser(su, sp)
        If u Is Nothing Then Return Refused(-100)
        If waybill Is Nothing Then Return Refused(-1)
        Dim w = XElement.Parse(waybill.OuterXml)
        For Each e In w.DescendantsAndSelf() : e.Name = e.Name.LocalName : Next
        If w.Name <> "WAYBILL" AndAlso w.Element("WAYBILL") IsNot Nothing Then w = w.Element("WAYBILL")
        Dim f = Function(n As String) If(w.Element(n)?.Value, "").Trim
        SyncLock Gate
            Dim id = If(IntOf(f("ID")), 0)
            Dim old As Dictionary(Of String, Object) = Nothing
            If id > 0 Then
                old = Row("SELECT * FROM waybill WHERE ID=?", id)
                If old Is Nothing Then Return Refused(-102)
                If CInt(old("SELER_UN_ID")) <> u.UnId Then Return Refused(-101)
                If CInt(old("STATUS")) <> 0 AndAlso CInt(old("STATUS")) <> 1 Then Return Refused(-103)
            End If
            Dim v As New Dictionary(Of String, Object)
            For Each n In Sent
                v(n) = If(f(n) = "", Nothing, f(n))
            Next
            v("CAR_NUMBER") = If(CStr(v("CAR_NUMBER")), "").Replace(" ", "").Replace("-", "").ToUpperInvariant
            Dim type = If(IntOf(f("TYPE")), 0)
            If Not RefList("waybill_types").Any(Function(e) CInt(e.@id) = type) Then Return Refused(-1001)
            v("TYPE") = type
            Dim status = If(If(IntOf(f("STATUS")), 0) = 1 OrElse (old IsNot Nothing AndAlso CInt(old("STATUS")) = 1), 1, 0)
            v("STATUS") = status
            Dim seller = TaxpayerByUnId(u.UnId)
            v("SELER_UN_ID") = u.UnId : v("SELLER_TIN") = seller?.Tin : v("SELLER_NAME") = seller?.Name
            v("S_USER_ID") = u.UserId
            v("BUYER_UN_ID") = Nothing : v("BUYER_TIN") = Nothing : v("BUYER_NAME") = Nothing : v("CHEK_BUYER_TIN") = Nothing
            If {2, 3, 5, 6}.Contains(type) Then
                Dim chek = If(IntOf(f("CHEK_BUYER_TIN")), 1)
                v("BUYER_TIN") = f("BUYER_TIN") : v("CHEK_BUYER_TIN") = chek
                If f("BUYER_TIN") = "" Then Return Refused(-1002)
                If chek <> 0 Then
                    Dim b = TaxpayerByTin(f("BUYER_TIN"))
                    If b Is Nothing Then Return Refused(-1002)
                    v("BUYER_UN_ID") = b.UnId : v("BUYER_NAME") = b.Name
                Else
                    If f("BUYER_NAME") = "" Then Return Refused(-1003)
                    v("BUYER_NAME") = f("BUYER_NAME")
                End If
            End If
            If {1, 2, 4, 5}.Contains(type) Then
                Dim tr = If(IntOf(f("TRANS_ID")), 0)
                If Not RefList("trans_types").Any(Function(e) CInt(e.@id) = tr) Then Return Refused(-1006)
                If (tr = 1 OrElse tr = 6) AndAlso (v("CAR_NUMBER") = "" OrElse f("DRIVER_TIN") = "") Then Return Refused(-1006)
            End If
            If f("BEGIN_DATE") <> "" AndAlso ParseD(f("BEGIN_DATE")) Is Nothing Then Return Refused(-1007)
            If f("DELIVERY_DATE") <> "" AndAlso ParseD(f("DELIVERY_DATE")) Is Nothing Then Return Refused(-1007)
            v("BEGIN_DATE") = If(ParseD(f("BEGIN_DATE")), If(old IsNot Nothing AndAlso old("BEGIN_DATE") IsNot Nothing, old("BEGIN_DATE"), D(Date.Now)))
            v("DELIVERY_DATE") = ParseD(f("DELIVERY_DATE"))

            ' Goods: check every line first; nothing is stored while one has an error.
            Dim goods = If(w.Element("GOODS_LIST")?.Elements("GOODS").ToList, New List(Of XElement))
            Dim errs As New List(Of Integer), live = 0
            For Each g In goods
                Dim gf = Function(n As String) If(g.Element(n)?.Value, "").Trim
                Dim gid = If(IntOf(gf("ID")), 0), er = 0
                If gid > 0 AndAlso (id = 0 OrElse Row("SELECT ID FROM goods WHERE ID=? AND WAYBILL_ID=?", gid, id) Is Nothing) Then er = -2006
                If If(IntOf(gf("STATUS")), 1) <> -1 Then
                    live += 1
                    Dim unit = If(IntOf(gf("UNIT_ID")), 0)
                    If gf("W_NAME") = "" Then
                        er = -2001
                    ElseIf Not RefList("units").Any(Function(e) CInt(e.@id) = unit) Then
                        er = -2002
                    ElseIf unit = 99 AndAlso gf("UNIT_TXT") = "" Then
                        er = -2003
                    ElseIf If(NumOf(gf("QUANTITY")), 0D) <= 0 Then
                        er = -2004
                    ElseIf If(NumOf(gf("AMOUNT")), 0D) < 0 Then
                        er = -2005
                    End If
                End If
                errs.Add(er)
            Next
            Dim code = If(errs.Any(Function(x) x <> 0), -1005, If(live = 0, -1004, 0))
            If code <> 0 Then
                Dim r = <RESULT><STATUS><%= code %></STATUS><ID><%= id %></ID><GOODS_LIST/></RESULT>
                For i = 0 To goods.Count - 1
                    Dim g = New XElement(goods(i)) : g.SetElementValue("ERROR", errs(i)) : r.Element("GOODS_LIST").Add(g)
                Next
                Return Node(r)
            End If

            Dim now = D(Date.Now)
            If old Is Nothing Then
                v("CREATE_DATE") = now
                id = CInt(Exec("INSERT INTO waybill (" & String.Join(",", v.Keys) & ") VALUES (" & String.Join(",", v.Keys.Select(Function(k) "?")) & ")", v.Values.ToArray))
            Else
                Exec("UPDATE waybill SET " & String.Join(",", v.Keys.Select(Function(k) k & "=?")) & " WHERE ID=?", v.Values.Concat({CObj(id)}).ToArray)
            End If
            If status = 1 AndAlso (old Is Nothing OrElse CInt(old("STATUS")) = 0) Then
                Exec("UPDATE waybill SET ACTIVATE_DATE=?, WAYBILL_NUMBER=? WHERE ID=?", now, (1000000000L + id).ToString, id)
            End If
            Dim res = <RESULT><STATUS>0</STATUS><ID><%= id %></ID><GOODS_LIST/></RESULT>
            For Each g In goods
                Dim gf = Function(n As String) If(g.Element(n)?.Value, "").Trim
                Dim gid = If(IntOf(gf("ID")), 0), gst = If(IntOf(gf("STATUS")), 1)
                If gst = -1 Then
                    If gid > 0 Then Exec("DELETE FROM goods WHERE ID=?", gid)
                Else
                    Dim amount = If(NumOf(gf("AMOUNT")), If(NumOf(gf("PRICE")), 0D) * NumOf(gf("QUANTITY")).Value)
                    Dim gv As Object() = {gf("W_NAME"), IntOf(gf("UNIT_ID")), If(gf("UNIT_TXT") = "", Nothing, gf("UNIT_TXT")),
                        NumOf(gf("QUANTITY")), NumOf(gf("PRICE")), amount, gf("BAR_CODE"), IntOf(gf("A_ID")), If(IntOf(gf("VAT_TYPE")), 0)}
                    If gid > 0 Then
                        Exec("UPDATE goods SET W_NAME=?,UNIT_ID=?,UNIT_TXT=?,QUANTITY=?,PRICE=?,AMOUNT=?,BAR_CODE=?,A_ID=?,VAT_TYPE=?,STATUS=1 WHERE ID=?", gv.Concat({CObj(gid)}).ToArray)
                    Else
                        gid = CInt(Exec("INSERT INTO goods (W_NAME,UNIT_ID,UNIT_TXT,QUANTITY,PRICE,AMOUNT,BAR_CODE,A_ID,VAT_TYPE,STATUS,WAYBILL_ID) VALUES (?,?,?,?,?,?,?,?,?,1,?)", gv.Concat({CObj(id)}).ToArray))
                    End If
                End If
                Dim x = GoodsX(If(gst = -1, Nothing, Row("SELECT * FROM goods WHERE ID=?", gid)), g)
                x.SetElementValue("ID", gid) : x.SetElementValue("STATUS", gst) : x.Add(New XElement("ERROR", 0))
                res.Element("GOODS_LIST").Add(x)
            Next
            Exec("UPDATE waybill SET FULL_AMOUNT=(SELECT IFNULL(SUM(AMOUNT),0) FROM goods WHERE WAYBILL_ID=?) WHERE ID=?", id, id)
            Dim saved = Row("SELECT * FROM waybill WHERE ID=?", id)
            For Each n In {"WAYBILL_NUMBER", "BEGIN_DATE", "CREATE_DATE", "ACTIVATE_DATE", "FULL_AMOUNT"}
                res.Element("GOODS_LIST").AddBeforeSelf(New XElement(n, T(saved(n))))
            Next
            Return Node(res)
        End SyncLock
    End Function

    ''' <summary>A stored goods line (or, for a removed one, the line as sent).</summary>
    Private Shared Function GoodsX(g As Dictionary(Of String, Object), sent As XElement) As XElement
        If g Is Nothing Then Return New XElement(sent)
        Return New XElement("GOODS", GoodsShown.Select(Function(n) New XElement(n, T(g(n)))))
    End Function

    Private Shared Function WaybillX(w As Dictionary(Of String, Object), withGoods As Boolean) As XElement
        Dim x = New XElement("WAYBILL", Shown.Select(Function(n) New XElement(If(n = "COMMENT" AndAlso Not withGoods, "WAYBILL_COMMENT", n), T(w(n)))))
        If withGoods Then
            x.Add(New XElement("GOODS_LIST", Rows("SELECT * FROM goods WHERE WAYBILL_ID=? ORDER BY ID", w("ID")).Select(Function(g) GoodsX(g, Nothing))))
        End If
        Return x
    End Function

    ''' <summary>
    ''' The waybill with its GOODS_LIST, for its seller or its buyer (a buyer sees it once
    ''' activated). A cancelled or deleted one keeps its ID and has a negative STATUS.
    ''' </summary>
    <WebMethod()>
    Public Function get_waybill(su As String, sp As String, waybill_id As Integer) As XmlNode
        Dim u = FindUser(su, sp)
        If u Is Nothing Then Return Result(-100)
        Dim w = Row("SELECT * FROM waybill WHERE ID=?", waybill_id)
        If w Is Nothing Then Return Result(-102)
        If CInt(w("SELER_UN_ID")) <> u.UnId Then
            If Not IsUn(w("BUYER_UN_ID"), u.UnId) Then Return Result(-101)
            If CInt(w("STATUS")) = 0 OrElse CInt(w("STATUS")) = -1 Then Return Result(-102)
        End If
        Return Node(WaybillX(w, True))
    End Function

    ''' <summary>WAYBILL_LIST of WAYBILL entries (header only, comment as WAYBILL_COMMENT).</summary>
    Private Function List(su As String, sp As String, asBuyer As Boolean, itypes As String, tin As String, statuses As String,
            car_number As String, begin_date_s As Date?, begin_date_e As Date?, create_date_s As Date?, create_date_e As Date?,
            driver_tin As String, delivery_date_s As Date?, delivery_date_e As Date?, full_amount As Decimal?,
            waybill_number As String, close_date_s As Date?, close_date_e As Date?, s_user_ids As String, comment As String,
            is_confirmed As Integer?) As XmlNode
        Dim u = FindUser(su, sp)
        If u Is Nothing Then Return Result(-100)
        Dim w As New List(Of String), a As New List(Of Object)
        Dim add = Sub(cond As String, val As Object)
                      w.Add(cond)
                      If val IsNot Nothing Then a.Add(val)
                  End Sub
        add(If(asBuyer, "BUYER_UN_ID=?", "SELER_UN_ID=?"), u.UnId)
        If Not String.IsNullOrWhiteSpace(tin) Then add(If(asBuyer, "SELLER_TIN=?", "BUYER_TIN=?"), tin.Trim)
        Dim ty = IntList(itypes), st = IntList(statuses), us = IntList(s_user_ids)
        If ty.Count > 0 Then add("TYPE IN (" & String.Join(",", ty) & ")", Nothing)
        If st.Count > 0 Then
            add("STATUS IN (" & String.Join(",", st) & ")", Nothing)
        Else
            add(If(asBuyer, "STATUS IN (1,2,-2)", "STATUS<>-1"), Nothing)
        End If
        If asBuyer AndAlso st.Count > 0 Then add("STATUS NOT IN (0,-1)", Nothing)
        If us.Count > 0 Then add("S_USER_ID IN (" & String.Join(",", us) & ")", Nothing)
        If Not String.IsNullOrWhiteSpace(car_number) Then add("CAR_NUMBER=?", car_number.Replace(" ", "").Replace("-", "").ToUpperInvariant)
        If Not String.IsNullOrWhiteSpace(driver_tin) Then add("DRIVER_TIN=?", driver_tin.Trim)
        If Not String.IsNullOrWhiteSpace(waybill_number) Then add("WAYBILL_NUMBER=?", waybill_number.Trim)
        If Not String.IsNullOrWhiteSpace(comment) Then add("instr(COMMENT, ?)>0", comment.Trim)
        If full_amount.HasValue Then add("abs(FULL_AMOUNT-?)<0.005", CDbl(full_amount.Value))
        If is_confirmed.HasValue Then add("IS_CONFIRMED=?", is_confirmed.Value)
        For Each r In {Tuple.Create("BEGIN_DATE", begin_date_s, begin_date_e), Tuple.Create("CREATE_DATE", create_date_s, create_date_e),
                       Tuple.Create("DELIVERY_DATE", delivery_date_s, delivery_date_e), Tuple.Create("CLOSE_DATE", close_date_s, close_date_e)}
            If r.Item2.HasValue Then add(r.Item1 & ">=?", D(r.Item2))
            If r.Item3.HasValue Then add(r.Item1 & "<=?", D(r.Item3))
        Next
        Dim found = Rows("SELECT * FROM waybill WHERE " & String.Join(" AND ", w) & " ORDER BY ID", a.ToArray)
        Return Node(New XElement("WAYBILL_LIST", found.Select(Function(x) WaybillX(x, False))))
    End Function

    <WebMethod()>
    Public Function get_waybills(su As String, sp As String, itypes As String, buyer_tin As String, statuses As String, car_number As String, <XmlElement(IsNullable:=True)> begin_date_s As Date?, <XmlElement(IsNullable:=True)> begin_date_e As Date?, <XmlElement(IsNullable:=True)> create_date_s As Date?, <XmlElement(IsNullable:=True)> create_date_e As Date?, driver_tin As String, <XmlElement(IsNullable:=True)> delivery_date_s As Date?, <XmlElement(IsNullable:=True)> delivery_date_e As Date?, <XmlElement(IsNullable:=True)> full_amount As Decimal?, waybill_number As String, <XmlElement(IsNullable:=True)> close_date_s As Date?, <XmlElement(IsNullable:=True)> close_date_e As Date?, s_user_ids As String, comment As String) As XmlNode
        Return List(su, sp, False, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, Nothing)
    End Function

    <WebMethod()>
    Public Function get_buyer_waybills(su As String, sp As String, itypes As String, seller_tin As String, statuses As String, car_number As String, <XmlElement(IsNullable:=True)> begin_date_s As Date?, <XmlElement(IsNullable:=True)> begin_date_e As Date?, <XmlElement(IsNullable:=True)> create_date_s As Date?, <XmlElement(IsNullable:=True)> create_date_e As Date?, driver_tin As String, <XmlElement(IsNullable:=True)> delivery_date_s As Date?, <XmlElement(IsNullable:=True)> delivery_date_e As Date?, <XmlElement(IsNullable:=True)> full_amount As Decimal?, waybill_number As String, <XmlElement(IsNullable:=True)> close_date_s As Date?, <XmlElement(IsNullable:=True)> close_date_e As Date?, s_user_ids As String, comment As String) As XmlNode
        Return List(su, sp, True, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, Nothing)
    End Function

    <WebMethod()>
    Public Function get_waybills_ex(su As String, sp As String, itypes As String, buyer_tin As String, statuses As String, car_number As String, <XmlElement(IsNullable:=True)> begin_date_s As Date?, <XmlElement(IsNullable:=True)> begin_date_e As Date?, <XmlElement(IsNullable:=True)> create_date_s As Date?, <XmlElement(IsNullable:=True)> create_date_e As Date?, driver_tin As String, <XmlElement(IsNullable:=True)> delivery_date_s As Date?, <XmlElement(IsNullable:=True)> delivery_date_e As Date?, <XmlElement(IsNullable:=True)> full_amount As Decimal?, waybill_number As String, <XmlElement(IsNullable:=True)> close_date_s As Date?, <XmlElement(IsNullable:=True)> close_date_e As Date?, s_user_ids As String, comment As String, <XmlElement(IsNullable:=True)> is_confirmed As Integer?) As XmlNode
        Return List(su, sp, False, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed)
    End Function

    <WebMethod()>
    Public Function get_buyer_waybills_ex(su As String, sp As String, itypes As String, seller_tin As String, statuses As String, car_number As String, <XmlElement(IsNullable:=True)> begin_date_s As Date?, <XmlElement(IsNullable:=True)> begin_date_e As Date?, <XmlElement(IsNullable:=True)> create_date_s As Date?, <XmlElement(IsNullable:=True)> create_date_e As Date?, driver_tin As String, <XmlElement(IsNullable:=True)> delivery_date_s As Date?, <XmlElement(IsNullable:=True)> delivery_date_e As Date?, <XmlElement(IsNullable:=True)> full_amount As Decimal?, waybill_number As String, <XmlElement(IsNullable:=True)> close_date_s As Date?, <XmlElement(IsNullable:=True)> close_date_e As Date?, s_user_ids As String, comment As String, <XmlElement(IsNullable:=True)> is_confirmed As Integer?) As XmlNode
        Return List(su, sp, True, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed)
    End Function

    ''' <summary>
    ''' Moves one of the user's own waybills from one of the given statuses to newStatus:
    ''' 1 done, -100 user, -101 another taxpayer's, -102 none, -103 wrong status.
    ''' </summary>
    Private Shared Function Move(su As String, sp As String, id As Integer, from As Integer(), newStatus As Integer, dateCol As String) As Integer
        Dim u = FindUser(su, sp)
        If u Is Nothing Then Return -100
        SyncLock Gate
            Dim w = Row("SELECT * FROM waybill WHERE ID=?", id)
            If w Is Nothing Then Return -102
            If CInt(w("SELER_UN_ID")) <> u.UnId Then Return -101
            If Not from.Contains(CInt(w("STATUS"))) Then Return -103
            Dim now = D(Date.Now)
            Exec("UPDATE waybill SET STATUS=? WHERE ID=?", newStatus, id)
            If dateCol IsNot Nothing Then Exec("UPDATE waybill SET " & dateCol & "=? WHERE ID=?", now, id)
            If newStatus = 2 Then Exec("UPDATE waybill SET DELIVERY_DATE=? WHERE ID=? AND DELIVERY_DATE IS NULL", now, id)
            Return 1
        End SyncLock
    End Function

    ''' <summary>Active to closed (2).</summary>
    <WebMethod()>
    Public Function close_waybill(su As String, sp As String, waybill_id As Integer) As Integer
        Return Move(su, sp, waybill_id, {1}, 2, "CLOSE_DATE")
    End Function

    ''' <summary>Active or closed to cancelled (-2).</summary>
    <WebMethod()>
    Public Function ref_waybill(su As String, sp As String, waybill_id As Integer) As Integer
        Return Move(su, sp, waybill_id, {1, 2}, -2, Nothing)
    End Function

    ''' <summary>Saved (never activated) to deleted (-1).</summary>
    <WebMethod()>
    Public Function del_waybill(su As String, sp As String, waybill_id As Integer) As Integer
        Return Move(su, sp, waybill_id, {0}, -1, Nothing)
    End Function

    ''' <summary>The buyer's answer on an active or closed waybill: IS_CONFIRMED 1 or -1.</summary>
    Private Shared Function Answer(su As String, sp As String, id As Integer, value As Integer) As Boolean
        Dim u = FindUser(su, sp)
        If u Is Nothing Then Return False
        SyncLock Gate
            Dim w = Row("SELECT * FROM waybill WHERE ID=?", id)
            If w Is Nothing OrElse Not IsUn(w("BUYER_UN_ID"), u.UnId) Then Return False
            If CInt(w("STATUS")) <> 1 AndAlso CInt(w("STATUS")) <> 2 Then Return False
            Exec("UPDATE waybill SET IS_CONFIRMED=? WHERE ID=?", value, id)
            Return True
        End SyncLock
    End Function

    <WebMethod()>
    Public Function confirm_waybill(su As String, sp As String, waybill_id As Integer) As Boolean
        Return Answer(su, sp, waybill_id, 1)
    End Function

    <WebMethod()>
    Public Function reject_waybill(su As String, sp As String, waybill_id As Integer) As Boolean
        Return Answer(su, sp, waybill_id, -1)
    End Function
End Class
