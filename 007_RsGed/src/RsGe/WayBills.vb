' Wraps a SOAP web service that handles waybills. Every remote operation has one blocking method
' that calls Invoke and casts the returned object array, plus a pair of Async methods that call
' InvokeAsync and report back through a Completed event of the same name. Each operation owns a
' SendOrPostCallback field. The field is filled on the first async call and then reused, and it
' points at a private handler that turns the base InvokeCompletedEventArgs into the operation's
' own event args. The constructor reads the endpoint from application settings and turns on
' default credentials when that endpoint is localhost on port 1024 or higher. The shadowed Url and
' UseDefaultCredentials properties keep that choice consistent when either one changes later.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RsGe
    
    ''' <summary>
    ''' Inherits SoapHttpClientProtocol, which builds the HTTP request and the SOAP envelope and
    ''' runs the XML serialization. This class only supplies, for each operation, the operation
    ''' name, the ordered argument array and the cast of the result. The binding attribute names the
    ''' WSDL binding. Each method's SoapDocumentMethodAttribute gives the SOAPAction and the request
    ''' and response namespaces, and these must match the service contract or requests will not line
    ''' up with what the service expects. DebuggerStepThrough makes the debugger step over these
    ''' thin wrappers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.7905"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WayBillsSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class WayBills
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for what_is_my_ipAsync. It stays Nothing until the first async call,
        ''' then holds a delegate to Onwhat_is_my_ipOperationCompleted that every later call reuses
        ''' instead of allocating a new one.
        ''' </summary>
        Private what_is_my_ipOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached delegate that routes get_server_timeAsync completions to
        ''' Onget_server_timeOperationCompleted; it is Nothing until that async method first runs.
        ''' </summary>
        Private get_server_timeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the callback for create_service_userAsync, created lazily on the first async call
        ''' and shared by every later one.
        ''' </summary>
        Private create_service_userOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily built callback that sends update_service_userAsync completions to
        ''' Onupdate_service_userOperationCompleted.
        ''' </summary>
        Private update_service_userOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for get_service_usersAsync, filled on first use so repeated async calls do not
        ''' create new delegates.
        ''' </summary>
        Private get_service_usersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for chek_service_userAsync; its handler raises
        ''' chek_service_userCompleted.
        ''' </summary>
        Private chek_service_userOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for get_akciz_codesAsync, assigned the first time that method runs.
        ''' </summary>
        Private get_akciz_codesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate that forwards get_waybill_typesAsync results to the matching private handler;
        ''' Nothing until first needed.
        ''' </summary>
        Private get_waybill_typesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily created callback for get_waybill_unitsAsync completions.
        ''' </summary>
        Private get_waybill_unitsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the get_trans_typesAsync completion delegate once the first async call has created
        ''' it.
        ''' </summary>
        Private get_trans_typesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback that routes get_wood_typesAsync completions to
        ''' Onget_wood_typesOperationCompleted.
        ''' </summary>
        Private get_wood_typesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for save_waybillAsync, built on first use and reused afterwards.
        ''' </summary>
        Private save_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for get_waybillAsync; its handler raises get_waybillCompleted when a listener
        ''' is attached.
        ''' </summary>
        Private get_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily filled completion delegate for get_waybill_by_numberAsync.
        ''' </summary>
        Private get_waybill_by_numberOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback shared by all get_waybillsAsync calls on this instance once the first has
        ''' created it.
        ''' </summary>
        Private get_waybillsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for get_buyer_waybillsAsync, Nothing until that async method first
        ''' runs.
        ''' </summary>
        Private get_buyer_waybillsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for get_waybills_exAsync completions.
        ''' </summary>
        Private get_waybills_exOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the delegate that hands get_buyer_waybills_exAsync results to its private handler.
        ''' </summary>
        Private get_buyer_waybills_exOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for get_transporter_waybillsAsync, created once per client instance.
        ''' </summary>
        Private get_transporter_waybillsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily created delegate for send_waybillAsync completions.
        ''' </summary>
        Private send_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for send_waybil_vdAsync; its handler raises send_waybil_vdCompleted.
        ''' </summary>
        Private send_waybil_vdOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for close_waybillAsync.
        ''' </summary>
        Private close_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for close_waybill_vdAsync, filled on first use.
        ''' </summary>
        Private close_waybill_vdOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate routing ref_waybillAsync completions to Onref_waybillOperationCompleted.
        ''' </summary>
        Private ref_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily built callback for ref_waybill_vdAsync.
        ''' </summary>
        Private ref_waybill_vdOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for del_waybillAsync, reused by every later call once created.
        ''' </summary>
        Private del_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for confirm_waybillAsync completions.
        ''' </summary>
        Private confirm_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the reject_waybillAsync completion delegate after its first creation.
        ''' </summary>
        Private reject_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for save_waybill_transporterAsync.
        ''' </summary>
        Private save_waybill_transporterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate that forwards send_waybill_transporterAsync results, including the returned
        ''' waybill number slot, to its handler.
        ''' </summary>
        Private send_waybill_transporterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily created callback for close_waybill_transporterAsync.
        ''' </summary>
        Private close_waybill_transporterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for save_invoiceAsync, Nothing until first used.
        ''' </summary>
        Private save_invoiceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for save_waybill_tamplateAsync completions.
        ''' </summary>
        Private save_waybill_tamplateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for get_waybill_tamplatesAsync; its handler raises
        ''' get_waybill_tamplatesCompleted.
        ''' </summary>
        Private get_waybill_tamplatesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for get_c_waybillAsync, created on first call.
        ''' </summary>
        Private get_c_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily filled callback for get_waybill_tamplateAsync.
        ''' </summary>
        Private get_waybill_tamplateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the delete_waybill_tamplateAsync completion delegate.
        ''' </summary>
        Private delete_waybill_tamplateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached callback for save_bar_codeAsync completions.
        ''' </summary>
        Private save_bar_codeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for delete_bar_codeAsync, built once and shared.
        ''' </summary>
        Private delete_bar_codeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for get_bar_codesAsync, Nothing until that async method first runs.
        ''' </summary>
        Private get_bar_codesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily created completion delegate for save_car_numbersAsync.
        ''' </summary>
        Private save_car_numbersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback routing delete_car_numbersAsync completions to its private handler.
        ''' </summary>
        Private delete_car_numbersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for get_car_numbersAsync.
        ''' </summary>
        Private get_car_numbersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for get_name_from_tinAsync, filled on first use.
        ''' </summary>
        Private get_name_from_tinOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for get_error_codesAsync completions, created lazily.
        ''' </summary>
        Private get_error_codesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for get_tin_from_un_idAsync; its handler raises get_tin_from_un_idCompleted.
        ''' </summary>
        Private get_tin_from_un_idOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for get_payer_type_from_un_idAsync.
        ''' </summary>
        Private get_payer_type_from_un_idOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily built callback for is_vat_payerAsync.
        ''' </summary>
        Private is_vat_payerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for is_vat_payer_tinAsync, reused after its first creation.
        ''' </summary>
        Private is_vat_payer_tinOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for get_adjusted_waybillsAsync completions.
        ''' </summary>
        Private get_adjusted_waybillsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for get_adjusted_waybillAsync.
        ''' </summary>
        Private get_adjusted_waybillOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for get_print_pdfAsync, whose result slot holds the decoded byte array.
        ''' </summary>
        Private get_print_pdfOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily created completion delegate for get_waybill_goods_listAsync.
        ''' </summary>
        Private get_waybill_goods_listOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion callback for get_buyer_waybilll_goods_listAsync, Nothing until first needed.
        ''' </summary>
        Private get_buyer_waybilll_goods_listOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has assigned UseDefaultCredentials, or the constructor found a
        ''' non-local endpoint. While it is False, the Url setter may switch default credentials off
        ''' when the endpoint moves from localhost to anywhere else.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Builds a client aimed at the endpoint held in application settings and picks the
        ''' credential mode from it. For a localhost endpoint on port 1024 or above, default
        ''' credentials are switched on but the choice is marked as not explicit, so a later move to
        ''' a non-local Url switches them off again. For any other endpoint the flag is set, so
        ''' later Url changes never touch credentials.
        ''' </summary>
        Public Sub New()
            ' Runs the SoapHttpClientProtocol setup that the property reads and writes below rely
            ' on.
            MyBase.New
            ' Goes through the shadowed Url setter. The flag is still False here, but that setter
            ' can only switch credentials off, which changes nothing on a freshly built client.
            Me.Url = My.MySettings.Default.RsGe_d_RsGe_WayBills
            ' Tests the endpoint just stored. Only a host named localhost with a port of 1024 or
            ' more counts as local.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowed setter, which sets the flag to True as
                ' a side effect.
                Me.UseDefaultCredentials = true
                ' Must follow the credential assignment so that the setter's True is undone;
                ' otherwise a later move to a remote Url would keep default credentials on.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the credential state is treated as settled, so Url
                ' changes never alter it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that every endpoint change also reconsiders default credentials;
        ''' reads pass straight through to the base.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are turned off only when all three checks hold: the current endpoint
                ' is local, nobody has set UseDefaultCredentials explicitly, and the new endpoint
                ' is not local. Example: built on localhost port 8080 (credentials on, flag
                ' False), then Url is set to a remote host, so credentials go off. Had the caller
                ' assigned UseDefaultCredentials beforehand, the flag would be True and they would
                ' stay as set.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so this automatic change does not mark the
                    ' choice as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The old Url has to be tested before it is replaced, which is why the assignment
                ' comes last.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment from outside marks the credential
        ''' choice as explicit, which disables the automatic switch-off in the Url setter.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Set after the base write. Even reassigning the current value counts as explicit.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised when what_is_my_ipAsync finishes, whether it succeeded, failed or was cancelled.
        ''' If no handler is attached at that moment, the outcome is dropped because the private
        ''' handler checks for listeners first.
        ''' </summary>
        Public Event what_is_my_ipCompleted As what_is_my_ipCompletedEventHandler
        
        ''' <summary>
        ''' Raised after get_server_timeAsync completes; slot 0 of the wrapped results holds the
        ''' String return value.
        ''' </summary>
        Public Event get_server_timeCompleted As get_server_timeCompletedEventHandler
        
        ''' <summary>
        ''' Signals the end of create_service_userAsync; on success the first result slot is the
        ''' Boolean the service returned.
        ''' </summary>
        Public Event create_service_userCompleted As create_service_userCompletedEventHandler
        
        ''' <summary>
        ''' Raised once update_service_userAsync has a response, an error or a cancellation.
        ''' </summary>
        Public Event update_service_userCompleted As update_service_userCompletedEventHandler
        
        ''' <summary>
        ''' Fires when get_service_usersAsync completes; the result slot holds the response XmlNode.
        ''' </summary>
        Public Event get_service_usersCompleted As get_service_usersCompletedEventHandler
        
        ''' <summary>
        ''' Raised after chek_service_userAsync. All three response slots (Boolean, then two
        ''' Integers) travel in the wrapped results array.
        ''' </summary>
        Public Event chek_service_userCompleted As chek_service_userCompletedEventHandler
        
        ''' <summary>
        ''' Signals completion of get_akciz_codesAsync with an XmlNode in the first result slot on
        ''' success.
        ''' </summary>
        Public Event get_akciz_codesCompleted As get_akciz_codesCompletedEventHandler
        
        ''' <summary>
        ''' Raised when get_waybill_typesAsync finishes.
        ''' </summary>
        Public Event get_waybill_typesCompleted As get_waybill_typesCompletedEventHandler
        
        ''' <summary>
        ''' Fires after get_waybill_unitsAsync completes.
        ''' </summary>
        Public Event get_waybill_unitsCompleted As get_waybill_unitsCompletedEventHandler
        
        ''' <summary>
        ''' Raised when get_trans_typesAsync has a response or fails.
        ''' </summary>
        Public Event get_trans_typesCompleted As get_trans_typesCompletedEventHandler
        
        ''' <summary>
        ''' Signals the end of get_wood_typesAsync.
        ''' </summary>
        Public Event get_wood_typesCompleted As get_wood_typesCompletedEventHandler
        
        ''' <summary>
        ''' Raised when save_waybillAsync completes; the result slot is the response XmlNode.
        ''' </summary>
        Public Event save_waybillCompleted As save_waybillCompletedEventHandler
        
        ''' <summary>
        ''' Fires after get_waybillAsync returns or fails.
        ''' </summary>
        Public Event get_waybillCompleted As get_waybillCompletedEventHandler
        
        ''' <summary>
        ''' Raised at the end of get_waybill_by_numberAsync.
        ''' </summary>
        Public Event get_waybill_by_numberCompleted As get_waybill_by_numberCompletedEventHandler
        
        ''' <summary>
        ''' Signals completion of get_waybillsAsync, the 19-argument filtered listing.
        ''' </summary>
        Public Event get_waybillsCompleted As get_waybillsCompletedEventHandler
        
        ''' <summary>
        ''' Raised when get_buyer_waybillsAsync finishes.
        ''' </summary>
        Public Event get_buyer_waybillsCompleted As get_buyer_waybillsCompletedEventHandler
        
        ''' <summary>
        ''' Fires after get_waybills_exAsync, the 20-argument listing with is_confirmed.
        ''' </summary>
        Public Event get_waybills_exCompleted As get_waybills_exCompletedEventHandler
        
        ''' <summary>
        ''' Raised when get_buyer_waybills_exAsync completes.
        ''' </summary>
        Public Event get_buyer_waybills_exCompleted As get_buyer_waybills_exCompletedEventHandler
        
        ''' <summary>
        ''' Signals the end of get_transporter_waybillsAsync.
        ''' </summary>
        Public Event get_transporter_waybillsCompleted As get_transporter_waybillsCompletedEventHandler
        
        ''' <summary>
        ''' Raised after send_waybillAsync; the result slot is a String.
        ''' </summary>
        Public Event send_waybillCompleted As send_waybillCompletedEventHandler
        
        ''' <summary>
        ''' Fires when send_waybil_vdAsync completes.
        ''' </summary>
        Public Event send_waybil_vdCompleted As send_waybil_vdCompletedEventHandler
        
        ''' <summary>
        ''' Raised after close_waybillAsync, whose result slot is an Integer.
        ''' </summary>
        Public Event close_waybillCompleted As close_waybillCompletedEventHandler
        
        ''' <summary>
        ''' Signals completion of close_waybill_vdAsync.
        ''' </summary>
        Public Event close_waybill_vdCompleted As close_waybill_vdCompletedEventHandler
        
        ''' <summary>
        ''' Raised when ref_waybillAsync finishes.
        ''' </summary>
        Public Event ref_waybillCompleted As ref_waybillCompletedEventHandler
        
        ''' <summary>
        ''' Fires after ref_waybill_vdAsync returns or fails.
        ''' </summary>
        Public Event ref_waybill_vdCompleted As ref_waybill_vdCompletedEventHandler
        
        ''' <summary>
        ''' Raised at the end of del_waybillAsync.
        ''' </summary>
        Public Event del_waybillCompleted As del_waybillCompletedEventHandler
        
        ''' <summary>
        ''' Signals completion of confirm_waybillAsync with a Boolean result slot.
        ''' </summary>
        Public Event confirm_waybillCompleted As confirm_waybillCompletedEventHandler
        
        ''' <summary>
        ''' Raised when reject_waybillAsync completes.
        ''' </summary>
        Public Event reject_waybillCompleted As reject_waybillCompletedEventHandler
        
        ''' <summary>
        ''' Fires after save_waybill_transporterAsync.
        ''' </summary>
        Public Event save_waybill_transporterCompleted As save_waybill_transporterCompletedEventHandler
        
        ''' <summary>
        ''' Raised when send_waybill_transporterAsync completes. Slot 1 of the results carries the
        ''' waybill number that the blocking version returns through its ByRef parameter.
        ''' </summary>
        Public Event send_waybill_transporterCompleted As send_waybill_transporterCompletedEventHandler
        
        ''' <summary>
        ''' Signals the end of close_waybill_transporterAsync.
        ''' </summary>
        Public Event close_waybill_transporterCompleted As close_waybill_transporterCompletedEventHandler
        
        ''' <summary>
        ''' Raised after save_invoiceAsync; the second result slot carries the value the blocking
        ''' call writes to out_inv_id.
        ''' </summary>
        Public Event save_invoiceCompleted As save_invoiceCompletedEventHandler
        
        ''' <summary>
        ''' Fires when save_waybill_tamplateAsync completes.
        ''' </summary>
        Public Event save_waybill_tamplateCompleted As save_waybill_tamplateCompletedEventHandler
        
        ''' <summary>
        ''' Raised after get_waybill_tamplatesAsync. The XmlNode sits in result slot 1, behind the
        ''' Integer in slot 0.
        ''' </summary>
        Public Event get_waybill_tamplatesCompleted As get_waybill_tamplatesCompletedEventHandler
        
        ''' <summary>
        ''' Signals completion of get_c_waybillAsync, which carries an Integer and an XmlNode.
        ''' </summary>
        Public Event get_c_waybillCompleted As get_c_waybillCompletedEventHandler
        
        ''' <summary>
        ''' Raised when get_waybill_tamplateAsync finishes.
        ''' </summary>
        Public Event get_waybill_tamplateCompleted As get_waybill_tamplateCompletedEventHandler
        
        ''' <summary>
        ''' Fires after delete_waybill_tamplateAsync.
        ''' </summary>
        Public Event delete_waybill_tamplateCompleted As delete_waybill_tamplateCompletedEventHandler
        
        ''' <summary>
        ''' Raised at the end of save_bar_codeAsync.
        ''' </summary>
        Public Event save_bar_codeCompleted As save_bar_codeCompletedEventHandler
        
        ''' <summary>
        ''' Signals completion of delete_bar_codeAsync.
        ''' </summary>
        Public Event delete_bar_codeCompleted As delete_bar_codeCompletedEventHandler
        
        ''' <summary>
        ''' Raised when get_bar_codesAsync completes; its XmlNode is in the second result slot.
        ''' </summary>
        Public Event get_bar_codesCompleted As get_bar_codesCompletedEventHandler
        
        ''' <summary>
        ''' Fires after save_car_numbersAsync.
        ''' </summary>
        Public Event save_car_numbersCompleted As save_car_numbersCompletedEventHandler
        
        ''' <summary>
        ''' Raised when delete_car_numbersAsync finishes.
        ''' </summary>
        Public Event delete_car_numbersCompleted As delete_car_numbersCompletedEventHandler
        
        ''' <summary>
        ''' Signals completion of get_car_numbersAsync, carrying an Integer and an XmlNode.
        ''' </summary>
        Public Event get_car_numbersCompleted As get_car_numbersCompletedEventHandler
        
        ''' <summary>
        ''' Raised after get_name_from_tinAsync with a String result.
        ''' </summary>
        Public Event get_name_from_tinCompleted As get_name_from_tinCompletedEventHandler
        
        ''' <summary>
        ''' Fires when get_error_codesAsync completes.
        ''' </summary>
        Public Event get_error_codesCompleted As get_error_codesCompletedEventHandler
        
        ''' <summary>
        ''' Raised after get_tin_from_un_idAsync; both String response slots are carried.
        ''' </summary>
        Public Event get_tin_from_un_idCompleted As get_tin_from_un_idCompletedEventHandler
        
        ''' <summary>
        ''' Signals completion of get_payer_type_from_un_idAsync.
        ''' </summary>
        Public Event get_payer_type_from_un_idCompleted As get_payer_type_from_un_idCompletedEventHandler
        
        ''' <summary>
        ''' Raised when is_vat_payerAsync returns its Boolean or fails.
        ''' </summary>
        Public Event is_vat_payerCompleted As is_vat_payerCompletedEventHandler
        
        ''' <summary>
        ''' Fires after is_vat_payer_tinAsync.
        ''' </summary>
        Public Event is_vat_payer_tinCompleted As is_vat_payer_tinCompletedEventHandler
        
        ''' <summary>
        ''' Raised when get_adjusted_waybillsAsync completes.
        ''' </summary>
        Public Event get_adjusted_waybillsCompleted As get_adjusted_waybillsCompletedEventHandler
        
        ''' <summary>
        ''' Signals the end of get_adjusted_waybillAsync.
        ''' </summary>
        Public Event get_adjusted_waybillCompleted As get_adjusted_waybillCompletedEventHandler
        
        ''' <summary>
        ''' Raised after get_print_pdfAsync; the result slot holds the byte array decoded from
        ''' base64.
        ''' </summary>
        Public Event get_print_pdfCompleted As get_print_pdfCompletedEventHandler
        
        ''' <summary>
        ''' Fires when get_waybill_goods_listAsync completes.
        ''' </summary>
        Public Event get_waybill_goods_listCompleted As get_waybill_goods_listCompletedEventHandler
        
        ''' <summary>
        ''' Raised at the end of get_buyer_waybilll_goods_listAsync.
        ''' </summary>
        Public Event get_buyer_waybilll_goods_listCompleted As get_buyer_waybilll_goods_listCompletedEventHandler
        
        ''' <summary>
        ''' Calls the parameterless what_is_my_ip operation and blocks until the response arrives.
        ''' Invoke serializes the arguments into a wrapped request element named after the
        ''' operation, sends it, and returns the response values as an object array whose index 0
        ''' holds the return value, here a String. A SOAP fault comes back as a SoapException and a
        ''' transport failure as a WebException, and both are thrown straight to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/what_is_my_ip", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function what_is_my_ip() As String
            ' Invoke finds this method's SOAP metadata through the name string, so the string must
            ' stay identical to the method name. New Object(-1) {} is an empty array, matching the
            ' zero parameters.
            Dim results() As Object = Me.Invoke("what_is_my_ip", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the call with Nothing as the state token, so handlers get no way to tell
        ''' concurrent calls apart and CancelAsync has no specific token to target.
        ''' </summary>
        Public Overloads Sub what_is_my_ipAsync()
            Me.what_is_my_ipAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues the request on the base class's async machinery and returns at once. userState
        ''' travels untouched into the Completed event args and is the key that CancelAsync uses to
        ''' find this call.
        ''' </summary>
        Public Overloads Sub what_is_my_ipAsync(ByVal userState As Object)
            ' The delegate is built on first use and cached in the field, so repeated calls share
            ' one callback object.
            If (Me.what_is_my_ipOperationCompleted Is Nothing) Then
                Me.what_is_my_ipOperationCompleted = AddressOf Me.Onwhat_is_my_ipOperationCompleted
            End If
            ' InvokeAsync uses the same name lookup as Invoke. When the response or an error
            ' arrives, it calls the cached callback with the completion data.
            Me.InvokeAsync("what_is_my_ip", New Object(-1) {}, Me.what_is_my_ipOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async call ends. It checks the event's implicit backing field, which is
        ''' Nothing when no handler is attached, and only then builds the args, so completions
        ''' nobody listens to allocate nothing.
        ''' </summary>
        Private Sub Onwhat_is_my_ipOperationCompleted(ByVal arg As Object)
            If (Not (Me.what_is_my_ipCompletedEvent) Is Nothing) Then
                ' The base class passes an Object; the cast to InvokeCompletedEventArgs exposes
                ' Results, Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the four base values into the operation-specific args. Handlers should
                ' check Error and Cancelled before reading the result, because on failure there is
                ' no usable return value.
                RaiseEvent what_is_my_ipCompleted(Me, New what_is_my_ipCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call to get_server_time with no arguments. The String in response slot 0 is
        ''' returned as is; any parsing into a date is left to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_server_time", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_server_time() As String
            ' Empty argument array, because the operation takes no parameters; the name string
            ' must match the method name for the metadata lookup.
            Dim results() As Object = Me.Invoke("get_server_time", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub get_server_timeAsync()
            Me.get_server_timeAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts get_server_time asynchronously and returns immediately; the outcome arrives
        ''' through get_server_timeCompleted.
        ''' </summary>
        Public Overloads Sub get_server_timeAsync(ByVal userState As Object)
            ' Builds the completion delegate once and keeps it for later calls.
            If (Me.get_server_timeOperationCompleted Is Nothing) Then
                Me.get_server_timeOperationCompleted = AddressOf Me.Onget_server_timeOperationCompleted
            End If
            Me.InvokeAsync("get_server_time", New Object(-1) {}, Me.get_server_timeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_server_timeCompleted only when a handler is attached at completion time.
        ''' </summary>
        Private Sub Onget_server_timeOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_server_timeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_server_timeCompleted(Me, New get_server_timeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends six strings in this fixed order and returns the Boolean from response slot 0. The
        ''' wrapped request writes one child element per parameter, named after the parameter, so
        ''' the order and names here must match the operation's contract. A user_password passed
        ''' here goes into the request body as plain element text; any protection depends on the
        ''' transport scheme of the Url.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/create_service_user", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function create_service_user(ByVal user_name As String, ByVal user_password As String, ByVal ip As String, ByVal name As String, ByVal su As String, ByVal sp As String) As Boolean
            ' Array positions match the signature, and the serializer pairs values to parameter
            ' metadata by position.
            Dim results() As Object = Me.Invoke("create_service_user", New Object() {user_name, user_password, ip, name, su, sp})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards all six values with a Nothing userState.
        ''' </summary>
        Public Overloads Sub create_service_userAsync(ByVal user_name As String, ByVal user_password As String, ByVal ip As String, ByVal name As String, ByVal su As String, ByVal sp As String)
            Me.create_service_userAsync(user_name, user_password, ip, name, su, sp, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async version of create_service_user; the Boolean result is read from the Completed args
        ''' once the call ends.
        ''' </summary>
        Public Overloads Sub create_service_userAsync(ByVal user_name As String, ByVal user_password As String, ByVal ip As String, ByVal name As String, ByVal su As String, ByVal sp As String, ByVal userState As Object)
            ' Lazy creation of the shared completion delegate.
            If (Me.create_service_userOperationCompleted Is Nothing) Then
                Me.create_service_userOperationCompleted = AddressOf Me.Oncreate_service_userOperationCompleted
            End If
            Me.InvokeAsync("create_service_user", New Object() {user_name, user_password, ip, name, su, sp}, Me.create_service_userOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the base completion data into create_service_userCompletedEventArgs and raises the
        ''' event when someone listens.
        ''' </summary>
        Private Sub Oncreate_service_userOperationCompleted(ByVal arg As Object)
            If (Not (Me.create_service_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent create_service_userCompleted(Me, New create_service_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as create_service_user, six strings in and a Boolean out, but sent under the
        ''' update_service_user action. The two methods differ only in the operation name string and
        ''' the SOAPAction attribute.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/update_service_user", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function update_service_user(ByVal user_name As String, ByVal user_password As String, ByVal ip As String, ByVal name As String, ByVal su As String, ByVal sp As String) As Boolean
            ' Argument order must stay aligned with the parameter list for positional
            ' serialization.
            Dim results() As Object = Me.Invoke("update_service_user", New Object() {user_name, user_password, ip, name, su, sp})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Shorthand overload that passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub update_service_userAsync(ByVal user_name As String, ByVal user_password As String, ByVal ip As String, ByVal name As String, ByVal su As String, ByVal sp As String)
            Me.update_service_userAsync(user_name, user_password, ip, name, su, sp, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues update_service_user and returns; results come back through
        ''' update_service_userCompleted.
        ''' </summary>
        Public Overloads Sub update_service_userAsync(ByVal user_name As String, ByVal user_password As String, ByVal ip As String, ByVal name As String, ByVal su As String, ByVal sp As String, ByVal userState As Object)
            ' Creates the callback only on the first async use.
            If (Me.update_service_userOperationCompleted Is Nothing) Then
                Me.update_service_userOperationCompleted = AddressOf Me.Onupdate_service_userOperationCompleted
            End If
            Me.InvokeAsync("update_service_user", New Object() {user_name, user_password, ip, name, su, sp}, Me.update_service_userOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises update_service_userCompleted if a handler exists; otherwise the result is
        ''' discarded.
        ''' </summary>
        Private Sub Onupdate_service_userOperationCompleted(ByVal arg As Object)
            If (Not (Me.update_service_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent update_service_userCompleted(Me, New update_service_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the two credential strings and returns the response as an XmlNode. The node is
        ''' handed back without interpretation, so the caller must know the element layout the
        ''' service returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_service_users", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_service_users(ByVal user_name As String, ByVal user_password As String) As System.Xml.XmlNode
            ' Two-element array in signature order.
            Dim results() As Object = Me.Invoke("get_service_users", New Object() {user_name, user_password})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Forwards to the full overload with no state token.
        ''' </summary>
        Public Overloads Sub get_service_usersAsync(ByVal user_name As String, ByVal user_password As String)
            Me.get_service_usersAsync(user_name, user_password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts get_service_users asynchronously; the XmlNode result appears in the Completed
        ''' args.
        ''' </summary>
        Public Overloads Sub get_service_usersAsync(ByVal user_name As String, ByVal user_password As String, ByVal userState As Object)
            ' Delegate is cached after the first call.
            If (Me.get_service_usersOperationCompleted Is Nothing) Then
                Me.get_service_usersOperationCompleted = AddressOf Me.Onget_service_usersOperationCompleted
            End If
            Me.InvokeAsync("get_service_users", New Object() {user_name, user_password}, Me.get_service_usersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds get_service_usersCompletedEventArgs from the base data and raises the event when
        ''' observed.
        ''' </summary>
        Private Sub Onget_service_usersOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_service_usersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_service_usersCompleted(Me, New get_service_usersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only su and sp; un_id and s_user_id are never sent, and whatever values the caller
        ''' passes in are overwritten. The response array holds three values: slot 0 the Boolean
        ''' return, slot 1 un_id, slot 2 s_user_id. For example, a response of (True, 5, 12) returns
        ''' True with un_id = 5 and s_user_id = 12.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/chek_service_user", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function chek_service_user(ByVal su As String, ByVal sp As String, ByRef un_id As Integer, ByRef s_user_id As Integer) As Boolean
            ' The request array deliberately leaves out the two ByRef parameters, since they come
            ' back from the service rather than being sent to it.
            Dim results() As Object = Me.Invoke("chek_service_user", New Object() {su, sp})
            ' The out values are copied before the return value is read. If one of these casts
            ' throws, un_id may already have been updated while s_user_id has not.
            un_id = CType(results(1),Integer)
            s_user_id = CType(results(2),Integer)
            ' The Boolean return sits in slot 0, ahead of the out values.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Async shorthand with no state. Note that the async form has no ByRef parameters; both
        ''' Integers have to be read from the Completed args.
        ''' </summary>
        Public Overloads Sub chek_service_userAsync(ByVal su As String, ByVal sp As String)
            Me.chek_service_userAsync(su, sp, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues chek_service_user with the two credential strings and returns at once.
        ''' </summary>
        Public Overloads Sub chek_service_userAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            ' One-time creation of the completion callback.
            If (Me.chek_service_userOperationCompleted Is Nothing) Then
                Me.chek_service_userOperationCompleted = AddressOf Me.Onchek_service_userOperationCompleted
            End If
            Me.InvokeAsync("chek_service_user", New Object() {su, sp}, Me.chek_service_userOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises chek_service_userCompleted, carrying all three response slots in the wrapped
        ''' results.
        ''' </summary>
        Private Sub Onchek_service_userOperationCompleted(ByVal arg As Object)
            If (Not (Me.chek_service_userCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent chek_service_userCompleted(Me, New chek_service_userCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends su, sp and the search text s_text, and returns the response XmlNode from slot 0.
        ''' s_text is passed as is; any trimming or empty-string handling happens on the service
        ''' side, not here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_akciz_codes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_akciz_codes(ByVal su As String, ByVal sp As String, ByVal s_text As String) As System.Xml.XmlNode
            ' Three-element request array in signature order.
            Dim results() As Object = Me.Invoke("get_akciz_codes", New Object() {su, sp, s_text})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Overload without userState.
        ''' </summary>
        Public Overloads Sub get_akciz_codesAsync(ByVal su As String, ByVal sp As String, ByVal s_text As String)
            Me.get_akciz_codesAsync(su, sp, s_text, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts get_akciz_codes asynchronously; completion is reported through
        ''' get_akciz_codesCompleted.
        ''' </summary>
        Public Overloads Sub get_akciz_codesAsync(ByVal su As String, ByVal sp As String, ByVal s_text As String, ByVal userState As Object)
            ' Callback delegate is created once and reused.
            If (Me.get_akciz_codesOperationCompleted Is Nothing) Then
                Me.get_akciz_codesOperationCompleted = AddressOf Me.Onget_akciz_codesOperationCompleted
            End If
            Me.InvokeAsync("get_akciz_codes", New Object() {su, sp, s_text}, Me.get_akciz_codesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the base completion data only when a listener is attached.
        ''' </summary>
        Private Sub Onget_akciz_codesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_akciz_codesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_akciz_codesCompleted(Me, New get_akciz_codesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lookup call with only su and sp; the XmlNode in slot 0 is returned without any parsing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill_types", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill_types(ByVal su As String, ByVal sp As String) As System.Xml.XmlNode
            ' Only the two credential values are sent.
            Dim results() As Object = Me.Invoke("get_waybill_types", New Object() {su, sp})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub get_waybill_typesAsync(ByVal su As String, ByVal sp As String)
            Me.get_waybill_typesAsync(su, sp, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of get_waybill_types; the outcome arrives in get_waybill_typesCompleted.
        ''' </summary>
        Public Overloads Sub get_waybill_typesAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            ' Lazy setup of the cached callback.
            If (Me.get_waybill_typesOperationCompleted Is Nothing) Then
                Me.get_waybill_typesOperationCompleted = AddressOf Me.Onget_waybill_typesOperationCompleted
            End If
            Me.InvokeAsync("get_waybill_types", New Object() {su, sp}, Me.get_waybill_typesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_waybill_typesCompleted when observed.
        ''' </summary>
        Private Sub Onget_waybill_typesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybill_typesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybill_typesCompleted(Me, New get_waybill_typesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches the unit list with su and sp only and returns the raw XmlNode.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill_units", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill_units(ByVal su As String, ByVal sp As String) As System.Xml.XmlNode
            ' Request holds just the two credential strings.
            Dim results() As Object = Me.Invoke("get_waybill_units", New Object() {su, sp})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Shorthand that supplies no state object.
        ''' </summary>
        Public Overloads Sub get_waybill_unitsAsync(ByVal su As String, ByVal sp As String)
            Me.get_waybill_unitsAsync(su, sp, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues get_waybill_units; the XmlNode result is delivered through the Completed event.
        ''' </summary>
        Public Overloads Sub get_waybill_unitsAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            ' Creates the delegate on first use only.
            If (Me.get_waybill_unitsOperationCompleted Is Nothing) Then
                Me.get_waybill_unitsOperationCompleted = AddressOf Me.Onget_waybill_unitsOperationCompleted
            End If
            Me.InvokeAsync("get_waybill_units", New Object() {su, sp}, Me.get_waybill_unitsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps and raises get_waybill_unitsCompleted if a handler exists.
        ''' </summary>
        Private Sub Onget_waybill_unitsOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybill_unitsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybill_unitsCompleted(Me, New get_waybill_unitsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same two-argument lookup pattern, returning the get_trans_types response node unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_trans_types", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_trans_types(ByVal su As String, ByVal sp As String) As System.Xml.XmlNode
            ' Two credential strings, in order.
            Dim results() As Object = Me.Invoke("get_trans_types", New Object() {su, sp})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Overload without userState.
        ''' </summary>
        Public Overloads Sub get_trans_typesAsync(ByVal su As String, ByVal sp As String)
            Me.get_trans_typesAsync(su, sp, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts get_trans_types asynchronously.
        ''' </summary>
        Public Overloads Sub get_trans_typesAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            ' Caches the callback after its first creation.
            If (Me.get_trans_typesOperationCompleted Is Nothing) Then
                Me.get_trans_typesOperationCompleted = AddressOf Me.Onget_trans_typesOperationCompleted
            End If
            Me.InvokeAsync("get_trans_types", New Object() {su, sp}, Me.get_trans_typesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_trans_typesCompleted only when listened to.
        ''' </summary>
        Private Sub Onget_trans_typesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_trans_typesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_trans_typesCompleted(Me, New get_trans_typesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two-argument lookup returning the get_wood_types response XmlNode as is.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_wood_types", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_wood_types(ByVal su As String, ByVal sp As String) As System.Xml.XmlNode
            ' Request consists of su and sp only.
            Dim results() As Object = Me.Invoke("get_wood_types", New Object() {su, sp})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as state.
        ''' </summary>
        Public Overloads Sub get_wood_typesAsync(ByVal su As String, ByVal sp As String)
            Me.get_wood_typesAsync(su, sp, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues get_wood_types and returns immediately.
        ''' </summary>
        Public Overloads Sub get_wood_typesAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            ' One-time delegate creation.
            If (Me.get_wood_typesOperationCompleted Is Nothing) Then
                Me.get_wood_typesOperationCompleted = AddressOf Me.Onget_wood_typesOperationCompleted
            End If
            Me.InvokeAsync("get_wood_types", New Object() {su, sp}, Me.get_wood_typesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_wood_typesCompleted if a handler is attached.
        ''' </summary>
        Private Sub Onget_wood_typesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_wood_typesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_wood_typesCompleted(Me, New get_wood_typesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a waybill as an XmlNode and returns the service's response node. The node is
        ''' serialized into the request as literal XML, so its element names and structure must
        ''' already match what the operation expects; this wrapper does no validation or reshaping.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/save_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function save_waybill(ByVal su As String, ByVal sp As String, ByVal waybill As System.Xml.XmlNode) As System.Xml.XmlNode
            ' The waybill node goes in third position, after the two credential strings.
            Dim results() As Object = Me.Invoke("save_waybill", New Object() {su, sp, waybill})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Overload that adds a Nothing userState.
        ''' </summary>
        Public Overloads Sub save_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill As System.Xml.XmlNode)
            Me.save_waybillAsync(su, sp, waybill, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async save. The caller must not change the waybill node until the request has been
        ''' written, because InvokeAsync serializes it later.
        ''' </summary>
        Public Overloads Sub save_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill As System.Xml.XmlNode, ByVal userState As Object)
            ' Lazily creates the shared completion delegate.
            If (Me.save_waybillOperationCompleted Is Nothing) Then
                Me.save_waybillOperationCompleted = AddressOf Me.Onsave_waybillOperationCompleted
            End If
            Me.InvokeAsync("save_waybill", New Object() {su, sp, waybill}, Me.save_waybillOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds save_waybillCompletedEventArgs and raises the event when observed.
        ''' </summary>
        Private Sub Onsave_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.save_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent save_waybillCompleted(Me, New save_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches one waybill by its Integer id and returns the response XmlNode. The Integer is
        ''' always sent, since a value type cannot be Nothing, so 0 goes out as 0 rather than being
        ''' omitted.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As System.Xml.XmlNode
            ' Three values: su, sp and the id.
            Dim results() As Object = Me.Invoke("get_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Shorthand with no state.
        ''' </summary>
        Public Overloads Sub get_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.get_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues get_waybill for the given id.
        ''' </summary>
        Public Overloads Sub get_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            ' Creates the callback once.
            If (Me.get_waybillOperationCompleted Is Nothing) Then
                Me.get_waybillOperationCompleted = AddressOf Me.Onget_waybillOperationCompleted
            End If
            Me.InvokeAsync("get_waybill", New Object() {su, sp, waybill_id}, Me.get_waybillOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_waybillCompleted if anyone listens.
        ''' </summary>
        Private Sub Onget_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybillCompleted(Me, New get_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks a waybill up by its number string rather than by the Integer id, returning the
        ''' response node from slot 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill_by_number", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill_by_number(ByVal su As String, ByVal sp As String, ByVal waybill_number As String) As System.Xml.XmlNode
            ' waybill_number goes third, as a String.
            Dim results() As Object = Me.Invoke("get_waybill_by_number", New Object() {su, sp, waybill_number})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub get_waybill_by_numberAsync(ByVal su As String, ByVal sp As String, ByVal waybill_number As String)
            Me.get_waybill_by_numberAsync(su, sp, waybill_number, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of get_waybill_by_number.
        ''' </summary>
        Public Overloads Sub get_waybill_by_numberAsync(ByVal su As String, ByVal sp As String, ByVal waybill_number As String, ByVal userState As Object)
            ' Cached delegate, built on first use.
            If (Me.get_waybill_by_numberOperationCompleted Is Nothing) Then
                Me.get_waybill_by_numberOperationCompleted = AddressOf Me.Onget_waybill_by_numberOperationCompleted
            End If
            Me.InvokeAsync("get_waybill_by_number", New Object() {su, sp, waybill_number}, Me.get_waybill_by_numberOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_waybill_by_numberCompleted when a handler exists.
        ''' </summary>
        Private Sub Onget_waybill_by_numberOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybill_by_numberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybill_by_numberCompleted(Me, New get_waybill_by_numberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Filtered listing with 19 values. Each nullable date and the nullable amount carry
        ''' XmlElement IsNullable:=True, so Nothing is written as an explicit nil element rather
        ''' than left out. String filters have no such attribute, so a Nothing String is simply
        ''' omitted. Start and end dates come in pairs (begin, create, delivery, close); the wrapper
        ''' checks none of them, so a range with its start after its end is sent unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybills", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybills(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String) As System.Xml.XmlNode
            ' The order here must match the signature exactly, because the serializer maps array
            ' positions to the sync method's parameter metadata.
            Dim results() As Object = Me.Invoke("get_waybills", New Object() {su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Shorthand overload that passes all 19 filters and a Nothing userState.
        ''' </summary>
        Public Overloads Sub get_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String)
            Me.get_waybillsAsync(su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async listing. Its parameters lack the IsNullable attributes, but serialization still
        ''' uses the sync method's metadata because InvokeAsync looks the method up by name, so
        ''' nulls are encoded the same way.
        ''' </summary>
        Public Overloads Sub get_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal userState As Object)
            ' Lazily creates the completion delegate.
            If (Me.get_waybillsOperationCompleted Is Nothing) Then
                Me.get_waybillsOperationCompleted = AddressOf Me.Onget_waybillsOperationCompleted
            End If
            Me.InvokeAsync("get_waybills", New Object() {su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment}, Me.get_waybillsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the base completion data for get_waybillsCompleted.
        ''' </summary>
        Private Sub Onget_waybillsOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybillsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybillsCompleted(Me, New get_waybillsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Buyer-side counterpart of get_waybills: same 19-slot layout, with seller_tin in the
        ''' fourth position where get_waybills has buyer_tin. Nullable dates and the amount are sent
        ''' as nil elements when Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_buyer_waybills", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_buyer_waybills(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String) As System.Xml.XmlNode
            ' Fourth value is seller_tin; the rest keep the same order as in get_waybills.
            Dim results() As Object = Me.Invoke("get_buyer_waybills", New Object() {su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Forwards all filters with no state token.
        ''' </summary>
        Public Overloads Sub get_buyer_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String)
            Me.get_buyer_waybillsAsync(su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues get_buyer_waybills; null encoding follows the sync method's attributes.
        ''' </summary>
        Public Overloads Sub get_buyer_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal userState As Object)
            ' One-time callback creation.
            If (Me.get_buyer_waybillsOperationCompleted Is Nothing) Then
                Me.get_buyer_waybillsOperationCompleted = AddressOf Me.Onget_buyer_waybillsOperationCompleted
            End If
            Me.InvokeAsync("get_buyer_waybills", New Object() {su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment}, Me.get_buyer_waybillsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_buyer_waybillsCompleted when observed.
        ''' </summary>
        Private Sub Onget_buyer_waybillsOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_buyer_waybillsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_buyer_waybillsCompleted(Me, New get_buyer_waybillsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Extends get_waybills with a 20th value, is_confirmed, a nullable Integer also marked
        ''' IsNullable. Passing Nothing sends a nil element for it rather than leaving it out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybills_ex", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybills_ex(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal is_confirmed As System.Nullable(Of Integer)) As System.Xml.XmlNode
            ' is_confirmed is appended last, after comment.
            Dim results() As Object = Me.Invoke("get_waybills_ex", New Object() {su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Shorthand that adds a Nothing userState to the 20 filters.
        ''' </summary>
        Public Overloads Sub get_waybills_exAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal is_confirmed As System.Nullable(Of Integer))
            Me.get_waybills_exAsync(su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of get_waybills_ex.
        ''' </summary>
        Public Overloads Sub get_waybills_exAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal is_confirmed As System.Nullable(Of Integer), ByVal userState As Object)
            ' Creates the delegate only on the first async call.
            If (Me.get_waybills_exOperationCompleted Is Nothing) Then
                Me.get_waybills_exOperationCompleted = AddressOf Me.Onget_waybills_exOperationCompleted
            End If
            Me.InvokeAsync("get_waybills_ex", New Object() {su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed}, Me.get_waybills_exOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_waybills_exCompleted if a handler is attached.
        ''' </summary>
        Private Sub Onget_waybills_exOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybills_exCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybills_exCompleted(Me, New get_waybills_exCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Buyer-side version of get_waybills_ex: seller_tin in slot four, is_confirmed last, 20
        ''' values in all.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_buyer_waybills_ex", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_buyer_waybills_ex(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal is_confirmed As System.Nullable(Of Integer)) As System.Xml.XmlNode
            ' Same order as the signature, ending with is_confirmed.
            Dim results() As Object = Me.Invoke("get_buyer_waybills_ex", New Object() {su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub get_buyer_waybills_exAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal is_confirmed As System.Nullable(Of Integer))
            Me.get_buyer_waybills_exAsync(su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues get_buyer_waybills_ex and returns at once.
        ''' </summary>
        Public Overloads Sub get_buyer_waybills_exAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal is_confirmed As System.Nullable(Of Integer), ByVal userState As Object)
            ' Lazy creation of the shared callback.
            If (Me.get_buyer_waybills_exOperationCompleted Is Nothing) Then
                Me.get_buyer_waybills_exOperationCompleted = AddressOf Me.Onget_buyer_waybills_exOperationCompleted
            End If
            Me.InvokeAsync("get_buyer_waybills_ex", New Object() {su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed}, Me.get_buyer_waybills_exOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_buyer_waybills_exCompleted when someone listens.
        ''' </summary>
        Private Sub Onget_buyer_waybills_exOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_buyer_waybills_exCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_buyer_waybills_exCompleted(Me, New get_buyer_waybills_exCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Transporter listing with 19 values. Unlike the seller and buyer listings it has no
        ''' itypes filter, so buyer_tin sits in the third position and is_confirmed closes the list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_transporter_waybills", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_transporter_waybills(ByVal su As String, ByVal sp As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal is_confirmed As System.Nullable(Of Integer)) As System.Xml.XmlNode
            ' Third value is buyer_tin; there is no itypes slot in this request.
            Dim results() As Object = Me.Invoke("get_transporter_waybills", New Object() {su, sp, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Shorthand without userState.
        ''' </summary>
        Public Overloads Sub get_transporter_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal is_confirmed As System.Nullable(Of Integer))
            Me.get_transporter_waybillsAsync(su, sp, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of get_transporter_waybills.
        ''' </summary>
        Public Overloads Sub get_transporter_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal is_confirmed As System.Nullable(Of Integer), ByVal userState As Object)
            ' Creates the delegate once.
            If (Me.get_transporter_waybillsOperationCompleted Is Nothing) Then
                Me.get_transporter_waybillsOperationCompleted = AddressOf Me.Onget_transporter_waybillsOperationCompleted
            End If
            Me.InvokeAsync("get_transporter_waybills", New Object() {su, sp, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, is_confirmed}, Me.get_transporter_waybillsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_transporter_waybillsCompleted if observed.
        ''' </summary>
        Private Sub Onget_transporter_waybillsOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_transporter_waybillsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_transporter_waybillsCompleted(Me, New get_transporter_waybillsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a waybill id and returns the String from response slot 0. The string is returned
        ''' as is; the caller decides what a given value means.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/send_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function send_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As String
            ' Three-element request: su, sp and the id.
            Dim results() As Object = Me.Invoke("send_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as state.
        ''' </summary>
        Public Overloads Sub send_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.send_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues send_waybill and returns immediately.
        ''' </summary>
        Public Overloads Sub send_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            ' One-time delegate setup.
            If (Me.send_waybillOperationCompleted Is Nothing) Then
                Me.send_waybillOperationCompleted = AddressOf Me.Onsend_waybillOperationCompleted
            End If
            Me.InvokeAsync("send_waybill", New Object() {su, sp, waybill_id}, Me.send_waybillOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises send_waybillCompleted when a handler exists.
        ''' </summary>
        Private Sub Onsend_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.send_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent send_waybillCompleted(Me, New send_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like send_waybill but also sends begin_date ahead of the id. The date is written as
        ''' xs:dateTime, and a Local-kind value carries the machine's UTC offset, so the same clock
        ''' time can be sent differently depending on its Kind.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/send_waybil_vd", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function send_waybil_vd(ByVal su As String, ByVal sp As String, ByVal begin_date As Date, ByVal waybill_id As Integer) As String
            ' begin_date comes before waybill_id here, unlike the parameter order of most other
            ' operations.
            Dim results() As Object = Me.Invoke("send_waybil_vd", New Object() {su, sp, begin_date, waybill_id})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload with no state token.
        ''' </summary>
        Public Overloads Sub send_waybil_vdAsync(ByVal su As String, ByVal sp As String, ByVal begin_date As Date, ByVal waybill_id As Integer)
            Me.send_waybil_vdAsync(su, sp, begin_date, waybill_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of send_waybil_vd.
        ''' </summary>
        Public Overloads Sub send_waybil_vdAsync(ByVal su As String, ByVal sp As String, ByVal begin_date As Date, ByVal waybill_id As Integer, ByVal userState As Object)
            ' Callback is created lazily.
            If (Me.send_waybil_vdOperationCompleted Is Nothing) Then
                Me.send_waybil_vdOperationCompleted = AddressOf Me.Onsend_waybil_vdOperationCompleted
            End If
            Me.InvokeAsync("send_waybil_vd", New Object() {su, sp, begin_date, waybill_id}, Me.send_waybil_vdOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises send_waybil_vdCompleted when observed.
        ''' </summary>
        Private Sub Onsend_waybil_vdOperationCompleted(ByVal arg As Object)
            If (Not (Me.send_waybil_vdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent send_waybil_vdCompleted(Me, New send_waybil_vdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a waybill id and returns the Integer in response slot 0. The wrapper only casts
        ''' it; what a particular value means is defined by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/close_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function close_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As Integer
            ' su, sp and the id, in that order.
            Dim results() As Object = Me.Invoke("close_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Shorthand with Nothing as userState.
        ''' </summary>
        Public Overloads Sub close_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.close_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues close_waybill.
        ''' </summary>
        Public Overloads Sub close_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            ' Builds the completion delegate once.
            If (Me.close_waybillOperationCompleted Is Nothing) Then
                Me.close_waybillOperationCompleted = AddressOf Me.Onclose_waybillOperationCompleted
            End If
            Me.InvokeAsync("close_waybill", New Object() {su, sp, waybill_id}, Me.close_waybillOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises close_waybillCompleted if a handler is attached.
        ''' </summary>
        Private Sub Onclose_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.close_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent close_waybillCompleted(Me, New close_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Close variant that also sends delivery_date, placed before the id, and returns the
        ''' Integer from slot 0. The date follows the same xs:dateTime Kind rules as the other Date
        ''' arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/close_waybill_vd", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function close_waybill_vd(ByVal su As String, ByVal sp As String, ByVal delivery_date As Date, ByVal waybill_id As Integer) As Integer
            ' delivery_date precedes waybill_id in the request.
            Dim results() As Object = Me.Invoke("close_waybill_vd", New Object() {su, sp, delivery_date, waybill_id})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with no state.
        ''' </summary>
        Public Overloads Sub close_waybill_vdAsync(ByVal su As String, ByVal sp As String, ByVal delivery_date As Date, ByVal waybill_id As Integer)
            Me.close_waybill_vdAsync(su, sp, delivery_date, waybill_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of close_waybill_vd.
        ''' </summary>
        Public Overloads Sub close_waybill_vdAsync(ByVal su As String, ByVal sp As String, ByVal delivery_date As Date, ByVal waybill_id As Integer, ByVal userState As Object)
            ' Lazy delegate creation.
            If (Me.close_waybill_vdOperationCompleted Is Nothing) Then
                Me.close_waybill_vdOperationCompleted = AddressOf Me.Onclose_waybill_vdOperationCompleted
            End If
            Me.InvokeAsync("close_waybill_vd", New Object() {su, sp, delivery_date, waybill_id}, Me.close_waybill_vdOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises close_waybill_vdCompleted when observed.
        ''' </summary>
        Private Sub Onclose_waybill_vdOperationCompleted(ByVal arg As Object)
            If (Not (Me.close_waybill_vdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent close_waybill_vdCompleted(Me, New close_waybill_vdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a waybill id under the ref_waybill action and returns the Integer result
        ''' unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ref_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ref_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As Integer
            ' Three values: su, sp and the id.
            Dim results() As Object = Me.Invoke("ref_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Overload supplying a Nothing userState.
        ''' </summary>
        Public Overloads Sub ref_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.ref_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues ref_waybill and returns.
        ''' </summary>
        Public Overloads Sub ref_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            ' One-time callback creation.
            If (Me.ref_waybillOperationCompleted Is Nothing) Then
                Me.ref_waybillOperationCompleted = AddressOf Me.Onref_waybillOperationCompleted
            End If
            Me.InvokeAsync("ref_waybill", New Object() {su, sp, waybill_id}, Me.ref_waybillOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ref_waybillCompleted if a listener exists.
        ''' </summary>
        Private Sub Onref_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.ref_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ref_waybillCompleted(Me, New ref_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Variant of ref_waybill that adds a comment string after the id; the Integer in slot 0 is
        ''' returned as is.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ref_waybill_vd", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ref_waybill_vd(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal comment As String) As Integer
            ' comment goes last, after waybill_id.
            Dim results() As Object = Me.Invoke("ref_waybill_vd", New Object() {su, sp, waybill_id, comment})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Shorthand with no state token.
        ''' </summary>
        Public Overloads Sub ref_waybill_vdAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal comment As String)
            Me.ref_waybill_vdAsync(su, sp, waybill_id, comment, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of ref_waybill_vd.
        ''' </summary>
        Public Overloads Sub ref_waybill_vdAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal comment As String, ByVal userState As Object)
            ' Creates the delegate on first use.
            If (Me.ref_waybill_vdOperationCompleted Is Nothing) Then
                Me.ref_waybill_vdOperationCompleted = AddressOf Me.Onref_waybill_vdOperationCompleted
            End If
            Me.InvokeAsync("ref_waybill_vd", New Object() {su, sp, waybill_id, comment}, Me.ref_waybill_vdOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ref_waybill_vdCompleted when observed.
        ''' </summary>
        Private Sub Onref_waybill_vdOperationCompleted(ByVal arg As Object)
            If (Not (Me.ref_waybill_vdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ref_waybill_vdCompleted(Me, New ref_waybill_vdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a waybill id under the del_waybill action and returns the Integer from slot 0
        ''' without interpretation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/del_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function del_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As Integer
            ' su, sp and the id.
            Dim results() As Object = Me.Invoke("del_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub del_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.del_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues del_waybill and returns immediately.
        ''' </summary>
        Public Overloads Sub del_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            ' Lazily creates the callback.
            If (Me.del_waybillOperationCompleted Is Nothing) Then
                Me.del_waybillOperationCompleted = AddressOf Me.Ondel_waybillOperationCompleted
            End If
            Me.InvokeAsync("del_waybill", New Object() {su, sp, waybill_id}, Me.del_waybillOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises del_waybillCompleted if a handler is attached.
        ''' </summary>
        Private Sub Ondel_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.del_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent del_waybillCompleted(Me, New del_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a waybill id and returns the Boolean from slot 0, as the service reported it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/confirm_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function confirm_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As Boolean
            ' Three-element request array.
            Dim results() As Object = Me.Invoke("confirm_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Shorthand overload without state.
        ''' </summary>
        Public Overloads Sub confirm_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.confirm_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of confirm_waybill.
        ''' </summary>
        Public Overloads Sub confirm_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            ' One-time delegate setup.
            If (Me.confirm_waybillOperationCompleted Is Nothing) Then
                Me.confirm_waybillOperationCompleted = AddressOf Me.Onconfirm_waybillOperationCompleted
            End If
            Me.InvokeAsync("confirm_waybill", New Object() {su, sp, waybill_id}, Me.confirm_waybillOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises confirm_waybillCompleted when observed.
        ''' </summary>
        Private Sub Onconfirm_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.confirm_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent confirm_waybillCompleted(Me, New confirm_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Mirror of confirm_waybill under the reject_waybill action: the same arguments and a
        ''' Boolean result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/reject_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function reject_waybill(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As Boolean
            ' su, sp and the id, in order.
            Dim results() As Object = Me.Invoke("reject_waybill", New Object() {su, sp, waybill_id})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub reject_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.reject_waybillAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues reject_waybill.
        ''' </summary>
        Public Overloads Sub reject_waybillAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            ' Creates the callback once.
            If (Me.reject_waybillOperationCompleted Is Nothing) Then
                Me.reject_waybillOperationCompleted = AddressOf Me.Onreject_waybillOperationCompleted
            End If
            Me.InvokeAsync("reject_waybill", New Object() {su, sp, waybill_id}, Me.reject_waybillOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises reject_waybillCompleted if someone listens.
        ''' </summary>
        Private Sub Onreject_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.reject_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent reject_waybillCompleted(Me, New reject_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends eleven values describing the transport of a waybill and returns the Integer from
        ''' slot 0. chek_driver_tin and trans_id are Integers, so they are always sent; the strings
        ''' are omitted when Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/save_waybill_transporter", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function save_waybill_transporter(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal car_number As String, ByVal driver_tin As String, ByVal chek_driver_tin As Integer, ByVal driver_name As String, ByVal trans_id As Integer, ByVal trans_txt As String, ByVal reception_info As String, ByVal receiver_info As String) As Integer
            ' Order: credentials, waybill_id, car and driver details, transport id and text, then
            ' the two info strings.
            Dim results() As Object = Me.Invoke("save_waybill_transporter", New Object() {su, sp, waybill_id, car_number, driver_tin, chek_driver_tin, driver_name, trans_id, trans_txt, reception_info, receiver_info})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Shorthand that passes all eleven values with no state.
        ''' </summary>
        Public Overloads Sub save_waybill_transporterAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal car_number As String, ByVal driver_tin As String, ByVal chek_driver_tin As Integer, ByVal driver_name As String, ByVal trans_id As Integer, ByVal trans_txt As String, ByVal reception_info As String, ByVal receiver_info As String)
            Me.save_waybill_transporterAsync(su, sp, waybill_id, car_number, driver_tin, chek_driver_tin, driver_name, trans_id, trans_txt, reception_info, receiver_info, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of save_waybill_transporter.
        ''' </summary>
        Public Overloads Sub save_waybill_transporterAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal car_number As String, ByVal driver_tin As String, ByVal chek_driver_tin As Integer, ByVal driver_name As String, ByVal trans_id As Integer, ByVal trans_txt As String, ByVal reception_info As String, ByVal receiver_info As String, ByVal userState As Object)
            ' Lazy creation of the completion delegate.
            If (Me.save_waybill_transporterOperationCompleted Is Nothing) Then
                Me.save_waybill_transporterOperationCompleted = AddressOf Me.Onsave_waybill_transporterOperationCompleted
            End If
            Me.InvokeAsync("save_waybill_transporter", New Object() {su, sp, waybill_id, car_number, driver_tin, chek_driver_tin, driver_name, trans_id, trans_txt, reception_info, receiver_info}, Me.save_waybill_transporterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises save_waybill_transporterCompleted when observed.
        ''' </summary>
        Private Sub Onsave_waybill_transporterOperationCompleted(ByVal arg As Object)
            If (Not (Me.save_waybill_transporterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent save_waybill_transporterCompleted(Me, New save_waybill_transporterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the id and begin_date and returns two values: the Integer from slot 0 as the
        ''' result, and the String from slot 1 written to waybill_number. The incoming
        ''' waybill_number is never sent and is always overwritten.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/send_waybill_transporter", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function send_waybill_transporter(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal begin_date As Date, ByRef waybill_number As String) As Integer
            ' waybill_number is left out of the request because it only comes back from the
            ' service.
            Dim results() As Object = Me.Invoke("send_waybill_transporter", New Object() {su, sp, waybill_id, begin_date})
            ' The out string is assigned before the return value is cast.
            waybill_number = CType(results(1),String)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Async shorthand; the async form has no ByRef slot, so the number must be read from the
        ''' Completed args.
        ''' </summary>
        Public Overloads Sub send_waybill_transporterAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal begin_date As Date)
            Me.send_waybill_transporterAsync(su, sp, waybill_id, begin_date, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues send_waybill_transporter with four values.
        ''' </summary>
        Public Overloads Sub send_waybill_transporterAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal begin_date As Date, ByVal userState As Object)
            ' Creates the delegate once.
            If (Me.send_waybill_transporterOperationCompleted Is Nothing) Then
                Me.send_waybill_transporterOperationCompleted = AddressOf Me.Onsend_waybill_transporterOperationCompleted
            End If
            Me.InvokeAsync("send_waybill_transporter", New Object() {su, sp, waybill_id, begin_date}, Me.send_waybill_transporterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises send_waybill_transporterCompleted, whose results carry both response slots.
        ''' </summary>
        Private Sub Onsend_waybill_transporterOperationCompleted(ByVal arg As Object)
            If (Not (Me.send_waybill_transporterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent send_waybill_transporterCompleted(Me, New send_waybill_transporterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the id, two info strings and delivery_date, and returns the Integer from slot 0.
        ''' Here the date comes last, unlike close_waybill_vd, where it precedes the id.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/close_waybill_transporter", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function close_waybill_transporter(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal reception_info As String, ByVal receiver_info As String, ByVal delivery_date As Date) As Integer
            ' Six values in signature order, ending with delivery_date.
            Dim results() As Object = Me.Invoke("close_waybill_transporter", New Object() {su, sp, waybill_id, reception_info, receiver_info, delivery_date})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub close_waybill_transporterAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal reception_info As String, ByVal receiver_info As String, ByVal delivery_date As Date)
            Me.close_waybill_transporterAsync(su, sp, waybill_id, reception_info, receiver_info, delivery_date, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of close_waybill_transporter.
        ''' </summary>
        Public Overloads Sub close_waybill_transporterAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal reception_info As String, ByVal receiver_info As String, ByVal delivery_date As Date, ByVal userState As Object)
            ' One-time callback creation.
            If (Me.close_waybill_transporterOperationCompleted Is Nothing) Then
                Me.close_waybill_transporterOperationCompleted = AddressOf Me.Onclose_waybill_transporterOperationCompleted
            End If
            Me.InvokeAsync("close_waybill_transporter", New Object() {su, sp, waybill_id, reception_info, receiver_info, delivery_date}, Me.close_waybill_transporterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises close_waybill_transporterCompleted when observed.
        ''' </summary>
        Private Sub Onclose_waybill_transporterOperationCompleted(ByVal arg As Object)
            If (Not (Me.close_waybill_transporterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent close_waybill_transporterCompleted(Me, New close_waybill_transporterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends waybill_id and in_inv_id, and reads two values back: the Integer in slot 0 is
        ''' returned, and the Integer in slot 1 is written to out_inv_id. Whatever out_inv_id held
        ''' before the call is discarded.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/save_invoice", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function save_invoice(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal in_inv_id As Integer, ByRef out_inv_id As Integer) As Integer
            ' Only in_inv_id is sent; out_inv_id is response-only.
            Dim results() As Object = Me.Invoke("save_invoice", New Object() {su, sp, waybill_id, in_inv_id})
            ' Copied before the return value is read.
            out_inv_id = CType(results(1),Integer)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Shorthand without state; the async path returns out_inv_id only through the Completed
        ''' args.
        ''' </summary>
        Public Overloads Sub save_invoiceAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal in_inv_id As Integer)
            Me.save_invoiceAsync(su, sp, waybill_id, in_inv_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues save_invoice.
        ''' </summary>
        Public Overloads Sub save_invoiceAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal in_inv_id As Integer, ByVal userState As Object)
            ' Lazily creates the callback.
            If (Me.save_invoiceOperationCompleted Is Nothing) Then
                Me.save_invoiceOperationCompleted = AddressOf Me.Onsave_invoiceOperationCompleted
            End If
            Me.InvokeAsync("save_invoice", New Object() {su, sp, waybill_id, in_inv_id}, Me.save_invoiceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises save_invoiceCompleted when a listener exists.
        ''' </summary>
        Private Sub Onsave_invoiceOperationCompleted(ByVal arg As Object)
            If (Not (Me.save_invoiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent save_invoiceCompleted(Me, New save_invoiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Stores a waybill XmlNode under the name v_name and returns the Integer from slot 0. As
        ''' with save_waybill, the node is written as literal XML and must already have the expected
        ''' structure.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/save_waybill_tamplate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function save_waybill_tamplate(ByVal su As String, ByVal sp As String, ByVal v_name As String, ByVal waybill As System.Xml.XmlNode) As Integer
            ' The name goes before the node.
            Dim results() As Object = Me.Invoke("save_waybill_tamplate", New Object() {su, sp, v_name, waybill})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Overload with a Nothing userState.
        ''' </summary>
        Public Overloads Sub save_waybill_tamplateAsync(ByVal su As String, ByVal sp As String, ByVal v_name As String, ByVal waybill As System.Xml.XmlNode)
            Me.save_waybill_tamplateAsync(su, sp, v_name, waybill, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of save_waybill_tamplate. The node is serialized later, so it should not be
        ''' changed while the call is pending.
        ''' </summary>
        Public Overloads Sub save_waybill_tamplateAsync(ByVal su As String, ByVal sp As String, ByVal v_name As String, ByVal waybill As System.Xml.XmlNode, ByVal userState As Object)
            ' Creates the delegate on first use.
            If (Me.save_waybill_tamplateOperationCompleted Is Nothing) Then
                Me.save_waybill_tamplateOperationCompleted = AddressOf Me.Onsave_waybill_tamplateOperationCompleted
            End If
            Me.InvokeAsync("save_waybill_tamplate", New Object() {su, sp, v_name, waybill}, Me.save_waybill_tamplateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises save_waybill_tamplateCompleted when observed.
        ''' </summary>
        Private Sub Onsave_waybill_tamplateOperationCompleted(ByVal arg As Object)
            If (Not (Me.save_waybill_tamplateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent save_waybill_tamplateCompleted(Me, New save_waybill_tamplateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends su and sp and returns two values: the Integer in slot 0 as the result, and the
        ''' XmlNode in slot 1 written to waybill_tamplates. The ByRef argument's incoming value is
        ''' ignored.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill_tamplates", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill_tamplates(ByVal su As String, ByVal sp As String, ByRef waybill_tamplates As System.Xml.XmlNode) As Integer
            ' Only credentials are sent; the node comes back in the response.
            Dim results() As Object = Me.Invoke("get_waybill_tamplates", New Object() {su, sp})
            ' Slot 1 is copied to the ByRef parameter before the return value is read.
            waybill_tamplates = CType(results(1),System.Xml.XmlNode)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Shorthand with no state token.
        ''' </summary>
        Public Overloads Sub get_waybill_tamplatesAsync(ByVal su As String, ByVal sp As String)
            Me.get_waybill_tamplatesAsync(su, sp, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; the XmlNode must be read from the Completed args, since there is no ByRef
        ''' slot.
        ''' </summary>
        Public Overloads Sub get_waybill_tamplatesAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            ' One-time delegate setup.
            If (Me.get_waybill_tamplatesOperationCompleted Is Nothing) Then
                Me.get_waybill_tamplatesOperationCompleted = AddressOf Me.Onget_waybill_tamplatesOperationCompleted
            End If
            Me.InvokeAsync("get_waybill_tamplates", New Object() {su, sp}, Me.get_waybill_tamplatesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_waybill_tamplatesCompleted if a handler is attached.
        ''' </summary>
        Private Sub Onget_waybill_tamplatesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybill_tamplatesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybill_tamplatesCompleted(Me, New get_waybill_tamplatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a date range, s_dt then e_dt, and returns the Integer in slot 0 with an XmlNode in
        ''' slot 1 written to waybill_tamplates. Both dates are plain Date values, so unlike the
        ''' listing filters they cannot be left out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_c_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_c_waybill(ByVal su As String, ByVal sp As String, ByVal s_dt As Date, ByVal e_dt As Date, ByRef waybill_tamplates As System.Xml.XmlNode) As Integer
            ' Four values; the out node is not sent.
            Dim results() As Object = Me.Invoke("get_c_waybill", New Object() {su, sp, s_dt, e_dt})
            ' Response slot 1 goes into the ByRef XmlNode.
            waybill_tamplates = CType(results(1),System.Xml.XmlNode)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub get_c_waybillAsync(ByVal su As String, ByVal sp As String, ByVal s_dt As Date, ByVal e_dt As Date)
            Me.get_c_waybillAsync(su, sp, s_dt, e_dt, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of get_c_waybill.
        ''' </summary>
        Public Overloads Sub get_c_waybillAsync(ByVal su As String, ByVal sp As String, ByVal s_dt As Date, ByVal e_dt As Date, ByVal userState As Object)
            ' Lazy callback creation.
            If (Me.get_c_waybillOperationCompleted Is Nothing) Then
                Me.get_c_waybillOperationCompleted = AddressOf Me.Onget_c_waybillOperationCompleted
            End If
            Me.InvokeAsync("get_c_waybill", New Object() {su, sp, s_dt, e_dt}, Me.get_c_waybillOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_c_waybillCompleted when observed.
        ''' </summary>
        Private Sub Onget_c_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_c_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_c_waybillCompleted(Me, New get_c_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches one template by its Integer id. The Integer from slot 0 is the return value, and
        ''' the XmlNode from slot 1 is written to waybill_tamplate.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill_tamplate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill_tamplate(ByVal su As String, ByVal sp As String, ByVal id As Integer, ByRef waybill_tamplate As System.Xml.XmlNode) As Integer
            ' su, sp and the id; the node is response-only.
            Dim results() As Object = Me.Invoke("get_waybill_tamplate", New Object() {su, sp, id})
            ' Assigned before the return value is cast.
            waybill_tamplate = CType(results(1),System.Xml.XmlNode)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Shorthand without state.
        ''' </summary>
        Public Overloads Sub get_waybill_tamplateAsync(ByVal su As String, ByVal sp As String, ByVal id As Integer)
            Me.get_waybill_tamplateAsync(su, sp, id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues get_waybill_tamplate.
        ''' </summary>
        Public Overloads Sub get_waybill_tamplateAsync(ByVal su As String, ByVal sp As String, ByVal id As Integer, ByVal userState As Object)
            ' Creates the delegate once.
            If (Me.get_waybill_tamplateOperationCompleted Is Nothing) Then
                Me.get_waybill_tamplateOperationCompleted = AddressOf Me.Onget_waybill_tamplateOperationCompleted
            End If
            Me.InvokeAsync("get_waybill_tamplate", New Object() {su, sp, id}, Me.get_waybill_tamplateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_waybill_tamplateCompleted if a listener exists.
        ''' </summary>
        Private Sub Onget_waybill_tamplateOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybill_tamplateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybill_tamplateCompleted(Me, New get_waybill_tamplateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a template id for deletion and returns the Integer from slot 0 without
        ''' interpretation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/delete_waybill_tamplate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function delete_waybill_tamplate(ByVal su As String, ByVal sp As String, ByVal id As Integer) As Integer
            ' Three-element request array.
            Dim results() As Object = Me.Invoke("delete_waybill_tamplate", New Object() {su, sp, id})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub delete_waybill_tamplateAsync(ByVal su As String, ByVal sp As String, ByVal id As Integer)
            Me.delete_waybill_tamplateAsync(su, sp, id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of delete_waybill_tamplate.
        ''' </summary>
        Public Overloads Sub delete_waybill_tamplateAsync(ByVal su As String, ByVal sp As String, ByVal id As Integer, ByVal userState As Object)
            ' One-time callback creation.
            If (Me.delete_waybill_tamplateOperationCompleted Is Nothing) Then
                Me.delete_waybill_tamplateOperationCompleted = AddressOf Me.Ondelete_waybill_tamplateOperationCompleted
            End If
            Me.InvokeAsync("delete_waybill_tamplate", New Object() {su, sp, id}, Me.delete_waybill_tamplateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises delete_waybill_tamplateCompleted when observed.
        ''' </summary>
        Private Sub Ondelete_waybill_tamplateOperationCompleted(ByVal arg As Object)
            If (Not (Me.delete_waybill_tamplateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent delete_waybill_tamplateCompleted(Me, New delete_waybill_tamplateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a bar code with its goods name, unit id, unit text and a_id, and returns the
        ''' Integer from slot 0. The two Integer fields are always sent; the String fields are left
        ''' out when Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/save_bar_code", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function save_bar_code(ByVal su As String, ByVal sp As String, ByVal bar_code As String, ByVal goods_name As String, ByVal unit_id As Integer, ByVal unit_txt As String, ByVal a_id As Integer) As Integer
            ' Seven values in signature order.
            Dim results() As Object = Me.Invoke("save_bar_code", New Object() {su, sp, bar_code, goods_name, unit_id, unit_txt, a_id})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Shorthand overload with no state.
        ''' </summary>
        Public Overloads Sub save_bar_codeAsync(ByVal su As String, ByVal sp As String, ByVal bar_code As String, ByVal goods_name As String, ByVal unit_id As Integer, ByVal unit_txt As String, ByVal a_id As Integer)
            Me.save_bar_codeAsync(su, sp, bar_code, goods_name, unit_id, unit_txt, a_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues save_bar_code.
        ''' </summary>
        Public Overloads Sub save_bar_codeAsync(ByVal su As String, ByVal sp As String, ByVal bar_code As String, ByVal goods_name As String, ByVal unit_id As Integer, ByVal unit_txt As String, ByVal a_id As Integer, ByVal userState As Object)
            ' Lazily creates the callback.
            If (Me.save_bar_codeOperationCompleted Is Nothing) Then
                Me.save_bar_codeOperationCompleted = AddressOf Me.Onsave_bar_codeOperationCompleted
            End If
            Me.InvokeAsync("save_bar_code", New Object() {su, sp, bar_code, goods_name, unit_id, unit_txt, a_id}, Me.save_bar_codeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises save_bar_codeCompleted when observed.
        ''' </summary>
        Private Sub Onsave_bar_codeOperationCompleted(ByVal arg As Object)
            If (Not (Me.save_bar_codeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent save_bar_codeCompleted(Me, New save_bar_codeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a bar code string for deletion and returns the Integer result unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/delete_bar_code", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function delete_bar_code(ByVal su As String, ByVal sp As String, ByVal bar_code As String) As Integer
            ' su, sp and the bar code.
            Dim results() As Object = Me.Invoke("delete_bar_code", New Object() {su, sp, bar_code})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub delete_bar_codeAsync(ByVal su As String, ByVal sp As String, ByVal bar_code As String)
            Me.delete_bar_codeAsync(su, sp, bar_code, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of delete_bar_code.
        ''' </summary>
        Public Overloads Sub delete_bar_codeAsync(ByVal su As String, ByVal sp As String, ByVal bar_code As String, ByVal userState As Object)
            ' Delegate is built on first use.
            If (Me.delete_bar_codeOperationCompleted Is Nothing) Then
                Me.delete_bar_codeOperationCompleted = AddressOf Me.Ondelete_bar_codeOperationCompleted
            End If
            Me.InvokeAsync("delete_bar_code", New Object() {su, sp, bar_code}, Me.delete_bar_codeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises delete_bar_codeCompleted if a handler is attached.
        ''' </summary>
        Private Sub Ondelete_bar_codeOperationCompleted(ByVal arg As Object)
            If (Not (Me.delete_bar_codeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent delete_bar_codeCompleted(Me, New delete_bar_codeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a bar code and returns the Integer from slot 0, writing the XmlNode from slot 1
        ''' into bar_codes. The incoming bar_codes value is neither sent nor kept.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_bar_codes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_bar_codes(ByVal su As String, ByVal sp As String, ByVal bar_code As String, ByRef bar_codes As System.Xml.XmlNode) As Integer
            ' The out node is not part of the request.
            Dim results() As Object = Me.Invoke("get_bar_codes", New Object() {su, sp, bar_code})
            ' Slot 1 becomes the ByRef result before the return value is read.
            bar_codes = CType(results(1),System.Xml.XmlNode)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Shorthand without userState.
        ''' </summary>
        Public Overloads Sub get_bar_codesAsync(ByVal su As String, ByVal sp As String, ByVal bar_code As String)
            Me.get_bar_codesAsync(su, sp, bar_code, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues get_bar_codes; the node arrives only through the Completed args.
        ''' </summary>
        Public Overloads Sub get_bar_codesAsync(ByVal su As String, ByVal sp As String, ByVal bar_code As String, ByVal userState As Object)
            ' One-time delegate creation.
            If (Me.get_bar_codesOperationCompleted Is Nothing) Then
                Me.get_bar_codesOperationCompleted = AddressOf Me.Onget_bar_codesOperationCompleted
            End If
            Me.InvokeAsync("get_bar_codes", New Object() {su, sp, bar_code}, Me.get_bar_codesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_bar_codesCompleted when observed.
        ''' </summary>
        Private Sub Onget_bar_codesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_bar_codesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_bar_codesCompleted(Me, New get_bar_codesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one car number string and returns the Integer from slot 0; despite the plural
        ''' name, the request carries a single value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/save_car_numbers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function save_car_numbers(ByVal su As String, ByVal sp As String, ByVal car_number As String) As Integer
            ' su, sp and one car_number.
            Dim results() As Object = Me.Invoke("save_car_numbers", New Object() {su, sp, car_number})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with no state token.
        ''' </summary>
        Public Overloads Sub save_car_numbersAsync(ByVal su As String, ByVal sp As String, ByVal car_number As String)
            Me.save_car_numbersAsync(su, sp, car_number, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of save_car_numbers.
        ''' </summary>
        Public Overloads Sub save_car_numbersAsync(ByVal su As String, ByVal sp As String, ByVal car_number As String, ByVal userState As Object)
            ' Lazy callback setup.
            If (Me.save_car_numbersOperationCompleted Is Nothing) Then
                Me.save_car_numbersOperationCompleted = AddressOf Me.Onsave_car_numbersOperationCompleted
            End If
            Me.InvokeAsync("save_car_numbers", New Object() {su, sp, car_number}, Me.save_car_numbersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises save_car_numbersCompleted if someone listens.
        ''' </summary>
        Private Sub Onsave_car_numbersOperationCompleted(ByVal arg As Object)
            If (Not (Me.save_car_numbersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent save_car_numbersCompleted(Me, New save_car_numbersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one car number for deletion and returns the Integer result as is.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/delete_car_numbers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function delete_car_numbers(ByVal su As String, ByVal sp As String, ByVal car_number As String) As Integer
            ' Three-element request array.
            Dim results() As Object = Me.Invoke("delete_car_numbers", New Object() {su, sp, car_number})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Shorthand with a Nothing userState.
        ''' </summary>
        Public Overloads Sub delete_car_numbersAsync(ByVal su As String, ByVal sp As String, ByVal car_number As String)
            Me.delete_car_numbersAsync(su, sp, car_number, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues delete_car_numbers.
        ''' </summary>
        Public Overloads Sub delete_car_numbersAsync(ByVal su As String, ByVal sp As String, ByVal car_number As String, ByVal userState As Object)
            ' Creates the delegate once.
            If (Me.delete_car_numbersOperationCompleted Is Nothing) Then
                Me.delete_car_numbersOperationCompleted = AddressOf Me.Ondelete_car_numbersOperationCompleted
            End If
            Me.InvokeAsync("delete_car_numbers", New Object() {su, sp, car_number}, Me.delete_car_numbersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises delete_car_numbersCompleted when observed.
        ''' </summary>
        Private Sub Ondelete_car_numbersOperationCompleted(ByVal arg As Object)
            If (Not (Me.delete_car_numbersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent delete_car_numbersCompleted(Me, New delete_car_numbersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only su and sp; returns the Integer from slot 0 and writes the XmlNode from slot 1
        ''' into car_numbers.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_car_numbers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_car_numbers(ByVal su As String, ByVal sp As String, ByRef car_numbers As System.Xml.XmlNode) As Integer
            ' The node comes back rather than being sent.
            Dim results() As Object = Me.Invoke("get_car_numbers", New Object() {su, sp})
            ' Slot 1 is assigned to the ByRef parameter first.
            car_numbers = CType(results(1),System.Xml.XmlNode)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards without state.
        ''' </summary>
        Public Overloads Sub get_car_numbersAsync(ByVal su As String, ByVal sp As String)
            Me.get_car_numbersAsync(su, sp, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; the node must be read from the Completed args.
        ''' </summary>
        Public Overloads Sub get_car_numbersAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            ' Lazily creates the callback.
            If (Me.get_car_numbersOperationCompleted Is Nothing) Then
                Me.get_car_numbersOperationCompleted = AddressOf Me.Onget_car_numbersOperationCompleted
            End If
            Me.InvokeAsync("get_car_numbers", New Object() {su, sp}, Me.get_car_numbersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_car_numbersCompleted when a listener exists.
        ''' </summary>
        Private Sub Onget_car_numbersOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_car_numbersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_car_numbersCompleted(Me, New get_car_numbersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a tin string and returns the String from response slot 0 unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_name_from_tin", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_name_from_tin(ByVal su As String, ByVal sp As String, ByVal tin As String) As String
            ' su, sp and tin.
            Dim results() As Object = Me.Invoke("get_name_from_tin", New Object() {su, sp, tin})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorthand with no state.
        ''' </summary>
        Public Overloads Sub get_name_from_tinAsync(ByVal su As String, ByVal sp As String, ByVal tin As String)
            Me.get_name_from_tinAsync(su, sp, tin, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues get_name_from_tin.
        ''' </summary>
        Public Overloads Sub get_name_from_tinAsync(ByVal su As String, ByVal sp As String, ByVal tin As String, ByVal userState As Object)
            ' One-time callback creation.
            If (Me.get_name_from_tinOperationCompleted Is Nothing) Then
                Me.get_name_from_tinOperationCompleted = AddressOf Me.Onget_name_from_tinOperationCompleted
            End If
            Me.InvokeAsync("get_name_from_tin", New Object() {su, sp, tin}, Me.get_name_from_tinOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_name_from_tinCompleted when observed.
        ''' </summary>
        Private Sub Onget_name_from_tinOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_name_from_tinCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_name_from_tinCompleted(Me, New get_name_from_tinCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two-argument lookup that returns the get_error_codes response XmlNode for the caller to
        ''' read.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_error_codes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_error_codes(ByVal su As String, ByVal sp As String) As System.Xml.XmlNode
            ' Only the credential strings are sent.
            Dim results() As Object = Me.Invoke("get_error_codes", New Object() {su, sp})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub get_error_codesAsync(ByVal su As String, ByVal sp As String)
            Me.get_error_codesAsync(su, sp, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of get_error_codes.
        ''' </summary>
        Public Overloads Sub get_error_codesAsync(ByVal su As String, ByVal sp As String, ByVal userState As Object)
            ' Creates the delegate on first use.
            If (Me.get_error_codesOperationCompleted Is Nothing) Then
                Me.get_error_codesOperationCompleted = AddressOf Me.Onget_error_codesOperationCompleted
            End If
            Me.InvokeAsync("get_error_codes", New Object() {su, sp}, Me.get_error_codesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_error_codesCompleted if a handler is attached.
        ''' </summary>
        Private Sub Onget_error_codesOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_error_codesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_error_codesCompleted(Me, New get_error_codesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends an Integer un_id and returns two strings: slot 0 as the function result and slot 1
        ''' written to name. The caller's previous value of name is overwritten and never sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_tin_from_un_id", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_tin_from_un_id(ByVal su As String, ByVal sp As String, ByVal un_id As Integer, ByRef name As String) As String
            ' name is response-only, so it is absent from the request.
            Dim results() As Object = Me.Invoke("get_tin_from_un_id", New Object() {su, sp, un_id})
            ' Assigned before the return value is cast.
            name = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorthand without state.
        ''' </summary>
        Public Overloads Sub get_tin_from_un_idAsync(ByVal su As String, ByVal sp As String, ByVal un_id As Integer)
            Me.get_tin_from_un_idAsync(su, sp, un_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; both strings arrive in the Completed args.
        ''' </summary>
        Public Overloads Sub get_tin_from_un_idAsync(ByVal su As String, ByVal sp As String, ByVal un_id As Integer, ByVal userState As Object)
            ' Lazily creates the callback.
            If (Me.get_tin_from_un_idOperationCompleted Is Nothing) Then
                Me.get_tin_from_un_idOperationCompleted = AddressOf Me.Onget_tin_from_un_idOperationCompleted
            End If
            Me.InvokeAsync("get_tin_from_un_id", New Object() {su, sp, un_id}, Me.get_tin_from_un_idOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_tin_from_un_idCompleted when observed.
        ''' </summary>
        Private Sub Onget_tin_from_un_idOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_tin_from_un_idCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_tin_from_un_idCompleted(Me, New get_tin_from_un_idCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends un_id and returns the Integer from slot 0, which the code only casts and does not
        ''' interpret.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_payer_type_from_un_id", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_payer_type_from_un_id(ByVal su As String, ByVal sp As String, ByVal un_id As Integer) As Integer
            ' Three values: su, sp and un_id.
            Dim results() As Object = Me.Invoke("get_payer_type_from_un_id", New Object() {su, sp, un_id})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with no state token.
        ''' </summary>
        Public Overloads Sub get_payer_type_from_un_idAsync(ByVal su As String, ByVal sp As String, ByVal un_id As Integer)
            Me.get_payer_type_from_un_idAsync(su, sp, un_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues get_payer_type_from_un_id.
        ''' </summary>
        Public Overloads Sub get_payer_type_from_un_idAsync(ByVal su As String, ByVal sp As String, ByVal un_id As Integer, ByVal userState As Object)
            ' One-time delegate creation.
            If (Me.get_payer_type_from_un_idOperationCompleted Is Nothing) Then
                Me.get_payer_type_from_un_idOperationCompleted = AddressOf Me.Onget_payer_type_from_un_idOperationCompleted
            End If
            Me.InvokeAsync("get_payer_type_from_un_id", New Object() {su, sp, un_id}, Me.get_payer_type_from_un_idOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_payer_type_from_un_idCompleted if a listener exists.
        ''' </summary>
        Private Sub Onget_payer_type_from_un_idOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_payer_type_from_un_idCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_payer_type_from_un_idCompleted(Me, New get_payer_type_from_un_idCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends an Integer un_id and returns the Boolean from slot 0. The companion
        ''' is_vat_payer_tin takes a tin string instead.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/is_vat_payer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function is_vat_payer(ByVal su As String, ByVal sp As String, ByVal un_id As Integer) As Boolean
            ' su, sp and un_id.
            Dim results() As Object = Me.Invoke("is_vat_payer", New Object() {su, sp, un_id})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Shorthand with Nothing as state.
        ''' </summary>
        Public Overloads Sub is_vat_payerAsync(ByVal su As String, ByVal sp As String, ByVal un_id As Integer)
            Me.is_vat_payerAsync(su, sp, un_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of is_vat_payer.
        ''' </summary>
        Public Overloads Sub is_vat_payerAsync(ByVal su As String, ByVal sp As String, ByVal un_id As Integer, ByVal userState As Object)
            ' Creates the callback once.
            If (Me.is_vat_payerOperationCompleted Is Nothing) Then
                Me.is_vat_payerOperationCompleted = AddressOf Me.Onis_vat_payerOperationCompleted
            End If
            Me.InvokeAsync("is_vat_payer", New Object() {su, sp, un_id}, Me.is_vat_payerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises is_vat_payerCompleted when observed.
        ''' </summary>
        Private Sub Onis_vat_payerOperationCompleted(ByVal arg As Object)
            If (Not (Me.is_vat_payerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent is_vat_payerCompleted(Me, New is_vat_payerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' String-keyed counterpart of is_vat_payer: sends a tin and returns the Boolean from slot
        ''' 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/is_vat_payer_tin", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function is_vat_payer_tin(ByVal su As String, ByVal sp As String, ByVal tin As String) As Boolean
            ' su, sp and tin.
            Dim results() As Object = Me.Invoke("is_vat_payer_tin", New Object() {su, sp, tin})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards without state.
        ''' </summary>
        Public Overloads Sub is_vat_payer_tinAsync(ByVal su As String, ByVal sp As String, ByVal tin As String)
            Me.is_vat_payer_tinAsync(su, sp, tin, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues is_vat_payer_tin.
        ''' </summary>
        Public Overloads Sub is_vat_payer_tinAsync(ByVal su As String, ByVal sp As String, ByVal tin As String, ByVal userState As Object)
            ' Lazy callback setup.
            If (Me.is_vat_payer_tinOperationCompleted Is Nothing) Then
                Me.is_vat_payer_tinOperationCompleted = AddressOf Me.Onis_vat_payer_tinOperationCompleted
            End If
            Me.InvokeAsync("is_vat_payer_tin", New Object() {su, sp, tin}, Me.is_vat_payer_tinOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises is_vat_payer_tinCompleted if a handler is attached.
        ''' </summary>
        Private Sub Onis_vat_payer_tinOperationCompleted(ByVal arg As Object)
            If (Not (Me.is_vat_payer_tinCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent is_vat_payer_tinCompleted(Me, New is_vat_payer_tinCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a waybill id and returns the response XmlNode for the list, unparsed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_adjusted_waybills", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_adjusted_waybills(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As System.Xml.XmlNode
            ' Three-element request array.
            Dim results() As Object = Me.Invoke("get_adjusted_waybills", New Object() {su, sp, waybill_id})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Shorthand with no state.
        ''' </summary>
        Public Overloads Sub get_adjusted_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.get_adjusted_waybillsAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form of get_adjusted_waybills.
        ''' </summary>
        Public Overloads Sub get_adjusted_waybillsAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            ' Creates the delegate on first use.
            If (Me.get_adjusted_waybillsOperationCompleted Is Nothing) Then
                Me.get_adjusted_waybillsOperationCompleted = AddressOf Me.Onget_adjusted_waybillsOperationCompleted
            End If
            Me.InvokeAsync("get_adjusted_waybills", New Object() {su, sp, waybill_id}, Me.get_adjusted_waybillsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_adjusted_waybillsCompleted when observed.
        ''' </summary>
        Private Sub Onget_adjusted_waybillsOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_adjusted_waybillsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_adjusted_waybillsCompleted(Me, New get_adjusted_waybillsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Single-item counterpart of get_adjusted_waybills. The parameter here is named id, not
        ''' waybill_id, and that name becomes the request element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_adjusted_waybill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_adjusted_waybill(ByVal su As String, ByVal sp As String, ByVal id As Integer) As System.Xml.XmlNode
            ' su, sp and id.
            Dim results() As Object = Me.Invoke("get_adjusted_waybill", New Object() {su, sp, id})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub get_adjusted_waybillAsync(ByVal su As String, ByVal sp As String, ByVal id As Integer)
            Me.get_adjusted_waybillAsync(su, sp, id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues get_adjusted_waybill.
        ''' </summary>
        Public Overloads Sub get_adjusted_waybillAsync(ByVal su As String, ByVal sp As String, ByVal id As Integer, ByVal userState As Object)
            ' One-time callback creation.
            If (Me.get_adjusted_waybillOperationCompleted Is Nothing) Then
                Me.get_adjusted_waybillOperationCompleted = AddressOf Me.Onget_adjusted_waybillOperationCompleted
            End If
            Me.InvokeAsync("get_adjusted_waybill", New Object() {su, sp, id}, Me.get_adjusted_waybillOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_adjusted_waybillCompleted if someone listens.
        ''' </summary>
        Private Sub Onget_adjusted_waybillOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_adjusted_waybillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_adjusted_waybillCompleted(Me, New get_adjusted_waybillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a waybill id and returns raw bytes. The return attribute declares the response
        ''' element as base64Binary, so the serializer decodes the base64 text into the Byte array
        ''' and the caller gets binary content ready to write out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_print_pdf", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_print_pdf(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' su, sp and the id.
            Dim results() As Object = Me.Invoke("get_print_pdf", New Object() {su, sp, waybill_id})
            ' The cast is to a Byte array because the serializer has already decoded the base64
            ' text.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Shorthand without state.
        ''' </summary>
        Public Overloads Sub get_print_pdfAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer)
            Me.get_print_pdfAsync(su, sp, waybill_id, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; the byte array arrives in the Completed args.
        ''' </summary>
        Public Overloads Sub get_print_pdfAsync(ByVal su As String, ByVal sp As String, ByVal waybill_id As Integer, ByVal userState As Object)
            ' Lazily creates the callback.
            If (Me.get_print_pdfOperationCompleted Is Nothing) Then
                Me.get_print_pdfOperationCompleted = AddressOf Me.Onget_print_pdfOperationCompleted
            End If
            Me.InvokeAsync("get_print_pdf", New Object() {su, sp, waybill_id}, Me.get_print_pdfOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_print_pdfCompleted when observed.
        ''' </summary>
        Private Sub Onget_print_pdfOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_print_pdfCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_print_pdfCompleted(Me, New get_print_pdfCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Goods-level counterpart of get_waybills, with the identical 19-value filter layout,
        ''' buyer_tin fourth and no is_confirmed. Nullable dates and the amount go out as nil
        ''' elements when Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_waybill_goods_list", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_waybill_goods_list(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String) As System.Xml.XmlNode
            ' The order matches get_waybills exactly, so filter arrays built for one can be reused
            ' for the other.
            Dim results() As Object = Me.Invoke("get_waybill_goods_list", New Object() {su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Forwards all 19 filters with a Nothing userState.
        ''' </summary>
        Public Overloads Sub get_waybill_goods_listAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String)
            Me.get_waybill_goods_listAsync(su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; null encoding follows the sync method's XmlElement attributes.
        ''' </summary>
        Public Overloads Sub get_waybill_goods_listAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal buyer_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal userState As Object)
            ' One-time delegate creation.
            If (Me.get_waybill_goods_listOperationCompleted Is Nothing) Then
                Me.get_waybill_goods_listOperationCompleted = AddressOf Me.Onget_waybill_goods_listOperationCompleted
            End If
            Me.InvokeAsync("get_waybill_goods_list", New Object() {su, sp, itypes, buyer_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment}, Me.get_waybill_goods_listOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_waybill_goods_listCompleted if a handler is attached.
        ''' </summary>
        Private Sub Onget_waybill_goods_listOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_waybill_goods_listCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_waybill_goods_listCompleted(Me, New get_waybill_goods_listCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Buyer-side goods listing with seller_tin fourth and 19 values in all. The operation name
        ''' string contains a triple l, which must be kept exactly, since Invoke and the SOAPAction
        ''' both depend on it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/get_buyer_waybilll_goods_list", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function get_buyer_waybilll_goods_list(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal begin_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal delivery_date_e As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_s As System.Nullable(Of Date), <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)> ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String) As System.Xml.XmlNode
            ' Order matches get_buyer_waybills.
            Dim results() As Object = Me.Invoke("get_buyer_waybilll_goods_list", New Object() {su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment})
            Return CType(results(0),System.Xml.XmlNode)
        End Function
        
        ''' <summary>
        ''' Shorthand without state.
        ''' </summary>
        Public Overloads Sub get_buyer_waybilll_goods_listAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String)
            Me.get_buyer_waybilll_goods_listAsync(su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues get_buyer_waybilll_goods_list with all filters.
        ''' </summary>
        Public Overloads Sub get_buyer_waybilll_goods_listAsync(ByVal su As String, ByVal sp As String, ByVal itypes As String, ByVal seller_tin As String, ByVal statuses As String, ByVal car_number As String, ByVal begin_date_s As System.Nullable(Of Date), ByVal begin_date_e As System.Nullable(Of Date), ByVal create_date_s As System.Nullable(Of Date), ByVal create_date_e As System.Nullable(Of Date), ByVal driver_tin As String, ByVal delivery_date_s As System.Nullable(Of Date), ByVal delivery_date_e As System.Nullable(Of Date), ByVal full_amount As System.Nullable(Of Decimal), ByVal waybill_number As String, ByVal close_date_s As System.Nullable(Of Date), ByVal close_date_e As System.Nullable(Of Date), ByVal s_user_ids As String, ByVal comment As String, ByVal userState As Object)
            ' Creates the callback on first use.
            If (Me.get_buyer_waybilll_goods_listOperationCompleted Is Nothing) Then
                Me.get_buyer_waybilll_goods_listOperationCompleted = AddressOf Me.Onget_buyer_waybilll_goods_listOperationCompleted
            End If
            Me.InvokeAsync("get_buyer_waybilll_goods_list", New Object() {su, sp, itypes, seller_tin, statuses, car_number, begin_date_s, begin_date_e, create_date_s, create_date_e, driver_tin, delivery_date_s, delivery_date_e, full_amount, waybill_number, close_date_s, close_date_e, s_user_ids, comment}, Me.get_buyer_waybilll_goods_listOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises get_buyer_waybilll_goods_listCompleted when observed.
        ''' </summary>
        Private Sub Onget_buyer_waybilll_goods_listOperationCompleted(ByVal arg As Object)
            If (Not (Me.get_buyer_waybilll_goods_listCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent get_buyer_waybilll_goods_listCompleted(Me, New get_buyer_waybilll_goods_listCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Makes the base CancelAsync public. Pass the same userState object that was given to the
        ''' Async call being cancelled; that call's completion then reports Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Returns False before any parsing when no URL is given.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Both conditions must hold. Uri.Port returns the scheme's default port when none is
            ' written in the URL.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
