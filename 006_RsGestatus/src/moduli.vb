' Shared state and helpers: global connections, credentials and the RSGE.WayBills service client,
' plus string converters and two error-code lookups. Error texts are cached in an Access file,
' errors.mdb, beside the executable. baz_add_tbl creates that file and its ERROR_CODES table if
' needed, then primes the cache through error_val_search. On a miss, error_val_search downloads
' the full code list from the service and inserts or updates every row. search_xmlnode is a
' separate lookup against a fixed list built in memory on each call, and the two character
' converters remap codes in opposite directions. Access_con, dcmd_ac, drdr_ac and txt_sql are
' module-wide and overwritten by each database routine, so calls into those routines must not
' overlap.
Imports System.Xml
Imports System.Data.OleDb

Module moduli
    Public RS_un_id1 As Integer = 0
    ''' <summary>
    ''' Service user name and password passed to Prox_zd.get_error_codes. error_val_search reads
    ''' their Length, so both must be assigned before that routine needs the service; an empty
    ''' string is enough. Otherwise the call throws and lands in that routine's outer handler.
    ''' </summary>
    Public RS_su1 As String
    Public RS_sp1 As String
    Public rs_s_user_id1 As Integer = 0
    Public RS_dz_zd_ID1 As Integer
    Public uS_Id As Integer
    Public VFP_con As System.Data.OleDb.OleDbConnection
    Public wrapper As New Simple3Des("CHANGE_ME_KEY")
    Public gamk1a As String
    Public Const My_Ps1 As String = "CHANGE_ME_KEY"
    Public saw_Par1 As String
    Public par_arr1() As Object
    Public tr_ekon1 As Boolean
    Public avT_Con1 As Boolean
    ''' <summary>
    ''' One shared service client; error_val_search calls its get_error_codes to refill the local
    ''' error-code table.
    ''' </summary>
    Public Prox_zd As New RSGE.WayBills
    Public vfp_dstr_dir As String = ""
    Public vfp__dz_dir As String = ""
    Public t_dt1, t_dt2 As DataTable
    Public t_dV1 As DataView
    Public tbl_ind As String = ""
    Public txt_sql As String
    Public dt_tmp As String = ""
    ''' <summary>
    ''' Command, reader and adapter objects shared by baz_add_tbl and error_val_search. Each call
    ''' replaces them, so one routine's open reader must be closed before another routine runs a
    ''' command.
    ''' </summary>
    Public dadp_ac As OleDbDataAdapter
    Public dcmd_ac As OleDbCommand
    Public drdr_ac As OleDbDataReader

    Public ini As Global.IniReader.Org.Mentalis.Files.IniReader
    ''' <summary>
    ''' Replaced by a new connection on every call of baz_add_tbl and error_val_search, which open
    ''' it and close it in their Finally blocks; it is not left open between calls.
    ''' </summary>
    Public Access_con As OleDbConnection
    ''' <summary>
    ''' This array and the two below are declared with upper bounds (1,1): two rows and two columns,
    ''' each indexed 0 and 1. search_in_array with a column index of 0 or more scans arrays of this
    ''' shape row by row.
    ''' </summary>
    Public saq_ert1(1, 1) As String

    Public synotec_tp1(1, 1) As String
    Public trans_tp1(1, 1) As String

    Public tmp_nd1 As XmlNode = Nothing
    Public k_zd1 As Integer = 0
    Public txt_st1 As String = ""
    Public Par_1 As Integer = 0
    Public Par_2 As Integer = 0
    Public xml_er1 As XmlNode = Nothing

    ''' <summary>
    ''' Parses text of the form 'გად:&lt;amount&gt;,ობ:&lt;key&gt;' into tanxa1 and key_m1 and
    ''' returns True; for an empty string it returns False and both outputs stay 0. The amount is
    ''' read from character 5 onward, which assumes the 4-character prefix 'გად:' starts the text.
    ''' Example: 'გად:12.5,ობ:7' gives pos_2 = 9, so Mid(txt1, 5, 4) = '12.5' and tanxa1 = 12.5; the
    ''' second search finds 'ობ:' at 10 and key_m1 = Mid(txt1, 13) = 7.
    ''' </summary>
    Public Function txt_to_val(ByVal txt1 As String, _
                               ByRef key_m1 As Integer, _
                               ByRef tanxa1 As Double) As Boolean
        key_m1 = 0
        Dim pos_1 As Integer = 0
        Dim pos_2 As Integer = 0
        tanxa1 = 0
        If Len(txt1) > 0 Then
            pos_1 = InStr(txt1, "გად:", CompareMethod.Binary)
            pos_2 = InStr(txt1, ",ობ:", CompareMethod.Binary)
            If pos_1 > 0 Then
                If pos_2 > 0 Then
                    ' Length pos_2 - 5 is exactly the span between the prefix and the comma. The
                    ' span is converted to Double implicitly, so a non-numeric amount throws.
                    tanxa1 = Mid(txt1, 5, pos_2 - 5)
                Else
                    ' Without a ',ობ:' marker, everything after the prefix is taken as the amount.
                    tanxa1 = Mid(txt1, 5)
                End If

            End If
            ' This search also matches the 'ობ:' inside ',ობ:', so the key is whatever follows
            ' that marker, three characters past its start, converted implicitly to Integer.
            pos_1 = InStr(txt1, "ობ:", CompareMethod.Binary)
            key_m1 = Mid(txt1, pos_1 + 3)
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Looks up err_nm in a fixed list of error codes built afresh on every call and returns that
    ''' code's TEXT, or an empty string when no ID matches. The list is assembled as an XElement
    ''' tree ERROR_CODES/ERROR_CODE(ID, TEXT, TYPE), converted to an XmlNode, then scanned in full,
    ''' so if an ID appeared twice the later entry would win. Unlike error_val_search, it touches
    ''' neither the database nor the service.
    ''' </summary>
    Public Function search_xmlnode(ByVal err_nm As String, ByVal dam_pr As String)
        Dim ns As XNamespace = XNamespace.Get("")
        Dim h_nm As XName = ns.GetName("ERROR_CODES")
        Dim s_nm As XName = ns.GetName("ERROR_CODE")
        Dim d_nm As XName = ns.GetName("ID")
        Dim m_nm As XName = ns.GetName("TEXT")
        Dim p_nm As XName = ns.GetName("TYPE")

        Dim r_element As New XElement(h_nm)
        Dim s_element As XElement
        Dim w_element As XElement

        s_element = New XElement(s_nm)
        ' Each block appends one ERROR_CODE with ID, TEXT and TYPE children. Where a TYPE is
        ' present, -1xxx codes get 1, -2xxx get 2 and -3xxx get 3, while the short codes -1, -100,
        ' -101 and -102 get 1 and -2 gets 2.
        w_element = New XElement(d_nm) : w_element.Add("-1001") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("ზედნადების ტიპი არასწორია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1028") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("წაშლილ ზედნადებში ვერ დაარედაქტირებთ და ვერც წაშლით") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1002") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("ტრანსპორტირების ტიპი არასწორია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)
        '1
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1014") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("მძღოლი არ მოიძებნა;  chek_driver_tin=1 ") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)
        '2
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1015") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("reception_info დიდია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1016") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("receiver_info დიდია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1017") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("delivery_date მეტია მინდინარე თარიღზე") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)
        '3
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1003") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("buyer_name აუცილებელია chek_buyer_tin=0") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1018") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("delivery_date ნაკლებია begin_date თარიღზე") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)
        '4
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1004") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("მყიდველი აუცილებელია ყოველთვის გარდა შიდაგადაზიდვისას") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1019") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("სტატუსი არასწორია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1020") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("შეუნახავს ვერ წაშლი") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1021") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("შეუნახავს ვერ გააუქმებ") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1022") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("გამყიდველი ლიკვიდირებულია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)
        '5
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1005") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("მყიდვევლი არ მოიძებნა (საქართველო)") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1006") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("მყიდვევლი ლიკვიდირებულია ან კოდი გაუქმებულია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        '6
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1007") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("start_address დიდია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1023") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("ქვეზედნადებისთვის მშობელი აუცილებელია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)
        '7
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1008") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("driver_tin დიდია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1027") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("დასრულებულის რედაქტირებას ვე გააკეთებთ") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)
        '8
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1009") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("start_address აუცილებელია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1010") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("end_address დიდია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1029") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("გაუქმებულს ზედნადებში ვერ დაარედაქტირებთ და ვერც წაშლით") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1030") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("მშობელ ზედნადებს ვე გააუქმებთ თუ ქვე ზედნადები აქვს") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)
        '9
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1011") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("end_address აუცილებელია თუ ტრანსპორტირებაა") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1024") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("მშობელი არ მოიძებნა ან მშობელი აქტივირებული არ არის") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)
        '10
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1025") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("ქვე ზედნადები მარტო დისტრიბუციაზე იწერება") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1026") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("მანქანია ნომერი არასწორია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)
        '11
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1012") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("მძღოლი აუცილებელია ტრანსპორტირების ტიპის ყველა ზედნადებზე") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1013") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("მძღოლის სახელი აუცილებელია  chek_buyer_tin=0  ტრანსპორტირების ტიპის ყველა ზედნადებზე") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)
        '12
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-2003") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("unit_id არასწორია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("2") : s_element.Add(w_element)
        r_element.Add(s_element)
        '13
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-2004") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("unit_txt აუცილებელია როცა unit_id = 99") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("2") : s_element.Add(w_element)
        r_element.Add(s_element)
        '14
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-2005") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("რაოდენობა 0-ზე მედი უნდა") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("2") : s_element.Add(w_element)
        r_element.Add(s_element)
        '15
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-2006") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("ქონების სტატუსი არასწორია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("2") : s_element.Add(w_element)
        r_element.Add(s_element)
        '16
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-2007") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("price არის აუცილებელი გარდა შიდაგადაზიდვის ") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("2") : s_element.Add(w_element)
        r_element.Add(s_element)
        '17
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-2008") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("აქციზის ID არქასწორია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("2") : s_element.Add(w_element)
        r_element.Add(s_element)
        '18
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-2002") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("vat_type არასწორია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("2") : s_element.Add(w_element)
        r_element.Add(s_element)
        '19
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-2001") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("w_name დიდია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("2") : s_element.Add(w_element)
        r_element.Add(s_element)
        '3
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-3006") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("ანგარიშფაქტურა და ზედნადები სხვადასხვა გადამხდელზეა გამოწერილი") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("3") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-3004") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("გამყიდველი არ არის დღგს გადამხდელი") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("3") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-3005") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("მყიდველი არ არის გადამხელი ან რეგისრირებული არ არის დეკლარირებაში") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("3") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-3003") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("ზედნადები არ არის დახურული") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("3") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-3002") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("გამყიდველი არ არის დეცლარირებაში რეგისტრირებული") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("3") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-3001") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("ზედნადები არ მოიძებნა") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("3") : s_element.Add(w_element)
        r_element.Add(s_element)
        '20
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1034") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("აქტივაციის თარიღი  ნაკლებია შექმნის თარიღზე") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-2") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("ზოგადი შეცდომა (არამთელი რიცხვებს გამყოფად წერტილი უნდა ქონდეთ)") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("2") : s_element.Add(w_element)
        r_element.Add(s_element)
        '21
        s_element = New XElement(s_nm)
        ' This entry, like -1035, -1037 and -4001 further down, has no TYPE child; the lookup
        ' below reads only ID and TEXT, so it still resolves.
        w_element = New XElement(d_nm) : w_element.Add("-1036") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("ტრანსპორტირების გარეშე  შემთხვევაში დაწყების და დარულების ადგილი უნდა ემთხვეოდეს") : s_element.Add(w_element)
        r_element.Add(s_element)
        '22
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1031") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("გადაგზავნილს ვერ წაშლით") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1032") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("ქვე ზედდებულს ძირითადად ვერ გახდი") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1033") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("გამოწერილ ზედნადებს ქვე ზედნადებად ვერ გადააკეთებ") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1035") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("შიდაგადაზიდვის დროს მყიდველის საიდენტიფიკაციო კოდი ცარიელი ან გამყიდველის კოდი უნდა იყოს მითითებული") : s_element.Add(w_element)
        r_element.Add(s_element)
        '23
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("გაურკვეველი შეცდომა (გადაამოწმეთ თარიღების ფორმატი)") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-100") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("სერვისის მომხმარებელი ან პაროლი არასწორია") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-101") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("გამომწერის un_id განსხვავდება XML-ში მითითებული seler_un_id -ის გან ") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-1037") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("თუ ტრანსპორტირების ტიპი არის სხვა მიუთითეთ TRANS_TXT") : s_element.Add(w_element)
        r_element.Add(s_element)
        '24
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-4001") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("შეცდომა მოხდა სასაქონლო მატერიალული ფასეულობების სიაში") : s_element.Add(w_element)
        r_element.Add(s_element)
        '25
        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-2009") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("მშობელ ზედნადებში არ არის შესაბამისი საქონელი") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("2") : s_element.Add(w_element)
        r_element.Add(s_element)

        s_element = New XElement(s_nm)
        w_element = New XElement(d_nm) : w_element.Add("-102") : s_element.Add(w_element)
        w_element = New XElement(m_nm) : w_element.Add("შეცდომა მოხდა XML-ის პარსირებისას ან SELLER_UN_ID ტეგი არ გაქვთ") : s_element.Add(w_element)
        w_element = New XElement(p_nm) : w_element.Add("1") : s_element.Add(w_element)
        r_element.Add(s_element)
        Dim xml_rel As XmlNode
        Dim c_nm As String = ""
        Dim w1 As Integer
        Dim i_th As XmlNodeList
        Dim wtmp_nd1 As XmlNode
        ' The conversion yields the ERROR_CODES root, whose children are the ERROR_CODE entries
        ' compared below.
        xml_rel = XElement_to_xmlNode1(r_element)
        w1 = xml_rel.ChildNodes.Count

        i_th = xml_rel.ChildNodes
        For Each wtmp_nd1 In i_th
            ' Exact string comparison: '-1001' matches but '1001' or ' -1001' does not. The loop
            ' does not stop on a match, so every entry is visited.
            If wtmp_nd1.Item("ID").InnerText = err_nm Then
                c_nm = wtmp_nd1.Item("TEXT").InnerText
            End If
        Next

        Return c_nm

    End Function
    ''' <summary>
    ''' Returns the first index whose element equals sh_txt, or -1 if none does. With cl_ind = -1
    ''' the array is treated as one-dimensional; otherwise it must be two-dimensional and only
    ''' column cl_ind of each row is compared. UBound without a dimension argument gives the first
    ''' dimension's upper bound, so for a (1,1) array rows 0 and 1 are scanned. Example: with
    ''' arr(1,0) = 'x', search_in_array('x', arr, 0) returns 1.
    ''' </summary>
    Public Function search_in_array(ByVal sh_txt As String, _
                               ByVal arr_nm As Array, _
                               ByVal cl_ind As Integer) As Integer
        Dim i As Integer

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
    ''' Builds text of the form Date(year,month,day) from the parts of d_vl1, for embedding into
    ''' query text. Month and day are not zero-padded, so the fifth of March ends in ',3,5)', and
    ''' any time part is dropped.
    ''' </summary>
    Public Function f_Date(ByVal d_vl1 As Date) As String
        Dim m_1 As String
        m_1 = "Date(" & Year(d_vl1).ToString & "," & _
               Month(d_vl1).ToString & "," & _
               Day(d_vl1).ToString & ")"
        Return m_1
    End Function

    ''' <summary>
    ''' Shifts each character code down by cor_kod. When the result falls in 192..228, the character
    ''' is replaced with the code from geo_m; other characters pass through unchanged, except the
    ''' two values turned into spaces. Example with the default 848: a character of code 1040 gives
    ''' 192, and geo_m(192) = 4304, so ChrW(4304) is emitted. conv_geo_times_b with cor_kod1 = 848 -
    ''' cor_kod reverses the remapped characters.
    ''' </summary>
    Public Function conv_geoTimes(ByVal txt As String, Optional ByVal cor_kod As Integer = 848) As String
        ' An error in any statement is skipped and execution resumes at the next one, so one bad
        ' character does not stop the loop.
        On Error Resume Next
        Dim geo_m(0 To 228) As Integer
        Dim i As Integer
        Dim j As Integer
        Dim Txti As String
        Dim z_ind As Integer
        ' Identity start: the indices not overwritten below (199, 206, 213 and 226) keep mapping
        ' to themselves.
        For z_ind = 0 To 228
            geo_m(z_ind) = z_ind
        Next
        geo_m(192) = 4304 : geo_m(193) = 4305 : geo_m(194) = 4306 : geo_m(195) = 4307 : geo_m(196) = 4308 : geo_m(197) = 4309 : geo_m(198) = 4310
        geo_m(200) = 4311 : geo_m(201) = 4312 : geo_m(202) = 4313 : geo_m(203) = 4314 : geo_m(204) = 4315 : geo_m(205) = 4316 : geo_m(207) = 4317
        geo_m(208) = 4318 : geo_m(209) = 4319 : geo_m(210) = 4320 : geo_m(211) = 4321 : geo_m(212) = 4322 : geo_m(214) = 4323 : geo_m(215) = 4324
        geo_m(216) = 4325 : geo_m(217) = 4326 : geo_m(218) = 4327 : geo_m(219) = 4328 : geo_m(220) = 4329 : geo_m(221) = 4330 : geo_m(222) = 4331
        geo_m(223) = 4332 : geo_m(224) = 4333 : geo_m(225) = 4334 : geo_m(227) = 4335 : geo_m(228) = 4336
        Txti = ""
        Dim Lt_x As Integer
        Dim ch_ans As Integer
        Lt_x = Len(txt)
        For i = 1 To Lt_x
            'for  simeioebs ar uwevs
            ch_ans = AscW(Mid(txt, i, 1))
            ' cor_kod is subtracted before the range test, so it alone decides which inputs are
            ' remapped; with 848 the test passes input codes 1040..1076.
            ch_ans = ch_ans - cor_kod
            ' For 199, 206, 213 and 226 the table holds the identity, so the output is ChrW of the
            ' shifted value, not the original character.
            If ch_ans > 191 And ch_ans < 229 Then
                Txti = Txti + ChrW(geo_m(ch_ans))
            Else
                ' These two values match characters whose code is cor_kod - 4294 or cor_kod -
                ' 4265; with cor_kod 4304, for instance, that would be codes 10 and 39.
                If ch_ans = -4294 Or ch_ans = -4265 Then
                    Txti = Txti + " "
                Else
                    Txti = Txti + Mid(txt, i, 1)
                End If

            End If
        Next
        conv_geoTimes = Txti


    End Function

    ''' <summary>
    ''' Trims the caller's variable in place, since it is ByRef, and returns a normalised copy. Text
    ''' longer than six characters becomes its first three characters upper-cased joined to its last
    ''' three, dropping everything between; six or fewer are returned as trimmed, with case
    ''' unchanged. Example: ' abc-123 ' becomes 'abc-123' in the caller and 'ABC123' is returned.
    ''' </summary>
    Public Function car_nom_conv1(ByRef txt_nom1 As String)
        Dim str_1 As String
        txt_nom1 = Trim(txt_nom1)
        If Len(Trim(txt_nom1)) > 6 Then
            str_1 = Left(txt_nom1, 3).ToUpper & Right(txt_nom1, 3)
        Else
            str_1 = txt_nom1
        End If
        Return str_1
    End Function

    ''' <summary>
    ''' Copies an XElement into a fresh XmlDocument through its reader and returns the document's
    ''' first child. That child is the root element, because an XElement reader produces no XML
    ''' declaration; the returned node belongs to the new document.
    ''' </summary>
    Public Function XElement_to_xmlNode1(ByVal xel11 As XElement) As XmlNode
        Dim xtmp_rdr As XmlReader = xel11.CreateReader
        Dim xtmp_doc As New XmlDocument
        Dim xtmp_nd As XmlNode
        xtmp_doc.Load(xtmp_rdr)
        xtmp_nd = xtmp_doc.ChildNodes(0)
        Return xtmp_nd
    End Function

    ''' <summary>
    ''' Inverse of conv_geoTimes. Characters with codes 4304..4336 are mapped through geo_m back to
    ''' 192..228, skipping 199, 206, 213 and 226, and then shifted up by 848 - cor_kod1; everything
    ''' else passes through. Example: cor_kod1 = 0 gives a shift of 848, so ChrW(4304) becomes code
    ''' 192 + 848 = 1040, which conv_geoTimes with its default turns back into ChrW(4304).
    ''' </summary>
    Public Function conv_geo_times_b(ByVal txt As String, ByVal cor_kod1 As Integer) As String
        On Error Resume Next
        Dim geo_m(0 To 32) As Integer
        Dim i As Integer '' cikli romelic chamwers satanos textidan 
        Dim j As Integer
        Dim Txti As String ''newi
        Dim Ltr1 As Integer ''wyaros ltree
        Dim z_ind As Integer
        '' striqonis shesavali veqtori
        For z_ind = 0 To 32
            geo_m(z_ind) = z_ind
        Next
        '''simbolos kodi
        Dim geo_c As Integer
        geo_c = 4304
        '''''''''' veqtoris dapolvna simbolos kodebit
        geo_m(0) = 192 : geo_m(1) = 193 : geo_m(2) = 194 : geo_m(3) = 195 : geo_m(4) = 196 : geo_m(5) = 197 : geo_m(6) = 198
        geo_m(7) = 200 : geo_m(8) = 201 : geo_m(9) = 202 : geo_m(10) = 203 : geo_m(11) = 204 : geo_m(12) = 205 : geo_m(13) = 207
        geo_m(14) = 208 : geo_m(15) = 209 : geo_m(16) = 210 : geo_m(17) = 211 : geo_m(18) = 212 : geo_m(19) = 214 : geo_m(20) = 215
        geo_m(21) = 216 : geo_m(22) = 217 : geo_m(23) = 218 : geo_m(24) = 219 : geo_m(25) = 220 : geo_m(26) = 221 : geo_m(27) = 222
        geo_m(28) = 223 : geo_m(29) = 224 : geo_m(30) = 225 : geo_m(31) = 227 : geo_m(32) = 228
        Txti = ""
        Dim cor_kod As Integer
        Dim Lt_x As Integer
        Dim ch_ans As Integer
        '''gadasaxvevi simbolo xelit bazashi ida Xolo qartulia 848 ar aris rame saxe
        cor_kod = 848 - cor_kod1
        Lt_x = Len(txt)
        For i = 1 To Lt_x
            'for  simeioebs ar uwevs
            ch_ans = AscW(Mid(txt, i, 1))
            ' j is the offset from 4304; only offsets 0..32 fall inside the table.
            j = AscW(Mid(txt, i, 1)) - geo_c
            If j >= 0 And j < 33 Then
                Txti = Txti + ChrW(geo_m(j) + cor_kod)
            Else
                ' Offsets -4294 and -4265 are characters of code 10 (line feed) and 39
                ' (apostrophe), which are written as spaces.
                If j = -4294 Or j = -4265 Then
                    Txti = Txti + " "
                Else
                    Txti = Txti + Mid(txt, i, 1)
                End If

            End If
        Next
        conv_geo_times_b = Txti


    End Function

    ''' <summary>
    ''' Makes sure errors.mdb exists next to the executable with an ERROR_CODES table: ID1 long key,
    ''' TEXT1 up to 250 characters, TYPE1 long. It then primes the table by asking error_val_search
    ''' for code -102, which downloads and stores the full code list when that code is not yet
    ''' cached. It must run before error_val_search, whose Open fails outright if the file is
    ''' missing.
    ''' </summary>
    Public Sub baz_add_tbl()
        Dim fl_nm As String
        fl_nm = Application.StartupPath & "\errors.mdb"
        ' ADOX is reached through late-bound COM and creates the file with the Jet 4.0 provider;
        ' Jet is 32-bit only, so the process must run as 32-bit.
        If My.Computer.FileSystem.FileExists(fl_nm) = False Then
            Dim adox_cat As Object
            adox_cat = CreateObject("ADOX.Catalog") ' ADOX (Active Data Objects Extensions) creates the database file
            adox_cat.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fl_nm & ";")
            adox_cat = Nothing
        End If
        Access_con = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fl_nm)
        Access_con.Open()
        Try
            ' Existence probe: the statement fails when ERROR_CODES is missing, and that exception
            ' triggers the CREATE TABLE below. The row itself need not exist.
            txt_sql = "Select id1 from ERROR_CODES where id1=-1001"
            dcmd_ac = New OleDbCommand(txt_sql, Access_con)
            dcmd_ac.ExecuteNonQuery()
        Catch ex As Exception
            Try
                ' A failure here is only shown in a message box; the routine still goes on to the
                ' priming call.
                txt_sql = "create table ERROR_CODES (ID1 long,TEXT1 varchar (250),TYPE1 long,primary key(ID1))"
                dcmd_ac = New OleDbCommand(txt_sql, Access_con)
                dcmd_ac.ExecuteNonQuery()
            Catch ex1 As Exception
                MsgBox(ex1.Message & vbCrLf & ex1.StackTrace)
            End Try
        Finally
            ' Closed on every path; error_val_search creates and opens a separate connection of
            ' its own.
            Access_con.Close()
        End Try
        Dim yth As String
        ' The returned text is discarded; the call is made for its side effect of filling the
        ' table.
        yth = error_val_search("-102", "")
    End Sub

    ''' <summary>
    ''' Returns the text for error code err_nm from the local ERROR_CODES table. On a miss, it
    ''' downloads the whole list from Prox_zd.get_error_codes, inserts every code not yet stored and
    ''' updates every code already stored. It then returns the downloaded text for err_nm, or err_nm
    ''' itself if the service list lacks it. A non-numeric err_nm makes CInt throw, and the result
    ''' is an empty string.
    ''' </summary>
    Public Function error_val_search(ByVal err_nm As String, _
                               ByVal dam_pr As String) As String
        Dim rez_st As String = ""
        Dim defined_me As Boolean
        Dim tmp_xml_nd As XmlNode
        Dim wtmp_nd As XmlNode
        Dim gtype As Integer
        Access_con = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\errors.mdb")
        Access_con.Open()
        Try
            txt_sql = "SELECT TEXT1 FROM ERROR_CODES WHERE id1=?"
            dcmd_ac = New OleDbCommand(txt_sql, Access_con)
            ' OleDb binds ? parameters by position, not by name, so the order of AddWithValue
            ' calls must match the order of the ? marks.
            dcmd_ac.Parameters.AddWithValue("?", CInt(err_nm))
            drdr_ac = dcmd_ac.ExecuteReader
            ' defined_me stays True only when the reader returns no row, meaning the code is not
            ' cached; any row sets it False, and the last row's text is kept as the result.
            defined_me = True
            While drdr_ac.Read
                defined_me = False
                rez_st = drdr_ac(0)
            End While
            drdr_ac.Close()
            drdr_ac.Dispose()
            If defined_me = True Then
                tmp_xml_nd = Nothing
                ' Stored credentials are used when both are non-empty; otherwise the literal
                ' SERVICE_USER and SERVICE_PASSWORD are sent. And evaluates both sides, so Nothing
                ' in either one throws.
                If RS_su1.Length > 0 And RS_sp1.Length > 0 Then
                    tmp_xml_nd = Prox_zd.get_error_codes(RS_su1, RS_sp1)
                Else
                    tmp_xml_nd = Prox_zd.get_error_codes("SERVICE_USER", "SERVICE_PASSWORD")
                End If
                ' Default result if the service list does not contain err_nm: the code itself is
                ' returned as the text.
                rez_st = err_nm

                Try
                    ' A Nothing result from the service, or an error on any entry, leaves the loop
                    ' through the catch below. Rows written before that stay in the table, and
                    ' rez_st keeps whatever it held.
                    For Each wtmp_nd In tmp_xml_nd.ChildNodes
                        txt_sql = "SELECT TEXT1 FROM ERROR_CODES WHERE id1=?"
                        dcmd_ac = New OleDbCommand(txt_sql, Access_con)
                        dcmd_ac.Parameters.AddWithValue("?", CInt(wtmp_nd.Item("ID").InnerText))
                        drdr_ac = dcmd_ac.ExecuteReader
                        defined_me = True
                        While drdr_ac.Read
                            defined_me = False
                            If wtmp_nd.Item("ID").InnerText = err_nm Then
                                rez_st = drdr_ac(0)
                            End If
                        End While
                        drdr_ac.Close()
                        drdr_ac.Dispose()
                        ' TYPE is optional. When the element is absent, Item returns Nothing, the
                        ' InnerText access throws and gtype stays 0; a non-numeric TYPE also
                        ' leaves 0.
                        gtype = 0
                        Try
                            gtype = wtmp_nd.Item("TYPE").InnerText
                        Catch ex As Exception

                        End Try
                        ' New codes are inserted, and for the requested code its service text
                        ' becomes the result. Example: asking for -102 on an empty table inserts
                        ' every downloaded row and returns the TEXT of the row whose ID is -102.
                        If defined_me = True Then
                            txt_sql = "INSERT INTO ERROR_CODES (id1,text1,TYPE1) VALUES (?,?,?)"
                            dcmd_ac = New OleDbCommand(txt_sql, Access_con)
                            dcmd_ac.Parameters.AddWithValue("?", CInt(wtmp_nd.Item("ID").InnerText))
                            dcmd_ac.Parameters.AddWithValue("?", wtmp_nd.Item("TEXT").InnerText)
                            dcmd_ac.Parameters.AddWithValue("?", gtype)
                            dcmd_ac.ExecuteNonQuery()
                            If wtmp_nd.Item("ID").InnerText = err_nm Then
                                rez_st = wtmp_nd.Item("TEXT").InnerText
                            End If
                        Else
                            ' Existing codes are overwritten with the service's text and type, so
                            ' a miss on any one code refreshes the whole cache. Parameter order
                            ' text, type, id follows the order of the ? marks in the statement.
                            txt_sql = "UPDATE ERROR_CODES SET text1=?,TYPE1=? WHERE id1=?"
                            dcmd_ac = New OleDbCommand(txt_sql, Access_con)
                            dcmd_ac.Parameters.AddWithValue("?", wtmp_nd.Item("TEXT").InnerText)
                            dcmd_ac.Parameters.AddWithValue("?", gtype)
                            dcmd_ac.Parameters.AddWithValue("?", CInt(wtmp_nd.Item("ID").InnerText))
                            dcmd_ac.ExecuteNonQuery()
                        End If
                    Next

                Catch ex As Exception
                    MsgBox(ex.Message & vbCrLf & ex.StackTrace)
                End Try

            End If
        Catch ex As Exception
            ' Reached for a non-numeric err_nm, for credentials left as Nothing, or for a failed
            ' first query; rez_st is then empty unless it was assigned before the failure.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        Finally
            ' Runs on every path after Open succeeds; a failure of Open itself lies outside the
            ' Try and reaches the caller.
            Access_con.Close()
        End Try
        Return rez_st
    End Function
End Module
