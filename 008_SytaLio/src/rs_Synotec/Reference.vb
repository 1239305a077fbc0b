' Wraps a remote SOAP service's waybill, lookup-list, service-user, template, bar code and car
' number operations in one client class, WayBills, built on the framework's
' SoapHttpClientProtocol. Each remote operation has a blocking method that hands its arguments to
' Invoke and casts the returned object array. Each also has two Async overloads that start the
' same operation through InvokeAsync and later raise a matching Completed event through a private
' handler. Each operation keeps one SendOrPostCallback field that its first Async call fills and
' later calls reuse. The constructor reads the endpoint from application settings, and the
' shadowed Url and UseDefaultCredentials properties share a flag that decides whether default
' credentials are dropped when the endpoint moves off a local port.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace rs_Synotec
    
    ''' <summary>
    ''' The binding attribute names the SOAP binding that every operation attribute below belongs
    ''' to. DebuggerStepThrough makes the debugger step over these members instead of into them, so
    ''' breakpoints belong in the calling code. DesignerCategory "code" makes the designer open the
    ''' class as plain code rather than as a visual component, even though the base class derives
    ''' from Component.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2556.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WayBillsSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class WayBills
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One callback field exists per remote operation, and each stays Nothing until that
        ''' operation's first Async call stores a delegate to its private On...OperationCompleted
        ''' handler. Later Async calls for the same operation pass the stored delegate to
        ''' InvokeAsync instead of building a new one. No code in the class sets these fields back
        ''' to Nothing, so a delegate lives as long as the instance.
        ''' </summary>
        Private what_is_my_ipOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_server_timeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private create_service_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private update_service_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_service_usersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private chek_service_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_akciz_codesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_waybill_typesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_waybill_unitsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_trans_typesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_wood_typesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private save_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_waybill_by_numberOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_waybillsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_buyer_waybillsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_waybills_exOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_buyer_waybills_exOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_transporter_waybillsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private send_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private send_waybil_vdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private close_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private close_waybill_vdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ref_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ref_waybill_vdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private del_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private confirm_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private reject_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private save_waybill_transporterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private send_waybill_transporterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private close_waybill_transporterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private save_invoiceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private save_waybill_tamplateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_waybill_tamplatesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_c_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_waybill_tamplateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private delete_waybill_tamplateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private save_bar_codeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private delete_bar_codeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_bar_codesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private save_car_numbersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private delete_car_numbersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_car_numbersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_name_from_tinOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_error_codesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_tin_from_un_idOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_payer_type_from_un_idOperationCompleted As System.Threading.SendOrPostCallback
        
        Private is_vat_payerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private is_vat_payer_tinOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_adjusted_waybillsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_adjusted_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_print_pdfOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_waybill_goods_listOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_buyer_waybilll_goods_listOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether the caller chose the credential setting rather than the constructor
        ''' choosing it for a local endpoint. The Url setter reads it to decide whether it may
        ''' switch default credentials back off. The constructor gives it its first value, and
        ''' afterwards only the shadowed UseDefaultCredentials setter changes it, always to True.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor runs first, so the endpoint and credential choices made below
            ' replace whatever defaults it sets up.
            MyBase.New
            ' Reading the endpoint from the application settings entry means that changing the
            ' configured value redirects every WayBills instance created afterwards. This
            ' assignment goes through the shadowed Url setter below while
            ' useDefaultCredentialsSetExplicitly still holds its default False.
            Me.Url = Global.SytaLio.My.MySettings.Default.SytaLio_rs_Synotec_WayBills
            ' A local endpoint, as IsLocalFileSystemWebService judges it, gets default credentials
            ' automatically. The flag stays False to mark that choice as automatic, so that a
            ' later move to a non-local Url can undo it.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Assigned through the shadowed property, so its setter first marks the choice as
                ' explicit; the next line then resets the flag to False, and the order of the two
                ' lines matters for that reason.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint the flag becomes True even though UseDefaultCredentials
                ' was not touched. From then on the Url setter's test fails on its second clause,
                ' so an instance that starts on a remote endpoint never has its credentials
                ' switched off automatically.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' The property is declared Shadows rather than Overrides, so the credential rule in the
        ''' setter runs only when the object is used through a WayBills-typed reference. Assigning
        ''' Url through a SoapHttpClientProtocol-typed reference reaches the base property directly
        ''' and skips the rule.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold before credentials are switched off: the current
                ' endpoint is local, default credentials were set automatically and not by the
                ' caller, and the new endpoint is not local. Example: built with a localhost
                ' address on port 8080, the instance has UseDefaultCredentials True and the flag
                ' False; assigning an address on some other host sets the base property to False.
                ' Assigning a localhost address on port 9000 instead leaves credentials on,
                ' because the third test fails.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writing MyBase.UseDefaultCredentials instead of Me.UseDefaultCredentials
                    ' keeps the flag False, since the shadowed setter would mark the change as
                    ' explicit. Moving back to a local Url later does not turn credentials on
                    ' again, because only the constructor ever does that.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored only after the test, because the test needs the old
                ' address that is still in MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed for the same reason as Url: only assignments made through a WayBills-typed
        ''' reference update the flag.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any assignment here, even of the value already in place, counts as the caller's
                ' choice.
                MyBase.UseDefaultCredentials = value
                ' Once this flag is True the Url setter's three-part test can no longer pass, so
                ' the automatic reset is disabled for the rest of the instance's life.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event what_is_my_ipCompleted As what_is_my_ipCompletedEventHandler
        
        '''<remarks/>
        Public Event get_server_timeCompleted As get_server_timeCompletedEventHandler
        
        '''<remarks/>
        Public Event create_service_userCompleted As create_service_userCompletedEventHandler
        
        '''<remarks/>
        Public Event update_service_userCompleted As update_service_userCompletedEventHandler
        
        '''<remarks/>
        Public Event get_service_usersCompleted As get_service_usersCompletedEventHandler
        
        '''<remarks/>
        Public Event chek_service_userCompleted As chek_service_userCompletedEventHandler
        
        '''<remarks/>
        Public Event get_akciz_codesCompleted As get_akciz_codesCompletedEventHandler
        
        '''<remarks/>
        Public Event get_waybill_typesCompleted As get_waybill_typesCompletedEventHandler
        
        '''<remarks/>
        Public Event get_waybill_unitsCompleted As get_waybill_unitsCompletedEventHandler
        
        '''<remarks/>
        Public Event get_trans_typesCompleted As get_trans_typesCompletedEventHandler
        
        '''<remarks/>
        Public Event get_wood_typesCompleted As get_wood_typesCompletedEventHandler
        
        '''<remarks/>
        Public Event save_waybillCompleted As save_waybillCompletedEventHandler
        
        '''<remarks/>
        Public Event get_waybillCompleted As get_waybillCompletedEventHandler
        
        '''<remarks/>
        Public Event get_waybill_by_numberCompleted As get_waybill_by_numberCompletedEventHandler
        
        '''<remarks/>
        Public Event get_waybillsCompleted As get_waybillsCompletedEventHandler
        
        '''<remarks/>
        Public Event get_buyer_waybillsCompleted As get_buyer_waybillsCompletedEventHandler
        
        '''<remarks/>
        Public Event get_waybills_exCompleted As get_waybills_exCompletedEventHandler
        
        '''<remarks/>
        Public Event get_buyer_waybills_exCompleted As get_buyer_waybills_exCompletedEventHandler
        
        '''<remarks/>
        Public Event get_transporter_waybillsCompleted As get_transporter_waybillsCompletedEventHandler
        
        '''<remarks/>
        Public Event send_waybillCompleted As send_waybillCompletedEventHandler
        
        '''<remarks/>
        Public Event send_waybil_vdCompleted As send_waybil_vdCompletedEventHandler
        
        '''<remarks/>
        Public Event close_waybillCompleted As close_waybillCompletedEventHandler
        
        '''<remarks/>
        Public Event close_waybill_vdCompleted As close_waybill_vdCompletedEventHandler
        
        '''<remarks/>
        Public Event ref_waybillCompleted As ref_waybillCompletedEventHandler
        
        '''<remarks/>
        Public Event ref_waybill_vdCompleted As ref_waybill_vdCompletedEventHandler
        
        '''<remarks/>
        Public Event del_waybillCompleted As del_waybillCompletedEventHandler
        
        '''<remarks/>
        Public Event confirm_waybillCompleted As confirm_waybillCompletedEventHandler
        
        '''<remarks/>
        Public Event reject_waybillCompleted As reject_waybillCompletedEventHandler
        
        '''<remarks/>
        Public Event save_waybill_transporterCompleted As save_waybill_transporterCompletedEventHandler
        
        '''<remarks/>
        Public Event send_waybill_transporterCompleted As send_waybill_transporterCompletedEventHandler
        
        '''<remarks/>
        Public Event close_waybill_transporterCompleted As close_waybill_transporterCompletedEventHandler
        
        '''<remarks/>
        Public Event save_invoiceCompleted As save_invoiceCompletedEventHandler
        
        '''<remarks/>
        Public Event save_waybill_tamplateCompleted As save_waybill_tamplateCompletedEventHandler
        
        '''<remarks/>
        Public Event get_waybill_tamplatesCompleted As get_waybill_tamplatesCompletedEventHandler
        
        '''<remarks/>
        Public Event get_c_waybillCompleted As get_c_waybillCompletedEventHandler
        
        '''<remarks/>
        Public Event get_waybill_tamplateCompleted As get_waybill_tamplateCompletedEventHandler
        
        '''<remarks/>
        Public Event delete_waybill_tamplateCompleted As delete_waybill_tamplateCompletedEventHandler
        
        '''<remarks/>
        Public Event save_bar_codeCompleted As save_bar_codeCompletedEventHandler
        
        '''<remarks/>
        Public Event delete_bar_codeCompleted As delete_bar_codeCompletedEventHandler
        
        '''<remarks/>
        Public Event get_bar_codesCompleted As get_bar_codesCompletedEventHandler
        
        '''<remarks/>
        Public Event save_car_numbersCompleted As save_car_numbersCompletedEventHandler
        
        '''<remarks/>
        Public Event delete_car_numbersCompleted As delete_car_numbersCompletedEventHandler
        
        '''<remarks/>
        Public Event get_car_numbersCompleted As get_car_numbersCompletedEventHandler
        
        '''<remarks/>
        Public Event get_name_from_tinCompleted As get_name_from_tinCompletedEventHandler
        
        '''<remarks/>
        Public Event get_error_codesCompleted As get_error_codesCompletedEventHandler
        
        '''<remarks/>
        Public Event get_tin_from_un_idCompleted As get_tin_from_un_idCompletedEventHandler
        
        '''<remarks/>
        Public Event get_payer_type_from_un_idCompleted As get_payer_type_from_un_idCompletedEventHandler
        
        '''<remarks/>
        Public Event is_vat_payerCompleted As is_vat_payerCompletedEventHandler
        
        '''<remarks/>
        Public Event is_vat_payer_tinCompleted As is_vat_payer_tinCompletedEventHandler
        
        '''<remarks/>
        Public Event get_adjusted_waybillsCompleted As get_adjusted_waybillsCompletedEventHandler
        
        '''<remarks/>
        Public Event get_adjusted_waybillCompleted As get_adjusted_waybillCompletedEventHandler
        
        '''<remarks/>
        Public Event get_print_pdfCompleted As get_print_pdfCompletedEventHandler
        
        '''<remarks/>
        Public Event get_waybill_goods_listCompleted As get_waybill_goods_listCompletedEventHandler
        
        '''<remarks/>
        Public Event get_buyer_waybilll_goods_listCompleted As get_buyer_waybilll_goods_listCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/what_is_my_ip", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function what_is_my_ip() As String
            ' New Object(-1) {} builds a zero-length array, because an upper bound of -1 gives no
            ' elements, so the request carries only the empty wrapper element for the operation.
            ' Invoke blocks the calling thread until the response arrives, the Timeout inherited
            ' from the base class expires, or the call fails. A SOAP fault or a transport error
            ' comes out of Invoke as an exception rather than as a return value.
            Dim results() As Object = Me.Invoke("what_is_my_ip", New Object(-1) {})
            ' results(0) holds the operation's return value. CType to String leaves a missing
            ' value as Nothing instead of throwing, so callers should be ready for Nothing as well
            ' as text.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub what_is_my_ipAsync()
            ' This overload only forwards with a Nothing userState, which leaves the caller no
            ' state object of its own to recognise in the completed event's UserState or to pass
            ' to CancelAsync.
            Me.what_is_my_ipAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub what_is_my_ipAsync(ByVal userState As Object)
            ' The completion delegate is built on the first asynchronous call only and then
            ' reused, so every what_is_my_ipAsync call on this instance reports through the same
            ' private handler.
            If (Me.what_is_my_ipOperationCompleted Is Nothing) Then
                Me.what_is_my_ipOperationCompleted = AddressOf Me.Onwhat_is_my_ipOperationCompleted
            End If
            ' InvokeAsync returns at once. The operation name must match the blocking method's
            ' name exactly, because the base class looks up that method's SOAP attribute and
            ' parameter list by this string to serialize the arguments, even though the Async
            ' overloads carry no attributes of their own. When the call ends, the base class posts
            ' the stored delegate with an InvokeCompletedEventArgs through the synchronization
            ' context captured when InvokeAsync ran, so a Windows Forms caller sees the completion
            ' on its UI thread.
            Me.InvokeAsync("what_is_my_ip", New Object(-1) {}, Me.what_is_my_ipOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The parameter is typed Object because a SendOrPostCallback takes a single Object
        ''' argument.
        ''' </summary>
        Private Sub Onwhat_is_my_ipOperationCompleted(ByVal arg As Object)
            ' what_is_my_ipCompletedEvent is the hidden backing field Visual Basic creates for the
            ' what_is_my_ipCompleted event, and it is Nothing while no handler is attached. In
            ' that case the result, any error and the cancellation flag are dropped without
            ' notice, so a handler must be attached before the call completes.
            If (Not (Me.what_is_my_ipCompletedEvent) Is Nothing) Then
                ' arg is the InvokeCompletedEventArgs that the base class passes to the callback;
                ' any other object here would make the cast throw InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four parts are copied into the operation's own event argument type, so
                ' subscribers receive the raw results array together with the error, the
                ' cancellation flag and the caller's userState. Error and Cancelled are passed
                ' whether or not the call succeeded, so a handler has to check them before it
                ' relies on the results.
                RaiseEvent what_is_my_ipCompleted(Me, New what_is_my_ipCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_server_time", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_server_time() As String
            ' Like what_is_my_ip, this operation sends no values at all. Whatever the server
            ' returns arrives as text in results(0), so any further use of it needs parsing on the
            ' caller's side.
            Dim results() As Object = Me.Invoke("get_server_time", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_server_timeAsync()
            ' The parameterless overload forwards Nothing as userState, so two
            ' get_server_timeAsync calls started this way cannot be told apart in the completed
            ' event.
            Me.get_server_timeAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_server_timeAsync(ByVal userState As Object)
            If (Me.get_server_timeOperationCompleted Is Nothing) Then
                Me.get_server_timeOperationCompleted = AddressOf Me.Onget_server_timeOperationCompleted
            End If
            ' Passing the same empty argument array as the blocking method keeps the two paths
            ' producing the same request body.
            Me.InvokeAsync("get_server_time", New Object(-1) {}, Me.get_server_timeOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_server_timeOperationCompleted(ByVal arg As Object)
            ' The backing field is read when the call completes, not when it starts, so a handler
            ' attached after get_server_timeAsync was called but before the response arrived still
            ' receives the result.
            If (Not (Me.get_server_timeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_server_timeCompleted(Me, New get_server_timeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/create_service_user", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function create_service_user(ByVal user_name As String, ByVal user_password As String, ByVal ip As String, ByVal name As String, ByVal su As String, ByVal sp As String) As Boolean
            ' The six arguments are placed in the array in declaration order, which must match
            ' this method's parameter order, because the serializer pairs array slots with
            ' declared parameters by position. Swapping two String values here would send each
            ' under the other's element name without any compile-time error.
            Dim results() As Object = Me.Invoke("create_service_user", New Object() {user_name, user_password, ip, name, su, sp})
            ' The Boolean is taken from results(0); the call returns nothing else, so a False
            ' result comes with no further detail from this method.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub create_service_userAsync(ByVal user_name As String, ByVal user_password As String, ByVal ip As String, ByVal name As String, ByVal su As String, ByVal sp As String)
            ' Forwards the six values with a Nothing userState to the overload below, which does
            ' the actual work.
            Me.create_service_userAsync(user_name, user_password, ip, name, su, sp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub create_service_userAsync(ByVal user_name As String, ByVal user_password As String, ByVal ip As String, ByVal name As String, ByVal su As String, ByVal sp As String, ByVal userState As Object)
            If (Me.create_service_userOperationCompleted Is Nothing) Then
                Me.create_service_userOperationCompleted = AddressOf Me.Oncreate_service_userOperationCompleted
            End If
            ' This argument array is built separately from the one in create_service_user, so a
            ' change to the parameter list must be made in both places and in the same order.
            Me.InvokeAsync("create_service_user", New Object() {user_name, user_password, ip, name, su, sp}, Me.create_service_userOperationCompleted, userState)
        End Sub
        
        Private Sub Oncreate_service_userOperationCompleted(ByVal arg As Object)
            If (Not (Me.create_service_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' RaiseEvent calls each attached handler in turn with this one argument object; an
                ' exception thrown by a handler propagates out of this method on the thread of the
                ' posting context, not back to the code that called create_service_userAsync.
                RaiseEvent create_service_userCompleted(Me, New create_service_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/update_service_user", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function update_service_user(ByVal user_name As String, ByVal user_password As String, ByVal ip As String, ByVal name As String, ByVal su As String, ByVal sp As String) As Boolean
            ' Sends the same six values as create_service_user, in the same order, under a
            ' different operation name, so only the name and the SOAP action distinguish the two
            ' requests.
            Dim results() As Object = Me.Invoke("update_service_user", New Object() {user_name, user_password, ip, name, su, sp})
            ' A missing Boolean in results(0) would convert to False, so a False result cannot be
            ' told apart from an empty answer here.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub update_service_userAsync(ByVal user_name As String, ByVal user_password As String, ByVal ip As String, ByVal name As String, ByVal su As String, ByVal sp As String)
            Me.update_service_userAsync(user_name, user_password, ip, name, su, sp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub update_service_userAsync(ByVal user_name As String, ByVal user_password As String, ByVal ip As String, ByVal name As String, ByVal su As String, ByVal sp As String, ByVal userState As Object)
            If (Me.update_service_userOperationCompleted Is Nothing) Then
                ' Each operation has its own cached delegate and handler, so this handler never
                ' receives create_service_user results even though both operations return a
                ' Boolean.
                Me.update_service_userOperationCompleted = AddressOf Me.Onupdate_service_userOperationCompleted
            End If
            Me.InvokeAsync("update_service_user", New Object() {user_name, user_password, ip, name, su, sp}, Me.update_service_userOperationCompleted, userState)
        End Sub
        
        Private Sub Onupdate_service_userOperationCompleted(ByVal arg As Object)
            If (Not (Me.update_service_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent update_service_userCompleted(Me, New update_service_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_service_users", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_service_users(ByVal user_name As String, ByVal user_password As String) As System.Xml.XmlNode
            ' Sends two values named user_name and user_password, like the first two of
            ' create_service_user, rather than the su and sp pair that most other operations start
            ' with.
            Dim results() As Object = Me.Invoke("get_service_users", New Object() {user_name, user_password})
            ' The reply is handed back as an XmlNode and is not converted into typed objects, so
            ' callers read the values they need from it with DOM or XPath methods.
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_service_usersAsync(ByVal user_name As String, ByVal user_password As String)
            Me.get_service_usersAsync(user_name, user_password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_service_usersAsync(ByVal user_name As String, ByVal user_password As String, ByVal userState As Object)
            If (Me.get_service_usersOperationCompleted Is Nothing) Then
                Me.get_service_usersOperationCompleted = AddressOf Me.Onget_service_usersOperationCompleted
            End If
            ' Several get_service_usersAsync calls may be pending at once; they all report through
            ' the same handler, and the userState passed here is the only value that tells their
            ' completions apart.
            Me.InvokeAsync("get_service_users", New Object() {user_name, user_password}, Me.get_service_usersOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_service_usersOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_service_usersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_service_usersCompleted(Me, New get_service_usersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/chek_service_user", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function chek_service_user(ByVal su As String, ByVal sp As String, ByRef un_id As Integer, ByRef s_user_id As Integer) As Boolean
            ' Only su and sp are sent: un_id and s_user_id are output-only, so whatever values the
            ' caller passes in them are never sent and are overwritten.
            Dim results() As Object = Me.Invoke("chek_service_user", New Object() {su, sp})
            ' Output values follow the return value in the results array, in the order the
            ' response lists them: results(1) fills un_id and results(2) fills s_user_id. For
            ' example a response giving True, 7 and 12 returns True with un_id set to 7 and
            ' s_user_id to 12.
            un_id = CType(results(1),Integer)
            s_user_id = CType(results(2),Integer)
            ' The ByRef values are assigned before the return, so after any call in which Invoke
            ' succeeds they hold the service's values even when the result is False; if Invoke
            ' throws, they keep whatever the caller passed in.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub chek_service_userAsync(ByVal su As String, ByVal sp As String)
            ' The asynchronous form has no ByRef parameters; the two integers reach subscribers
            ' only in the results array passed to the event argument's constructor, at the same
            ' indexes 1 and 2.
            Me.chek_service_userAsync(su, sp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub chek_service_userAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            If (Me.chek_service_userOperationCompleted Is Nothing) Then
                Me.chek_service_userOperationCompleted = AddressOf Me.Onchek_service_userOperationCompleted
            End If
            ' Only two values go out here too, matching the blocking method's request exactly.
            Me.InvokeAsync("chek_service_user", New Object() {su, sp}, Me.chek_service_userOperationCompleted, userState)
        End Sub
        
        Private Sub Onchek_service_userOperationCompleted(ByVal arg As Object)
            If (Not (Me.chek_service_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent chek_service_userCompleted(Me, New chek_service_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_akciz_codes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_akciz_codes(ByVal su As String, ByVal sp As String, ByVal s_text As String) As System.Xml.XmlNode
            ' The third value, s_text, goes out as a String element after su and sp. The reply
            ' comes back as a single XmlNode in results(0) rather than as a typed list.
            Dim results() As Object = Me.Invoke("get_akciz_codes", New Object() {su, sp, s_text})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_akciz_codesAsync(ByVal su As String, ByVal sp As String, ByVal s_text As String)
            Me.get_akciz_codesAsync(su, sp, s_text, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_akciz_codesAsync(ByVal su As String, ByVal sp As String, ByVal s_text As String, ByVal userState As Object)
            If (Me.get_akciz_codesOperationCompleted Is Nothing) Then
                Me.get_akciz_codesOperationCompleted = AddressOf Me.Onget_akciz_codesOperationCompleted
            End If
            ' s_text travels in the argument array as it was when the call was started.
            Me.InvokeAsync("get_akciz_codes", New Object() {su, sp, s_text}, Me.get_akciz_codesOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_akciz_codesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_akciz_codesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_akciz_codesCompleted(Me, New get_akciz_codesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill_types", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill_types(ByVal su As String, ByVal sp As String) As System.Xml.XmlNode
            ' This operation and the three after it have the same shape, su and sp in and one
            ' XmlNode out. Only the operation name string and the SOAP action in the attribute
            ' tell them apart, so copying one as a pattern for a new operation requires changing
            ' both.
            Dim results() As Object = Me.Invoke("get_waybill_types", New Object() {su, sp})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_waybill_typesAsync(ByVal su As String, ByVal sp As String)
            Me.get_waybill_typesAsync(su, sp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_waybill_typesAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            If (Me.get_waybill_typesOperationCompleted Is Nothing) Then
                Me.get_waybill_typesOperationCompleted = AddressOf Me.Onget_waybill_typesOperationCompleted
            End If
            ' A Nothing userState from the shorter overload arrives here unchanged, and the base
            ' class carries it through to the event's UserState.
            Me.InvokeAsync("get_waybill_types", New Object() {su, sp}, Me.get_waybill_typesOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_waybill_typesOperationCompleted(ByVal arg As Object)
            ' Raised once for each finished call, including calls that failed or were cancelled,
            ' as long as a handler is attached at that moment.
            If (Not (Me.get_waybill_typesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybill_typesCompleted(Me, New get_waybill_typesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill_units", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill_units(ByVal su As String, ByVal sp As String) As System.Xml.XmlNode
            ' Same two-value request as get_waybill_types; the result is likewise raw XML taken
            ' from results(0).
            Dim results() As Object = Me.Invoke("get_waybill_units", New Object() {su, sp})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_waybill_unitsAsync(ByVal su As String, ByVal sp As String)
            Me.get_waybill_unitsAsync(su, sp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_waybill_unitsAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            If (Me.get_waybill_unitsOperationCompleted Is Nothing) Then
                ' The delegate is stored in the field for this operation only; each of the
                ' neighbouring list operations fills its own field.
                Me.get_waybill_unitsOperationCompleted = AddressOf Me.Onget_waybill_unitsOperationCompleted
            End If
            Me.InvokeAsync("get_waybill_units", New Object() {su, sp}, Me.get_waybill_unitsOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_waybill_unitsOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybill_unitsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybill_unitsCompleted(Me, New get_waybill_unitsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_trans_types", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_trans_types(ByVal su As String, ByVal sp As String) As System.Xml.XmlNode
            ' Same two-value request and XmlNode reply as the two operations above, under its own
            ' operation name.
            Dim results() As Object = Me.Invoke("get_trans_types", New Object() {su, sp})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_trans_typesAsync(ByVal su As String, ByVal sp As String)
            Me.get_trans_typesAsync(su, sp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_trans_typesAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            If (Me.get_trans_typesOperationCompleted Is Nothing) Then
                Me.get_trans_typesOperationCompleted = AddressOf Me.Onget_trans_typesOperationCompleted
            End If
            ' Uses the same su and sp order as the blocking call; reversing them here would send
            ' each value under the other's element name.
            Me.InvokeAsync("get_trans_types", New Object() {su, sp}, Me.get_trans_typesOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_trans_typesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_trans_typesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_trans_typesCompleted(Me, New get_trans_typesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_wood_types", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_wood_types(ByVal su As String, ByVal sp As String) As System.Xml.XmlNode
            ' The last of the four two-value lookups; the reply is again raw XML from results(0).
            Dim results() As Object = Me.Invoke("get_wood_types", New Object() {su, sp})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_wood_typesAsync(ByVal su As String, ByVal sp As String)
            Me.get_wood_typesAsync(su, sp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_wood_typesAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            If (Me.get_wood_typesOperationCompleted Is Nothing) Then
                Me.get_wood_typesOperationCompleted = AddressOf Me.Onget_wood_typesOperationCompleted
            End If
            ' The userState is returned untouched in the completed event and is never sent to the
            ' service.
            Me.InvokeAsync("get_wood_types", New Object() {su, sp}, Me.get_wood_typesOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_wood_typesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_wood_typesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_wood_typesCompleted(Me, New get_wood_typesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/save_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function save_waybill(ByVal su As String, ByVal sp As String, ByVal waybill As System.Xml.XmlNode) As System.Xml.XmlNode
            ' The waybill XmlNode is placed in the request as XML; this class does no validation
            ' of its content, so the caller must build XML that the service accepts.
            Dim results() As Object = Me.Invoke("save_waybill", New Object() {su, sp, waybill})
            ' The reply is raw XML as well, so the outcome of the save has to be read from this
            ' node by the caller.
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub save_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill As System.Xml.XmlNode)
            Me.save_waybillAsync(su, sp, waybill, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub save_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill As System.Xml.XmlNode, ByVal userState As Object)
            If (Me.save_waybillOperationCompleted Is Nothing) Then
                Me.save_waybillOperationCompleted = AddressOf Me.Onsave_waybillOperationCompleted
            End If
            ' The argument array keeps a reference to the caller's waybill node until the
            ' background request is written, so changing that node after save_waybillAsync returns
            ' but before the call completes can change what is sent.
            Me.InvokeAsync("save_waybill", New Object() {su, sp, waybill}, Me.save_waybillOperationCompleted, userState)
        End Sub
        
        Private Sub Onsave_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.save_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers get the reply node only through the results array inside the event
                ' argument; no typed copy of it is made here.
                RaiseEvent save_waybillCompleted(Me, New save_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As System.Xml.XmlNode
            ' waybill_id is boxed into the Object array and written as an integer element; the
            ' waybill comes back as XML in results(0).
            Dim results() As Object = Me.Invoke("get_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.get_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            If (Me.get_waybillOperationCompleted Is Nothing) Then
                Me.get_waybillOperationCompleted = AddressOf Me.Onget_waybillOperationCompleted
            End If
            ' The same three values as the blocking call, in the same order.
            Me.InvokeAsync("get_waybill", New Object() {su, sp, waybill_id}, Me.get_waybillOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybillCompleted(Me, New get_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill_by_number", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill_by_number(ByVal su As String, ByVal sp As String, ByVal waybill_number As String) As System.Xml.XmlNode
            ' Looks a waybill up by a String number rather than the integer id that get_waybill
            ' takes. The string is sent unchanged, so any trimming or formatting has to happen
            ' before the call.
            Dim results() As Object = Me.Invoke("get_waybill_by_number", New Object() {su, sp, waybill_number})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_waybill_by_numberAsync(ByVal su As String, ByVal sp As String, ByVal waybill_number As String)
            Me.get_waybill_by_numberAsync(su, sp, waybill_number, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_waybill_by_numberAsync(ByVal su As String, ByVal sp As String, ByVal waybill_number As String, ByVal userState As Object)
            If (Me.get_waybill_by_numberOperationCompleted Is Nothing) Then
                Me.get_waybill_by_numberOperationCompleted = AddressOf Me.Onget_waybill_by_numberOperationCompleted
            End If
            ' A Nothing waybill_number is omitted from the request, because String parameters here
            ' carry no IsNullable setting.
            Me.InvokeAsync("get_waybill_by_number", New Object() {su, sp, waybill_number}, Me.get_waybill_by_numberOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_waybill_by_numberOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybill_by_numberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybill_by_numberCompleted(Me, New get_waybill_by_numberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybills", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybills(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String) As System.Xml.XmlNode
            ' Nineteen values go out in parameter order. Each Nullable date and the Nullable
            ' full_amount carry IsNullable True on this method, so a Nothing filter is sent as an
            ' element marked xsi:nil instead of being left out, while a value such as a
            ' full_amount of 150.5 is sent as a decimal element. String filters such as buyer_tin
            ' or comment that are Nothing are left out of the request entirely.
            Dim results() As Object = Me.Invoke("get_waybills", New Object() {su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment})
            ' The matching waybills come back as one XML node in results(0) rather than as a typed
            ' collection.
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String)
            ' The Async overloads declare the same Nullable types without the XmlElement
            ' attributes, yet InvokeAsync serializes through the blocking method's metadata found
            ' by name, so nil handling is the same on both paths.
            Me.get_waybillsAsync(su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal userState As Object)
            If (Me.get_waybillsOperationCompleted Is Nothing) Then
                Me.get_waybillsOperationCompleted = AddressOf Me.Onget_waybillsOperationCompleted
            End If
            ' This array must stay identical in order to the one in get_waybills: a filter moved
            ' to another slot would be serialized under the element name of whichever parameter
            ' holds that position.
            Me.InvokeAsync("get_waybills", New Object() {su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment}, Me.get_waybillsOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_waybillsOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybillsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array inside the event argument holds the same single XML node that
                ' the blocking call returns.
                RaiseEvent get_waybillsCompleted(Me, New get_waybillsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_buyer_waybills", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_buyer_waybills(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String) As System.Xml.XmlNode
            ' The same nineteen-slot layout as get_waybills, except that slot four carries
            ' seller_tin where get_waybills carries buyer_tin. The element sent takes the
            ' parameter's name, so the two filters cannot be swapped by calling the other method
            ' with the same argument.
            Dim results() As Object = Me.Invoke("get_buyer_waybills", New Object() {su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_buyer_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String)
            Me.get_buyer_waybillsAsync(su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_buyer_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal userState As Object)
            If (Me.get_buyer_waybillsOperationCompleted Is Nothing) Then
                Me.get_buyer_waybillsOperationCompleted = AddressOf Me.Onget_buyer_waybillsOperationCompleted
            End If
            ' Keep slot four as seller_tin here as well; a buyer_tin placed in that slot would be
            ' sent under the seller_tin element name.
            Me.InvokeAsync("get_buyer_waybills", New Object() {su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment}, Me.get_buyer_waybillsOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_buyer_waybillsOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_buyer_waybillsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_buyer_waybillsCompleted(Me, New get_buyer_waybillsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybills_ex", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybills_ex(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal is_confirmed As System.Nullable(Of Integer)) As System.Xml.XmlNode
            ' Adds a twentieth value, is_confirmed, a Nullable Integer that is sent as nil when
            ' Nothing and sits after comment; otherwise the layout matches get_waybills slot for
            ' slot.
            Dim results() As Object = Me.Invoke("get_waybills_ex", New Object() {su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_waybills_exAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal is_confirmed As System.Nullable(Of Integer))
            Me.get_waybills_exAsync(su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_waybills_exAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal is_confirmed As System.Nullable(Of Integer), ByVal userState As Object)
            If (Me.get_waybills_exOperationCompleted Is Nothing) Then
                Me.get_waybills_exOperationCompleted = AddressOf Me.Onget_waybills_exOperationCompleted
            End If
            ' Twenty values, ending with is_confirmed, in the same order as the blocking call.
            Me.InvokeAsync("get_waybills_ex", New Object() {su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed}, Me.get_waybills_exOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_waybills_exOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybills_exCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybills_exCompleted(Me, New get_waybills_exCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_buyer_waybills_ex", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_buyer_waybills_ex(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal is_confirmed As System.Nullable(Of Integer)) As System.Xml.XmlNode
            ' Combines the buyer-side layout of get_buyer_waybills, with seller_tin in slot four,
            ' with the trailing is_confirmed filter of get_waybills_ex, for twenty values in all.
            Dim results() As Object = Me.Invoke("get_buyer_waybills_ex", New Object() {su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_buyer_waybills_exAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal is_confirmed As System.Nullable(Of Integer))
            Me.get_buyer_waybills_exAsync(su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_buyer_waybills_exAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal is_confirmed As System.Nullable(Of Integer), ByVal userState As Object)
            If (Me.get_buyer_waybills_exOperationCompleted Is Nothing) Then
                Me.get_buyer_waybills_exOperationCompleted = AddressOf Me.Onget_buyer_waybills_exOperationCompleted
            End If
            ' The twenty-value array here must track any change made to get_buyer_waybills_ex,
            ' since the two lists are kept separately.
            Me.InvokeAsync("get_buyer_waybills_ex", New Object() {su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed}, Me.get_buyer_waybills_exOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_buyer_waybills_exOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_buyer_waybills_exCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_buyer_waybills_exCompleted(Me, New get_buyer_waybills_exCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_transporter_waybills", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_transporter_waybills(ByVal su As String, ByVal sp As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal is_confirmed As System.Nullable(Of Integer)) As System.Xml.XmlNode
            ' Unlike the other list queries this one takes no itypes value, so buyer_tin sits in
            ' slot three and the array holds nineteen values including is_confirmed. Code adapted
            ' from get_waybills_ex has to drop itypes to line up with this list.
            Dim results() As Object = Me.Invoke("get_transporter_waybills", New Object() {su, sp, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_transporter_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal is_confirmed As System.Nullable(Of Integer))
            Me.get_transporter_waybillsAsync(su, sp, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_transporter_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal is_confirmed As System.Nullable(Of Integer), ByVal userState As Object)
            If (Me.get_transporter_waybillsOperationCompleted Is Nothing) Then
                Me.get_transporter_waybillsOperationCompleted = AddressOf Me.Onget_transporter_waybillsOperationCompleted
            End If
            ' Nineteen values without itypes, matching the blocking method.
            Me.InvokeAsync("get_transporter_waybills", New Object() {su, sp, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed}, Me.get_transporter_waybillsOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_transporter_waybillsOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_transporter_waybillsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_transporter_waybillsCompleted(Me, New get_transporter_waybillsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/send_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function send_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As String
            ' Among the waybill actions, send_waybill and send_waybil_vd return a String, close,
            ' ref and del return an Integer, and confirm and reject return a Boolean, so each
            ' caller has to read a different result type.
            Dim results() As Object = Me.Invoke("send_waybill", New Object() {su, sp, waybill_id})
            ' The String result is read straight from results(0) with no parsing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub send_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.send_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub send_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            If (Me.send_waybillOperationCompleted Is Nothing) Then
                Me.send_waybillOperationCompleted = AddressOf Me.Onsend_waybillOperationCompleted
            End If
            ' Three values, the id last, as in the blocking call.
            Me.InvokeAsync("send_waybill", New Object() {su, sp, waybill_id}, Me.send_waybillOperationCompleted, userState)
        End Sub
        
        Private Sub Onsend_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.send_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent send_waybillCompleted(Me, New send_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/send_waybil_vd", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function send_waybil_vd(ByVal su As String, ByVal sp As String, ByVal begin_date As Date, ByVal waybill_id As Integer) As String
            ' begin_date is a plain Date, so unlike the list filters it cannot be Nothing. It is
            ' written as an xs:dateTime value whose offset depends on the value's Kind, so local
            ' and unspecified times can reach the service differently. Here the date comes before
            ' waybill_id, whereas send_waybill_transporter takes waybill_id first.
            Dim results() As Object = Me.Invoke("send_waybil_vd", New Object() {su, sp, begin_date, waybill_id})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub send_waybil_vdAsync(ByVal su As String, ByVal sp As String, ByVal begin_date As Date, ByVal waybill_id As Integer)
            Me.send_waybil_vdAsync(su, sp, begin_date, waybill_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub send_waybil_vdAsync(ByVal su As String, ByVal sp As String, ByVal begin_date As Date, ByVal waybill_id As Integer, ByVal userState As Object)
            If (Me.send_waybil_vdOperationCompleted Is Nothing) Then
                Me.send_waybil_vdOperationCompleted = AddressOf Me.Onsend_waybil_vdOperationCompleted
            End If
            ' The date and the id keep the same order as in the blocking method.
            Me.InvokeAsync("send_waybil_vd", New Object() {su, sp, begin_date, waybill_id}, Me.send_waybil_vdOperationCompleted, userState)
        End Sub
        
        Private Sub Onsend_waybil_vdOperationCompleted(ByVal arg As Object)
            If (Not (Me.send_waybil_vdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent send_waybil_vdCompleted(Me, New send_waybil_vdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/close_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function close_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As Integer
            ' CType turns results(0) into an Integer; a missing value would become 0, which
            ' callers cannot tell apart from a genuine 0 result.
            Dim results() As Object = Me.Invoke("close_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub close_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.close_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub close_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            If (Me.close_waybillOperationCompleted Is Nothing) Then
                Me.close_waybillOperationCompleted = AddressOf Me.Onclose_waybillOperationCompleted
            End If
            ' The Integer result reaches subscribers inside the results array of
            ' close_waybillCompletedEventArgs.
            Me.InvokeAsync("close_waybill", New Object() {su, sp, waybill_id}, Me.close_waybillOperationCompleted, userState)
        End Sub
        
        Private Sub Onclose_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.close_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent close_waybillCompleted(Me, New close_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/close_waybill_vd", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function close_waybill_vd(ByVal su As String, ByVal sp As String, ByVal delivery_date As Date, ByVal waybill_id As Integer) As Integer
            ' delivery_date precedes waybill_id, mirroring send_waybil_vd. It is a non-nullable
            ' Date, so a value always has to be supplied.
            Dim results() As Object = Me.Invoke("close_waybill_vd", New Object() {su, sp, delivery_date, waybill_id})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub close_waybill_vdAsync(ByVal su As String, ByVal sp As String, ByVal delivery_date As Date, ByVal waybill_id As Integer)
            Me.close_waybill_vdAsync(su, sp, delivery_date, waybill_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub close_waybill_vdAsync(ByVal su As String, ByVal sp As String, ByVal delivery_date As Date, ByVal waybill_id As Integer, ByVal userState As Object)
            If (Me.close_waybill_vdOperationCompleted Is Nothing) Then
                Me.close_waybill_vdOperationCompleted = AddressOf Me.Onclose_waybill_vdOperationCompleted
            End If
            ' Four values, the date before the id, as in the blocking method.
            Me.InvokeAsync("close_waybill_vd", New Object() {su, sp, delivery_date, waybill_id}, Me.close_waybill_vdOperationCompleted, userState)
        End Sub
        
        Private Sub Onclose_waybill_vdOperationCompleted(ByVal arg As Object)
            If (Not (Me.close_waybill_vdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent close_waybill_vdCompleted(Me, New close_waybill_vdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ref_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ref_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As Integer
            ' Takes the same three values as close_waybill and del_waybill; only the operation
            ' name differs, so a wrong method choice is not caught at compile time.
            Dim results() As Object = Me.Invoke("ref_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ref_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.ref_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ref_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            If (Me.ref_waybillOperationCompleted Is Nothing) Then
                Me.ref_waybillOperationCompleted = AddressOf Me.Onref_waybillOperationCompleted
            End If
            Me.InvokeAsync("ref_waybill", New Object() {su, sp, waybill_id}, Me.ref_waybillOperationCompleted, userState)
        End Sub
        
        Private Sub Onref_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.ref_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ref_waybillCompleted(Me, New ref_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ref_waybill_vd", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ref_waybill_vd(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal comment As String) As Integer
            ' Adds a free-text comment after the id; a Nothing comment is left out of the request
            ' rather than sent empty.
            Dim results() As Object = Me.Invoke("ref_waybill_vd", New Object() {su, sp, waybill_id, comment})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ref_waybill_vdAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal comment As String)
            Me.ref_waybill_vdAsync(su, sp, waybill_id, comment, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ref_waybill_vdAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal comment As String, ByVal userState As Object)
            If (Me.ref_waybill_vdOperationCompleted Is Nothing) Then
                Me.ref_waybill_vdOperationCompleted = AddressOf Me.Onref_waybill_vdOperationCompleted
            End If
            ' comment is the fourth slot here, matching the blocking call.
            Me.InvokeAsync("ref_waybill_vd", New Object() {su, sp, waybill_id, comment}, Me.ref_waybill_vdOperationCompleted, userState)
        End Sub
        
        Private Sub Onref_waybill_vdOperationCompleted(ByVal arg As Object)
            If (Not (Me.ref_waybill_vdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ref_waybill_vdCompleted(Me, New ref_waybill_vdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/del_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function del_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As Integer
            ' Returns an Integer from results(0), like close_waybill and ref_waybill.
            Dim results() As Object = Me.Invoke("del_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub del_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.del_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub del_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            If (Me.del_waybillOperationCompleted Is Nothing) Then
                Me.del_waybillOperationCompleted = AddressOf Me.Ondel_waybillOperationCompleted
            End If
            ' Same three-value array as del_waybill.
            Me.InvokeAsync("del_waybill", New Object() {su, sp, waybill_id}, Me.del_waybillOperationCompleted, userState)
        End Sub
        
        Private Sub Ondel_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.del_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent del_waybillCompleted(Me, New del_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/confirm_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function confirm_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As Boolean
            ' confirm_waybill and reject_waybill take the same three values, so calling the wrong
            ' one compiles without complaint; the Boolean comes from results(0).
            Dim results() As Object = Me.Invoke("confirm_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub confirm_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.confirm_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub confirm_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            If (Me.confirm_waybillOperationCompleted Is Nothing) Then
                Me.confirm_waybillOperationCompleted = AddressOf Me.Onconfirm_waybillOperationCompleted
            End If
            ' Three values, the id last.
            Me.InvokeAsync("confirm_waybill", New Object() {su, sp, waybill_id}, Me.confirm_waybillOperationCompleted, userState)
        End Sub
        
        Private Sub Onconfirm_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.confirm_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent confirm_waybillCompleted(Me, New confirm_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/reject_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function reject_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As Boolean
            ' The Boolean comes from results(0) in the same way as for confirm_waybill.
            Dim results() As Object = Me.Invoke("reject_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub reject_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.reject_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub reject_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            If (Me.reject_waybillOperationCompleted Is Nothing) Then
                Me.reject_waybillOperationCompleted = AddressOf Me.Onreject_waybillOperationCompleted
            End If
            ' Same array as the blocking reject_waybill call.
            Me.InvokeAsync("reject_waybill", New Object() {su, sp, waybill_id}, Me.reject_waybillOperationCompleted, userState)
        End Sub
        
        Private Sub Onreject_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.reject_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent reject_waybillCompleted(Me, New reject_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/save_waybill_transporter", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function save_waybill_transporter(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal car_number As String, ByVal driver_tin As String, ByVal chek_driver_tin As Integer, ByVal driver_name As String, ByVal trans_id As Integer, ByVal trans_txt As String, ByVal reception_info As String, ByVal receiver_info As String) As Integer
            ' Eleven values go out. chek_driver_tin and trans_id are Integers written as integer
            ' elements between the String fields, so their positions in this array matter as much
            ' as those of the strings.
            Dim results() As Object = Me.Invoke("save_waybill_transporter", New Object() {su, sp, waybill_id, car_number, driver_tin, chek_driver_tin, driver_name, trans_id, trans_txt, reception_info, receiver_info})
            ' The Integer reply is read from results(0).
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub save_waybill_transporterAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal car_number As String, ByVal driver_tin As String, ByVal chek_driver_tin As Integer, ByVal driver_name As String, ByVal trans_id As Integer, ByVal trans_txt As String, ByVal reception_info As String, ByVal receiver_info As String)
            Me.save_waybill_transporterAsync(su, sp, waybill_id, car_number, driver_tin, chek_driver_tin, driver_name, trans_id, trans_txt, reception_info, receiver_info, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub save_waybill_transporterAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal car_number As String, ByVal driver_tin As String, ByVal chek_driver_tin As Integer, ByVal driver_name As String, ByVal trans_id As Integer, ByVal trans_txt As String, ByVal reception_info As String, ByVal receiver_info As String, ByVal userState As Object)
            If (Me.save_waybill_transporterOperationCompleted Is Nothing) Then
                Me.save_waybill_transporterOperationCompleted = AddressOf Me.Onsave_waybill_transporterOperationCompleted
            End If
            ' All eleven values in the order of the blocking method; a String Nothing among them
            ' is left out of the request.
            Me.InvokeAsync("save_waybill_transporter", New Object() {su, sp, waybill_id, car_number, driver_tin, chek_driver_tin, driver_name, trans_id, trans_txt, reception_info, receiver_info}, Me.save_waybill_transporterOperationCompleted, userState)
        End Sub
        
        Private Sub Onsave_waybill_transporterOperationCompleted(ByVal arg As Object)
            If (Not (Me.save_waybill_transporterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent save_waybill_transporterCompleted(Me, New save_waybill_transporterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/send_waybill_transporter", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function send_waybill_transporter(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal begin_date As Date, ByRef waybill_number As String) As Integer
            ' Sends four values; waybill_number is output-only, so an initial value passed in is
            ' neither sent nor kept.
            Dim results() As Object = Me.Invoke("send_waybill_transporter", New Object() {su, sp, waybill_id, begin_date})
            ' waybill_number is filled from results(1) before the Integer in results(0) is
            ' returned; if Invoke throws, it keeps the caller's value.
            waybill_number = CType(results(1),String)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub send_waybill_transporterAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal begin_date As Date)
            ' The Async forms have no waybill_number parameter; that value arrives only in the
            ' results array of the completed event, at index 1.
            Me.send_waybill_transporterAsync(su, sp, waybill_id, begin_date, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub send_waybill_transporterAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal begin_date As Date, ByVal userState As Object)
            If (Me.send_waybill_transporterOperationCompleted Is Nothing) Then
                Me.send_waybill_transporterOperationCompleted = AddressOf Me.Onsend_waybill_transporterOperationCompleted
            End If
            Me.InvokeAsync("send_waybill_transporter", New Object() {su, sp, waybill_id, begin_date}, Me.send_waybill_transporterOperationCompleted, userState)
        End Sub
        
        Private Sub Onsend_waybill_transporterOperationCompleted(ByVal arg As Object)
            If (Not (Me.send_waybill_transporterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent send_waybill_transporterCompleted(Me, New send_waybill_transporterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/close_waybill_transporter", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function close_waybill_transporter(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal reception_info As String, ByVal receiver_info As String, ByVal delivery_date As Date) As Integer
            ' delivery_date is the last value here, whereas close_waybill_vd takes the date before
            ' the id.
            Dim results() As Object = Me.Invoke("close_waybill_transporter", New Object() {su, sp, waybill_id, reception_info, receiver_info, delivery_date})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub close_waybill_transporterAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal reception_info As String, ByVal receiver_info As String, ByVal delivery_date As Date)
            Me.close_waybill_transporterAsync(su, sp, waybill_id, reception_info, receiver_info, delivery_date, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub close_waybill_transporterAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal reception_info As String, ByVal receiver_info As String, ByVal delivery_date As Date, ByVal userState As Object)
            If (Me.close_waybill_transporterOperationCompleted Is Nothing) Then
                Me.close_waybill_transporterOperationCompleted = AddressOf Me.Onclose_waybill_transporterOperationCompleted
            End If
            ' Six values, ending with delivery_date, as in the blocking call.
            Me.InvokeAsync("close_waybill_transporter", New Object() {su, sp, waybill_id, reception_info, receiver_info, delivery_date}, Me.close_waybill_transporterOperationCompleted, userState)
        End Sub
        
        Private Sub Onclose_waybill_transporterOperationCompleted(ByVal arg As Object)
            If (Not (Me.close_waybill_transporterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent close_waybill_transporterCompleted(Me, New close_waybill_transporterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/save_invoice", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function save_invoice(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal in_inv_id As Integer, ByRef out_inv_id As Integer) As Integer
            ' in_inv_id goes out with the request, while out_inv_id is a separate output read from
            ' results(1). For example, a response giving 0 and 345 returns 0 and sets out_inv_id
            ' to 345.
            Dim results() As Object = Me.Invoke("save_invoice", New Object() {su, sp, waybill_id, in_inv_id})
            ' Assigned before the return, so out_inv_id holds the service's value whenever Invoke
            ' succeeds.
            out_inv_id = CType(results(1),Integer)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub save_invoiceAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal in_inv_id As Integer)
            Me.save_invoiceAsync(su, sp, waybill_id, in_inv_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub save_invoiceAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal in_inv_id As Integer, ByVal userState As Object)
            If (Me.save_invoiceOperationCompleted Is Nothing) Then
                Me.save_invoiceOperationCompleted = AddressOf Me.Onsave_invoiceOperationCompleted
            End If
            ' Only in_inv_id is sent; the output id reaches subscribers in the results array at
            ' index 1.
            Me.InvokeAsync("save_invoice", New Object() {su, sp, waybill_id, in_inv_id}, Me.save_invoiceOperationCompleted, userState)
        End Sub
        
        Private Sub Onsave_invoiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.save_invoiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent save_invoiceCompleted(Me, New save_invoiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/save_waybill_tamplate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function save_waybill_tamplate(ByVal su As String, ByVal sp As String, ByVal v_name As String, ByVal waybill As System.Xml.XmlNode) As Integer
            ' Sends a name and a waybill XmlNode and returns an Integer from results(0).
            Dim results() As Object = Me.Invoke("save_waybill_tamplate", New Object() {su, sp, v_name, waybill})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub save_waybill_tamplateAsync(ByVal su As String, ByVal sp As String, ByVal v_name As String, ByVal waybill As System.Xml.XmlNode)
            Me.save_waybill_tamplateAsync(su, sp, v_name, waybill, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub save_waybill_tamplateAsync(ByVal su As String, ByVal sp As String, ByVal v_name As String, ByVal waybill As System.Xml.XmlNode, ByVal userState As Object)
            If (Me.save_waybill_tamplateOperationCompleted Is Nothing) Then
                Me.save_waybill_tamplateOperationCompleted = AddressOf Me.Onsave_waybill_tamplateOperationCompleted
            End If
            ' The node is held by reference in this array until the request is written, as with
            ' save_waybillAsync.
            Me.InvokeAsync("save_waybill_tamplate", New Object() {su, sp, v_name, waybill}, Me.save_waybill_tamplateOperationCompleted, userState)
        End Sub
        
        Private Sub Onsave_waybill_tamplateOperationCompleted(ByVal arg As Object)
            If (Not (Me.save_waybill_tamplateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent save_waybill_tamplateCompleted(Me, New save_waybill_tamplateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill_tamplates", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill_tamplates(ByVal su As String, ByVal sp As String, ByRef waybill_tamplates As System.Xml.XmlNode) As Integer
            ' The templates XML is an output in results(1), while results(0) carries an Integer;
            ' the XML is assigned whatever that Integer is.
            Dim results() As Object = Me.Invoke("get_waybill_tamplates", New Object() {su, sp})
            ' Assigned before the return, so the caller's variable is replaced even when the
            ' service sends no templates.
            waybill_tamplates = CType(results(1),System.Xml.XmlNode)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_waybill_tamplatesAsync(ByVal su As String, ByVal sp As String)
            Me.get_waybill_tamplatesAsync(su, sp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_waybill_tamplatesAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            If (Me.get_waybill_tamplatesOperationCompleted Is Nothing) Then
                Me.get_waybill_tamplatesOperationCompleted = AddressOf Me.Onget_waybill_tamplatesOperationCompleted
            End If
            Me.InvokeAsync("get_waybill_tamplates", New Object() {su, sp}, Me.get_waybill_tamplatesOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_waybill_tamplatesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybill_tamplatesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybill_tamplatesCompleted(Me, New get_waybill_tamplatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_c_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_c_waybill(ByVal su As String, ByVal sp As String, ByVal s_dt As Date, ByVal e_dt As Date, ByRef waybill_tamplates As System.Xml.XmlNode) As Integer
            ' Sends a date range as s_dt and e_dt. The output parameter shares the name
            ' waybill_tamplates with get_waybill_tamplates but is filled from this call's own
            ' results(1).
            Dim results() As Object = Me.Invoke("get_c_waybill", New Object() {su, sp, s_dt, e_dt})
            waybill_tamplates = CType(results(1),System.Xml.XmlNode)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_c_waybillAsync(ByVal su As String, ByVal sp As String, ByVal s_dt As Date, ByVal e_dt As Date)
            Me.get_c_waybillAsync(su, sp, s_dt, e_dt, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_c_waybillAsync(ByVal su As String, ByVal sp As String, ByVal s_dt As Date, ByVal e_dt As Date, ByVal userState As Object)
            If (Me.get_c_waybillOperationCompleted Is Nothing) Then
                Me.get_c_waybillOperationCompleted = AddressOf Me.Onget_c_waybillOperationCompleted
            End If
            ' Both dates are non-nullable, so the Async call always sends a full range.
            Me.InvokeAsync("get_c_waybill", New Object() {su, sp, s_dt, e_dt}, Me.get_c_waybillOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_c_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_c_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_c_waybillCompleted(Me, New get_c_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill_tamplate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill_tamplate(ByVal su As String, ByVal sp As String, ByVal id As Integer, ByRef waybill_tamplate As System.Xml.XmlNode) As Integer
            ' Fetches one template by id: the Integer comes from results(0) and the template XML
            ' from results(1).
            Dim results() As Object = Me.Invoke("get_waybill_tamplate", New Object() {su, sp, id})
            waybill_tamplate = CType(results(1),System.Xml.XmlNode)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_waybill_tamplateAsync(ByVal su As String, ByVal sp As String, ByVal id As Integer)
            Me.get_waybill_tamplateAsync(su, sp, id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_waybill_tamplateAsync(ByVal su As String, ByVal sp As String, ByVal id As Integer, ByVal userState As Object)
            If (Me.get_waybill_tamplateOperationCompleted Is Nothing) Then
                Me.get_waybill_tamplateOperationCompleted = AddressOf Me.Onget_waybill_tamplateOperationCompleted
            End If
            ' The id is boxed into the array alongside su and sp.
            Me.InvokeAsync("get_waybill_tamplate", New Object() {su, sp, id}, Me.get_waybill_tamplateOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_waybill_tamplateOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybill_tamplateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybill_tamplateCompleted(Me, New get_waybill_tamplateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/delete_waybill_tamplate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function delete_waybill_tamplate(ByVal su As String, ByVal sp As String, ByVal id As Integer) As Integer
            ' Returns the Integer in results(0) with no output values.
            Dim results() As Object = Me.Invoke("delete_waybill_tamplate", New Object() {su, sp, id})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub delete_waybill_tamplateAsync(ByVal su As String, ByVal sp As String, ByVal id As Integer)
            Me.delete_waybill_tamplateAsync(su, sp, id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub delete_waybill_tamplateAsync(ByVal su As String, ByVal sp As String, ByVal id As Integer, ByVal userState As Object)
            If (Me.delete_waybill_tamplateOperationCompleted Is Nothing) Then
                Me.delete_waybill_tamplateOperationCompleted = AddressOf Me.Ondelete_waybill_tamplateOperationCompleted
            End If
            Me.InvokeAsync("delete_waybill_tamplate", New Object() {su, sp, id}, Me.delete_waybill_tamplateOperationCompleted, userState)
        End Sub
        
        Private Sub Ondelete_waybill_tamplateOperationCompleted(ByVal arg As Object)
            If (Not (Me.delete_waybill_tamplateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent delete_waybill_tamplateCompleted(Me, New delete_waybill_tamplateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/save_bar_code", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function save_bar_code(ByVal su As String, ByVal sp As String, ByVal bar_code As String, ByVal goods_name As String, ByVal unit_id As Integer, ByVal unit_txt As String, ByVal a_id As Integer) As Integer
            ' Seven values go out; unit_id and a_id are Integers placed after the String fields
            ' they follow in the parameter list.
            Dim results() As Object = Me.Invoke("save_bar_code", New Object() {su, sp, bar_code, goods_name, unit_id, unit_txt, a_id})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub save_bar_codeAsync(ByVal su As String, ByVal sp As String, ByVal bar_code As String, ByVal goods_name As String, ByVal unit_id As Integer, ByVal unit_txt As String, ByVal a_id As Integer)
            Me.save_bar_codeAsync(su, sp, bar_code, goods_name, unit_id, unit_txt, a_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub save_bar_codeAsync(ByVal su As String, ByVal sp As String, ByVal bar_code As String, ByVal goods_name As String, ByVal unit_id As Integer, ByVal unit_txt As String, ByVal a_id As Integer, ByVal userState As Object)
            If (Me.save_bar_codeOperationCompleted Is Nothing) Then
                Me.save_bar_codeOperationCompleted = AddressOf Me.Onsave_bar_codeOperationCompleted
            End If
            ' Keep the seven values in the order of the blocking method; unit_txt sits between the
            ' two Integers.
            Me.InvokeAsync("save_bar_code", New Object() {su, sp, bar_code, goods_name, unit_id, unit_txt, a_id}, Me.save_bar_codeOperationCompleted, userState)
        End Sub
        
        Private Sub Onsave_bar_codeOperationCompleted(ByVal arg As Object)
            If (Not (Me.save_bar_codeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent save_bar_codeCompleted(Me, New save_bar_codeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/delete_bar_code", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function delete_bar_code(ByVal su As String, ByVal sp As String, ByVal bar_code As String) As Integer
            ' Sends the bar_code String and returns the Integer in results(0).
            Dim results() As Object = Me.Invoke("delete_bar_code", New Object() {su, sp, bar_code})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub delete_bar_codeAsync(ByVal su As String, ByVal sp As String, ByVal bar_code As String)
            Me.delete_bar_codeAsync(su, sp, bar_code, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub delete_bar_codeAsync(ByVal su As String, ByVal sp As String, ByVal bar_code As String, ByVal userState As Object)
            If (Me.delete_bar_codeOperationCompleted Is Nothing) Then
                Me.delete_bar_codeOperationCompleted = AddressOf Me.Ondelete_bar_codeOperationCompleted
            End If
            Me.InvokeAsync("delete_bar_code", New Object() {su, sp, bar_code}, Me.delete_bar_codeOperationCompleted, userState)
        End Sub
        
        Private Sub Ondelete_bar_codeOperationCompleted(ByVal arg As Object)
            If (Not (Me.delete_bar_codeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent delete_bar_codeCompleted(Me, New delete_bar_codeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_bar_codes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_bar_codes(ByVal su As String, ByVal sp As String, ByVal bar_code As String, ByRef bar_codes As System.Xml.XmlNode) As Integer
            ' bar_code is sent as the search value, and the matching codes come back as XML in
            ' results(1), next to the Integer in results(0).
            Dim results() As Object = Me.Invoke("get_bar_codes", New Object() {su, sp, bar_code})
            bar_codes = CType(results(1),System.Xml.XmlNode)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_bar_codesAsync(ByVal su As String, ByVal sp As String, ByVal bar_code As String)
            Me.get_bar_codesAsync(su, sp, bar_code, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_bar_codesAsync(ByVal su As String, ByVal sp As String, ByVal bar_code As String, ByVal userState As Object)
            If (Me.get_bar_codesOperationCompleted Is Nothing) Then
                Me.get_bar_codesOperationCompleted = AddressOf Me.Onget_bar_codesOperationCompleted
            End If
            ' The output XML reaches subscribers only through the results array, at index 1.
            Me.InvokeAsync("get_bar_codes", New Object() {su, sp, bar_code}, Me.get_bar_codesOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_bar_codesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_bar_codesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_bar_codesCompleted(Me, New get_bar_codesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/save_car_numbers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function save_car_numbers(ByVal su As String, ByVal sp As String, ByVal car_number As String) As Integer
            ' Sends car_number and returns the Integer in results(0).
            Dim results() As Object = Me.Invoke("save_car_numbers", New Object() {su, sp, car_number})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub save_car_numbersAsync(ByVal su As String, ByVal sp As String, ByVal car_number As String)
            Me.save_car_numbersAsync(su, sp, car_number, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub save_car_numbersAsync(ByVal su As String, ByVal sp As String, ByVal car_number As String, ByVal userState As Object)
            If (Me.save_car_numbersOperationCompleted Is Nothing) Then
                Me.save_car_numbersOperationCompleted = AddressOf Me.Onsave_car_numbersOperationCompleted
            End If
            Me.InvokeAsync("save_car_numbers", New Object() {su, sp, car_number}, Me.save_car_numbersOperationCompleted, userState)
        End Sub
        
        Private Sub Onsave_car_numbersOperationCompleted(ByVal arg As Object)
            If (Not (Me.save_car_numbersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent save_car_numbersCompleted(Me, New save_car_numbersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/delete_car_numbers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function delete_car_numbers(ByVal su As String, ByVal sp As String, ByVal car_number As String) As Integer
            ' Same three-value request as save_car_numbers under another operation name.
            Dim results() As Object = Me.Invoke("delete_car_numbers", New Object() {su, sp, car_number})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub delete_car_numbersAsync(ByVal su As String, ByVal sp As String, ByVal car_number As String)
            Me.delete_car_numbersAsync(su, sp, car_number, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub delete_car_numbersAsync(ByVal su As String, ByVal sp As String, ByVal car_number As String, ByVal userState As Object)
            If (Me.delete_car_numbersOperationCompleted Is Nothing) Then
                Me.delete_car_numbersOperationCompleted = AddressOf Me.Ondelete_car_numbersOperationCompleted
            End If
            Me.InvokeAsync("delete_car_numbers", New Object() {su, sp, car_number}, Me.delete_car_numbersOperationCompleted, userState)
        End Sub
        
        Private Sub Ondelete_car_numbersOperationCompleted(ByVal arg As Object)
            If (Not (Me.delete_car_numbersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent delete_car_numbersCompleted(Me, New delete_car_numbersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_car_numbers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_car_numbers(ByVal su As String, ByVal sp As String, ByRef car_numbers As System.Xml.XmlNode) As Integer
            ' Sends only su and sp; the list comes back as XML in results(1) and an Integer in
            ' results(0).
            Dim results() As Object = Me.Invoke("get_car_numbers", New Object() {su, sp})
            car_numbers = CType(results(1),System.Xml.XmlNode)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_car_numbersAsync(ByVal su As String, ByVal sp As String)
            Me.get_car_numbersAsync(su, sp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_car_numbersAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            If (Me.get_car_numbersOperationCompleted Is Nothing) Then
                Me.get_car_numbersOperationCompleted = AddressOf Me.Onget_car_numbersOperationCompleted
            End If
            ' Two values out, with no output slots in the request.
            Me.InvokeAsync("get_car_numbers", New Object() {su, sp}, Me.get_car_numbersOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_car_numbersOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_car_numbersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_car_numbersCompleted(Me, New get_car_numbersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_name_from_tin", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_name_from_tin(ByVal su As String, ByVal sp As String, ByVal tin As String) As String
            ' Sends tin and returns the String in results(0).
            Dim results() As Object = Me.Invoke("get_name_from_tin", New Object() {su, sp, tin})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_name_from_tinAsync(ByVal su As String, ByVal sp As String, ByVal tin As String)
            Me.get_name_from_tinAsync(su, sp, tin, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_name_from_tinAsync(ByVal su As String, ByVal sp As String, ByVal tin As String, ByVal userState As Object)
            If (Me.get_name_from_tinOperationCompleted Is Nothing) Then
                Me.get_name_from_tinOperationCompleted = AddressOf Me.Onget_name_from_tinOperationCompleted
            End If
            Me.InvokeAsync("get_name_from_tin", New Object() {su, sp, tin}, Me.get_name_from_tinOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_name_from_tinOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_name_from_tinCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_name_from_tinCompleted(Me, New get_name_from_tinCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_error_codes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_error_codes(ByVal su As String, ByVal sp As String) As System.Xml.XmlNode
            ' A two-value lookup returning raw XML from results(0).
            Dim results() As Object = Me.Invoke("get_error_codes", New Object() {su, sp})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_error_codesAsync(ByVal su As String, ByVal sp As String)
            Me.get_error_codesAsync(su, sp, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_error_codesAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            If (Me.get_error_codesOperationCompleted Is Nothing) Then
                Me.get_error_codesOperationCompleted = AddressOf Me.Onget_error_codesOperationCompleted
            End If
            Me.InvokeAsync("get_error_codes", New Object() {su, sp}, Me.get_error_codesOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_error_codesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_error_codesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_error_codesCompleted(Me, New get_error_codesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_tin_from_un_id", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_tin_from_un_id(ByVal su As String, ByVal sp As String, ByVal un_id As Integer, ByRef name As String) As String
            ' Two Strings come back: the return value from results(0) and name from results(1).
            ' name is output-only, so its incoming value is never sent.
            Dim results() As Object = Me.Invoke("get_tin_from_un_id", New Object() {su, sp, un_id})
            name = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_tin_from_un_idAsync(ByVal su As String, ByVal sp As String, ByVal un_id As Integer)
            Me.get_tin_from_un_idAsync(su, sp, un_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_tin_from_un_idAsync(ByVal su As String, ByVal sp As String, ByVal un_id As Integer, ByVal userState As Object)
            If (Me.get_tin_from_un_idOperationCompleted Is Nothing) Then
                Me.get_tin_from_un_idOperationCompleted = AddressOf Me.Onget_tin_from_un_idOperationCompleted
            End If
            ' The name output is available to subscribers only in the results array at index 1.
            Me.InvokeAsync("get_tin_from_un_id", New Object() {su, sp, un_id}, Me.get_tin_from_un_idOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_tin_from_un_idOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_tin_from_un_idCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_tin_from_un_idCompleted(Me, New get_tin_from_un_idCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_payer_type_from_un_id", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_payer_type_from_un_id(ByVal su As String, ByVal sp As String, ByVal un_id As Integer) As Integer
            ' Returns the Integer in results(0); a missing value would read as 0.
            Dim results() As Object = Me.Invoke("get_payer_type_from_un_id", New Object() {su, sp, un_id})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_payer_type_from_un_idAsync(ByVal su As String, ByVal sp As String, ByVal un_id As Integer)
            Me.get_payer_type_from_un_idAsync(su, sp, un_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_payer_type_from_un_idAsync(ByVal su As String, ByVal sp As String, ByVal un_id As Integer, ByVal userState As Object)
            If (Me.get_payer_type_from_un_idOperationCompleted Is Nothing) Then
                Me.get_payer_type_from_un_idOperationCompleted = AddressOf Me.Onget_payer_type_from_un_idOperationCompleted
            End If
            Me.InvokeAsync("get_payer_type_from_un_id", New Object() {su, sp, un_id}, Me.get_payer_type_from_un_idOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_payer_type_from_un_idOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_payer_type_from_un_idCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_payer_type_from_un_idCompleted(Me, New get_payer_type_from_un_idCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/is_vat_payer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function is_vat_payer(ByVal su As String, ByVal sp As String, ByVal un_id As Integer) As Boolean
            ' Keyed by the Integer un_id, whereas is_vat_payer_tin asks the same kind of question
            ' with a String tin.
            Dim results() As Object = Me.Invoke("is_vat_payer", New Object() {su, sp, un_id})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub is_vat_payerAsync(ByVal su As String, ByVal sp As String, ByVal un_id As Integer)
            Me.is_vat_payerAsync(su, sp, un_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub is_vat_payerAsync(ByVal su As String, ByVal sp As String, ByVal un_id As Integer, ByVal userState As Object)
            If (Me.is_vat_payerOperationCompleted Is Nothing) Then
                Me.is_vat_payerOperationCompleted = AddressOf Me.Onis_vat_payerOperationCompleted
            End If
            Me.InvokeAsync("is_vat_payer", New Object() {su, sp, un_id}, Me.is_vat_payerOperationCompleted, userState)
        End Sub
        
        Private Sub Onis_vat_payerOperationCompleted(ByVal arg As Object)
            If (Not (Me.is_vat_payerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent is_vat_payerCompleted(Me, New is_vat_payerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/is_vat_payer_tin", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function is_vat_payer_tin(ByVal su As String, ByVal sp As String, ByVal tin As String) As Boolean
            ' The String counterpart of is_vat_payer; the Boolean comes from results(0).
            Dim results() As Object = Me.Invoke("is_vat_payer_tin", New Object() {su, sp, tin})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub is_vat_payer_tinAsync(ByVal su As String, ByVal sp As String, ByVal tin As String)
            Me.is_vat_payer_tinAsync(su, sp, tin, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub is_vat_payer_tinAsync(ByVal su As String, ByVal sp As String, ByVal tin As String, ByVal userState As Object)
            If (Me.is_vat_payer_tinOperationCompleted Is Nothing) Then
                Me.is_vat_payer_tinOperationCompleted = AddressOf Me.Onis_vat_payer_tinOperationCompleted
            End If
            Me.InvokeAsync("is_vat_payer_tin", New Object() {su, sp, tin}, Me.is_vat_payer_tinOperationCompleted, userState)
        End Sub
        
        Private Sub Onis_vat_payer_tinOperationCompleted(ByVal arg As Object)
            If (Not (Me.is_vat_payer_tinCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent is_vat_payer_tinCompleted(Me, New is_vat_payer_tinCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_adjusted_waybills", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_adjusted_waybills(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As System.Xml.XmlNode
            ' Keyed by waybill_id and returning XML, while get_adjusted_waybill below is keyed by
            ' a plain id.
            Dim results() As Object = Me.Invoke("get_adjusted_waybills", New Object() {su, sp, waybill_id})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_adjusted_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.get_adjusted_waybillsAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_adjusted_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            If (Me.get_adjusted_waybillsOperationCompleted Is Nothing) Then
                Me.get_adjusted_waybillsOperationCompleted = AddressOf Me.Onget_adjusted_waybillsOperationCompleted
            End If
            Me.InvokeAsync("get_adjusted_waybills", New Object() {su, sp, waybill_id}, Me.get_adjusted_waybillsOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_adjusted_waybillsOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_adjusted_waybillsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_adjusted_waybillsCompleted(Me, New get_adjusted_waybillsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_adjusted_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_adjusted_waybill(ByVal su As String, ByVal sp As String, ByVal id As Integer) As System.Xml.XmlNode
            ' Same shape as get_adjusted_waybills, with the id parameter named id.
            Dim results() As Object = Me.Invoke("get_adjusted_waybill", New Object() {su, sp, id})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_adjusted_waybillAsync(ByVal su As String, ByVal sp As String, ByVal id As Integer)
            Me.get_adjusted_waybillAsync(su, sp, id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_adjusted_waybillAsync(ByVal su As String, ByVal sp As String, ByVal id As Integer, ByVal userState As Object)
            If (Me.get_adjusted_waybillOperationCompleted Is Nothing) Then
                Me.get_adjusted_waybillOperationCompleted = AddressOf Me.Onget_adjusted_waybillOperationCompleted
            End If
            Me.InvokeAsync("get_adjusted_waybill", New Object() {su, sp, id}, Me.get_adjusted_waybillOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_adjusted_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_adjusted_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_adjusted_waybillCompleted(Me, New get_adjusted_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_print_pdf", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_print_pdf(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The return value is marked base64Binary, so the serializer decodes the response
            ' element's base64 text into this byte array; callers get raw bytes that they can
            ' write to a file or stream without further decoding.
            Dim results() As Object = Me.Invoke("get_print_pdf", New Object() {su, sp, waybill_id})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_print_pdfAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.get_print_pdfAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_print_pdfAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            If (Me.get_print_pdfOperationCompleted Is Nothing) Then
                Me.get_print_pdfOperationCompleted = AddressOf Me.Onget_print_pdfOperationCompleted
            End If
            ' The byte array reaches subscribers through the results array at index 0.
            Me.InvokeAsync("get_print_pdf", New Object() {su, sp, waybill_id}, Me.get_print_pdfOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_print_pdfOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_print_pdfCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_print_pdfCompleted(Me, New get_print_pdfCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill_goods_list", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill_goods_list(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String) As System.Xml.XmlNode
            ' Uses the same nineteen-value layout as get_waybills, nil handling included.
            Dim results() As Object = Me.Invoke("get_waybill_goods_list", New Object() {su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_waybill_goods_listAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String)
            Me.get_waybill_goods_listAsync(su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_waybill_goods_listAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal userState As Object)
            If (Me.get_waybill_goods_listOperationCompleted Is Nothing) Then
                Me.get_waybill_goods_listOperationCompleted = AddressOf Me.Onget_waybill_goods_listOperationCompleted
            End If
            ' Must stay in step with the blocking method's nineteen-slot order.
            Me.InvokeAsync("get_waybill_goods_list", New Object() {su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment}, Me.get_waybill_goods_listOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_waybill_goods_listOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybill_goods_listCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybill_goods_listCompleted(Me, New get_waybill_goods_listCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_buyer_waybilll_goods_list", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_buyer_waybilll_goods_list(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String) As System.Xml.XmlNode
            ' The operation name, with its triple l, is sent to the service as written and is also
            ' the key InvokeAsync uses to find this method, so it cannot be corrected on this side
            ' alone. The layout matches get_buyer_waybills, with seller_tin in slot four.
            Dim results() As Object = Me.Invoke("get_buyer_waybilll_goods_list", New Object() {su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        '''<remarks/>
        Public Overloads Sub get_buyer_waybilll_goods_listAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String)
            Me.get_buyer_waybilll_goods_listAsync(su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub get_buyer_waybilll_goods_listAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal userState As Object)
            If (Me.get_buyer_waybilll_goods_listOperationCompleted Is Nothing) Then
                Me.get_buyer_waybilll_goods_listOperationCompleted = AddressOf Me.Onget_buyer_waybilll_goods_listOperationCompleted
            End If
            ' Nineteen values in the same order as the blocking call.
            Me.InvokeAsync("get_buyer_waybilll_goods_list", New Object() {su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment}, Me.get_buyer_waybilll_goods_listOperationCompleted, userState)
        End Sub
        
        Private Sub Onget_buyer_waybilll_goods_listOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_buyer_waybilll_goods_listCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_buyer_waybilll_goods_listCompleted(Me, New get_buyer_waybilll_goods_listCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Passes straight to the base method, which cancels the pending call that was started
            ' with this userState; calls started with a Nothing userState give the caller no state
            ' object of its own to pass here.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as local for the credential rule: only an absolute
        ''' address whose host is localhost, compared without regard to case, on port 1024 or above
        ''' qualifies.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing yields False before any Uri is built.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor accepts only absolute addresses, so a relative or malformed
            ' string throws UriFormatException out of this function and therefore out of the
            ' constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Example: a localhost address on port 8080 gives True; the same host with no port
            ' uses the scheme default of 80 and gives False; a numeric loopback address fails the
            ' host comparison and gives False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
