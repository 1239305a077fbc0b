' The Completed-event delegates and EventArgs of the NtosService client (mofGE/NtosService.vb).
' Generated from the client's Public Event, RaiseEvent and Function declarations: Result is
' results(0) as the operation's return type, and each ByRef output is results(1), results(2), ... in
' declaration order.

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace mofGE

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub what_is_my_ipCompletedEventHandler(ByVal sender As Object, ByVal e As what_is_my_ipCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class what_is_my_ipCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw values of one completed call; everything else, such as the error, the
        ''' cancel flag and the user state, is kept by the base class.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build these arguments; the base constructor
        ''' records the error, the cancellation flag and the caller's userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' No length check is made; a getter whose index lies past the end of the array throws
            ' IndexOutOfRangeException only when it is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Runs before any value is read. A failed call surfaces as a
                ' TargetInvocationException that wraps Error, and a cancelled call as an
                ' InvalidOperationException, so a handler that must not throw should test Error
                ' and Cancelled first.
                Me.RaiseExceptionIfNecessary
                ' CType from Object uses the VB string conversion, so Nothing comes back as
                ' Nothing and a non-string value is turned into its text form.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub create_ser_userCompletedEventHandler(ByVal sender As Object, ByVal e As create_ser_userCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class create_ser_userCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only slot 0 is read by this class; any further elements in the array are ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The argument order differs from the base constructor: results comes first and is kept
        ''' here instead of being passed to AsyncCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' The check runs on each read, not once in the constructor, so building the object
                ' for a failed call succeeds and only reading Result throws.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 0 converts to False, so a False result alone does not show
                ' whether a value came back.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub update_ser_userCompletedEventHandler(ByVal sender As Object, ByVal e As update_ser_userCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class update_ser_userCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One slot is read, the Boolean in 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' An array is a reference type, so after this line the caller's array and this object
            ' share the same elements.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' If Cancelled is set, this throws InvalidOperationException even when Error is
                ' Nothing.
                Me.RaiseExceptionIfNecessary
                ' A boxed Boolean unboxes directly; a string such as "True" would be parsed by the
                ' VB conversion rules instead of failing.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_ser_usersCompletedEventHandler(ByVal sender As Object, ByVal e As get_ser_usersCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_ser_usersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots are read: the table in 0 and user_id in 1.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' userState is handed to the base class unchanged and comes back as UserState, which lets
        ''' one handler tell overlapping calls apart.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' With a one-element array, Result still works and only user_id throws.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Every property repeats this check, so a handler that reads both Result and
                ' user_id of a failed call stops at whichever it reads first.
                Me.RaiseExceptionIfNecessary
                ' This is a cast to a class: Nothing stays Nothing, and an object of another type
                ' throws InvalidCastException instead of being converted.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property user_id() As Integer
            Get
                ' The same error or cancellation check as Result, applied again before slot 1 is
                ' read.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 1 becomes 0, so an id of 0 may mean that no value was returned.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_ser_users_notesCompletedEventHandler(ByVal sender As Object, ByVal e As get_ser_users_notesCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_ser_users_notesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is exposed; this call has no output values beyond it.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The elements are not inspected here; a wrong type shows up only when Result is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Read Error and Cancelled before Result when the handler must not throw.
                Me.RaiseExceptionIfNecessary
                ' The table is returned as held, not copied, so changes the caller makes to it
                ' also appear in later reads of Result.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub chekCompletedEventHandler(ByVal sender As Object, ByVal e As chekCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class chekCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots are read: Result in 0, user_id in 1 and sua in 2. An array shorter than
        ''' three makes only the getters past its end fail.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base class keeps userState, so a caller can pass its own token through the call and
        ''' get it back here.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The same reference assignment as the other classes; none of the three values is
            ' converted until its getter runs.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' A failed or cancelled check throws here instead of returning False, so a False
                ' read here comes from a call that finished without error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 0 gives False, the same as a negative answer.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property user_id() As Integer
            Get
                ' user_id and sua repeat the check, so it makes no difference which of the three a
                ' handler reads first on a failed call; all of them throw.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives 0.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property sua() As Integer
            Get
                ' The same check again, before slot 2 is read.
                Me.RaiseExceptionIfNecessary
                ' sua sits in slot 2, after user_id. Both are Integer, so swapping their indexes
                ' would still compile and silently return the other number.
                Return CType(Me.results(2),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub save_invoiceCompletedEventHandler(ByVal sender As Object, ByVal e As save_invoiceCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class save_invoiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots: the Boolean in 0 and invois_id in 1.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor does no work of its own beyond storing the array; the error and cancel
        ''' state live in the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array keeps whatever values the reply held; none is checked until a getter reads
            ' it.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Reading Result on a failed call throws; Error holds the underlying exception for
                ' a handler that checks first.
                Me.RaiseExceptionIfNecessary
                ' Result and invois_id come from the same reply, so read both from one args
                ' object.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property invois_id() As Integer
            Get
                ' The same check again; a handler that has already read Result without an
                ' exception will not throw here either.
                Me.RaiseExceptionIfNecessary
                ' A 0 here can come from Nothing in slot 1, so check Result before trusting the
                ' id.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub save_invoice_aCompletedEventHandler(ByVal sender As Object, ByVal e As save_invoice_aCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class save_invoice_aCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same two slots as save_invoice: the Boolean in 0 and invois_id in 1.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The stored array is read by index only, so its element order must match the getters
            ' below.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation, before the Boolean is converted.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property invois_id() As Integer
            Get
                ' A cancelled call throws InvalidOperationException here, the same as from Result.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 1 gives 0 rather than raising an error.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_invoiceCompletedEventHandler(ByVal sender As Object, ByVal e As get_invoiceCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_invoiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Seventeen slots, 0 to 16, are read by this class. An array shorter than 17 makes only
        ''' the later getters fail, for example dec_status at slot 16.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Nothing in this constructor validates the seventeen values; each one is converted lazily
        ''' by its own getter.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' After this line the object holds a reference to the caller's array, not a copy of
            ' it.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Every one of the seventeen getters starts with this check, so on a failed call
                ' the first property read throws, whichever it is.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 0 converts to False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property f_series() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 1 stays Nothing, because the conversion to String keeps a null
                ' reference.
                Return CType(Me.results(1),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property f_number() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 2 becomes 0, so an unset number reads as zero.
                Return CType(Me.results(2),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property operation_dt() As Date
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing converts to Date.MinValue, so an unset date reads as the earliest
                ' possible Date and does not raise.
                Return CType(Me.results(3),Date)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property reg_dt() As Date
            Get
                Me.RaiseExceptionIfNecessary
                ' reg_dt is slot 4, right after operation_dt; both are Date, so a swapped index
                ' would compile and return the other date.
                Return CType(Me.results(4),Date)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property seller_un_id() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' seller_un_id is slot 5 and buyer_un_id is slot 6; both are Integer, so a swapped
                ' index would compile and return the other party.
                Return CType(Me.results(5),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property buyer_un_id() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing gives 0.
                Return CType(Me.results(6),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property overhead_no() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' overhead_no is text in slot 7, paired with its date in slot 8.
                Return CType(Me.results(7),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property overhead_dt() As Date
            Get
                Me.RaiseExceptionIfNecessary
                ' The same Date conversion as operation_dt: Nothing reads as Date.MinValue.
                Return CType(Me.results(8),Date)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property status() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' status is slot 9; its number is passed through as it is, with no mapping in this
                ' class.
                Return CType(Me.results(9),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property seq_num_s() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' seq_num_s is slot 10 and seq_num_b is slot 11; both are String, so the indexes
                ' must not be swapped.
                Return CType(Me.results(10),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property seq_num_b() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing for String, unlike the Integer getters, which return 0.
                Return CType(Me.results(11),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property k_id() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' k_id is slot 12, the first of a run of Integer slots up to 16, so an index
                ' mistake here would not be caught by the type.
                Return CType(Me.results(12),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property r_un_id() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' r_un_id is slot 13.
                Return CType(Me.results(13),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property k_type() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' k_type is slot 14.
                Return CType(Me.results(14),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property b_s_user_id() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' b_s_user_id is slot 15.
                Return CType(Me.results(15),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property dec_status() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' dec_status is the last slot, 16, so it is the first getter to fail when the
                ' array is one element short.
                Return CType(Me.results(16),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_invoice_descCompletedEventHandler(ByVal sender As Object, ByVal e As get_invoice_descCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_invoice_descCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is exposed.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Like the other args classes, the constructor only passes error, cancel flag and state to
        ''' the base and keeps the array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' A reference cast: a value that is not a DataTable throws InvalidCastException,
                ' and Nothing is returned as Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub save_invoice_descCompletedEventHandler(ByVal sender As Object, ByVal e As save_invoice_descCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class save_invoice_descCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots: the Boolean in 0 and id in 1.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The elements are not converted here; a wrong type shows up only when Result or id is
            ' read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation before the Boolean is read.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property id() As Integer
            Get
                ' The same check as Result; on a failed call both properties throw.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 1 gives 0, so a zero id is not proof that a row was stored.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub delete_invoice_descCompletedEventHandler(ByVal sender As Object, ByVal e As delete_invoice_descCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class delete_invoice_descCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the Boolean in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference to the array is kept, not a copy.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws TargetInvocationException wrapping Error when the call failed.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_ntos_invoices_inv_nosCompletedEventHandler(ByVal sender As Object, ByVal e As get_ntos_invoices_inv_nosCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_ntos_invoices_inv_nosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The stored array stays untouched until Result reads it.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' A cancelled call throws here, even when Error is Nothing.
                Me.RaiseExceptionIfNecessary
                ' Returns the held table itself, so edits by the caller persist in later reads.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub save_ntos_invoices_inv_nosCompletedEventHandler(ByVal sender As Object, ByVal e As save_ntos_invoices_inv_nosCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class save_ntos_invoices_inv_nosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Boolean slot, 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is stored without a length check; an empty array makes Result throw
            ' IndexOutOfRangeException.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 0 gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub delete_ntos_invoices_inv_nosCompletedEventHandler(ByVal sender As Object, ByVal e As delete_ntos_invoices_inv_nosCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class delete_ntos_invoices_inv_nosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Boolean slot, 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' As in save_ntos_invoices_inv_nos, an empty array makes Result fail with
            ' IndexOutOfRangeException.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Check Error and Cancelled first to avoid this throw.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_un_id_from_tinCompletedEventHandler(ByVal sender As Object, ByVal e As get_un_id_from_tinCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_un_id_from_tinCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots: the Integer result in 0 and name in 1.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Neither value is converted until its getter is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws on error or cancellation; on a failed call name throws too.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 0 gives 0, so a zero id can mean that nothing came back.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property name() As String
            Get
                ' The same check as Result.
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing for the name.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_tin_from_un_idCompletedEventHandler(ByVal sender As Object, ByVal e As get_tin_from_un_idCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_tin_from_un_idCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots, mirroring get_un_id_from_tin, except that Result here is String.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is shared with the caller, as in the other classes.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing, not an empty string, so a caller that compares text
                ' should handle both.
                Return CType(Me.results(0),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property name() As String
            Get
                ' The name getter checks again, so reading it after a failed Result throws the
                ' same error.
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_org_name_from_un_idCompletedEventHandler(ByVal sender As Object, ByVal e As get_org_name_from_un_idCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_org_name_from_un_idCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One String slot, 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Nothing is validated here.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing; any other value is turned into its text form by the VB
                ' conversion.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_un_id_from_user_idCompletedEventHandler(ByVal sender As Object, ByVal e As get_un_id_from_user_idCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_un_id_from_user_idCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Integer slot, 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub change_invoice_statusCompletedEventHandler(ByVal sender As Object, ByVal e As change_invoice_statusCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class change_invoice_statusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Boolean slot, 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Stored without checking; an empty array fails only when Result is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub acsept_invoice_statusCompletedEventHandler(ByVal sender As Object, ByVal e As acsept_invoice_statusCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class acsept_invoice_statusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Boolean slot, 0, with the same layout as change_invoice_status.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub ref_invoice_statusCompletedEventHandler(ByVal sender As Object, ByVal e As ref_invoice_statusCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ref_invoice_statusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Boolean slot, 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub k_invoiceCompletedEventHandler(ByVal sender As Object, ByVal e As k_invoiceCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class k_invoiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots: the Boolean in 0 and k_id in 1.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The values stay boxed until a getter converts them.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation before either slot is read.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property k_id() As Integer
            Get
                ' The same check again.
                Me.RaiseExceptionIfNecessary
                ' Nothing in slot 1 gives 0, so check Result before using k_id.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub g_invoiceCompletedEventHandler(ByVal sender As Object, ByVal e As g_invoiceCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class g_invoiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same two-slot layout as k_invoice: the Boolean in 0 and k_id in 1.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property k_id() As Integer
            Get
                ' The same check again.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives 0.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_makoreqtirebeliCompletedEventHandler(ByVal sender As Object, ByVal e As get_makoreqtirebeliCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_makoreqtirebeliCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same two-slot layout again: the Boolean in 0 and k_id in 1.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property k_id() As Integer
            Get
                ' The same check again.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives 0.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_seller_invoicesCompletedEventHandler(ByVal sender As Object, ByVal e As get_seller_invoicesCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_seller_invoicesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Returns the held table, or Nothing; a non-table value throws
                ' InvalidCastException.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_buyer_invoicesCompletedEventHandler(ByVal sender As Object, ByVal e As get_buyer_invoicesCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_buyer_invoicesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Returns the held table or Nothing, as in get_seller_invoices.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_invoice_numbersCompletedEventHandler(ByVal sender As Object, ByVal e As get_invoice_numbersCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_invoice_numbersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Reference cast: Nothing stays Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_invoice_tinsCompletedEventHandler(ByVal sender As Object, ByVal e As get_invoice_tinsCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_invoice_tinsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Reference cast: Nothing stays Nothing, and another type throws.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_invoice_dCompletedEventHandler(ByVal sender As Object, ByVal e As get_invoice_dCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_invoice_dCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Reference cast: Nothing stays Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_seller_invoices_rCompletedEventHandler(ByVal sender As Object, ByVal e As get_seller_invoices_rCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_seller_invoices_rCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Reference cast: Nothing stays Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_buyer_invoices_rCompletedEventHandler(ByVal sender As Object, ByVal e As get_buyer_invoices_rCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_buyer_invoices_rCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Reference cast: Nothing stays Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub print_invoicesCompletedEventHandler(ByVal sender As Object, ByVal e As print_invoicesCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class print_invoicesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Reference cast: Nothing stays Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_akcizCompletedEventHandler(ByVal sender As Object, ByVal e As get_akcizCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_akcizCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Reference cast: Nothing stays Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_seq_numsCompletedEventHandler(ByVal sender As Object, ByVal e As get_seq_numsCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_seq_numsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Reference cast: Nothing stays Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub add_inv_to_declCompletedEventHandler(ByVal sender As Object, ByVal e As add_inv_to_declCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class add_inv_to_declCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Boolean slot, 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub save_invoice_requestCompletedEventHandler(ByVal sender As Object, ByVal e As save_invoice_requestCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class save_invoice_requestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Boolean slot, 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub del_invoice_requestCompletedEventHandler(ByVal sender As Object, ByVal e As del_invoice_requestCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class del_invoice_requestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Boolean slot, 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_invoice_requestCompletedEventHandler(ByVal sender As Object, ByVal e As get_invoice_requestCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_invoice_requestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Six slots, 0 to 5: the Boolean, bayer_un_id, seller_un_id, overhead_no, dt and notes, in
        ''' that order.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Not converted until read; an array shorter than six fails first at notes.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Each of the six getters repeats this check.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bayer_un_id() As Integer
            Get
                ' Slot 1 holds bayer_un_id, which comes before seller_un_id here, the reverse of
                ' get_invoice, where seller is at 5 and buyer at 6.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives 0.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property seller_un_id() As Integer
            Get
                ' Both ids are Integer, so swapping indexes 1 and 2 would compile and return the
                ' other party.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives 0.
                Return CType(Me.results(2),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property overhead_no() As String
            Get
                ' The same check before the text in slot 3.
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing.
                Return CType(Me.results(3),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property dt() As Date
            Get
                ' The same check before the date in slot 4.
                Me.RaiseExceptionIfNecessary
                ' Nothing converts to Date.MinValue.
                Return CType(Me.results(4),Date)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property notes() As String
            Get
                ' notes is the last slot, 5.
                Me.RaiseExceptionIfNecessary
                ' Nothing stays Nothing.
                Return CType(Me.results(5),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub acsept_invoice_request_statusCompletedEventHandler(ByVal sender As Object, ByVal e As acsept_invoice_request_statusCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class acsept_invoice_request_statusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Boolean slot, 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_requested_invoicesCompletedEventHandler(ByVal sender As Object, ByVal e As get_requested_invoicesCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_requested_invoicesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Reference cast: Nothing stays Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_invoice_requestsCompletedEventHandler(ByVal sender As Object, ByVal e As get_invoice_requestsCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_invoice_requestsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Reference cast: Nothing stays Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_seller_filter_countCompletedEventHandler(ByVal sender As Object, ByVal e As get_seller_filter_countCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_seller_filter_countCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Ten slots, 0 to 9. The counters do not follow their suffixes: after the Boolean come
        ''' st_0, st_1, st_4, st_5, st_6, st_2, st_3, st_7 and st_8.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Nothing is checked until a getter reads its slot; a nine-element array makes only
            ' st_8 fail.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Every counter getter repeats this check.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_0() As Integer
            Get
                ' st_0 is slot 1.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives 0, so a zero count is indistinguishable from a missing value.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_1() As Integer
            Get
                ' st_1 is slot 2, one past its suffix.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_4() As Integer
            Get
                ' st_4 is slot 3, not 4.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(3),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_5() As Integer
            Get
                ' st_5 is slot 4.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(4),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_6() As Integer
            Get
                ' st_6 is slot 5.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(5),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_2() As Integer
            Get
                ' st_2 is slot 6, not 2; a worked case of why the suffix must not be used as the
                ' index.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(6),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_3() As Integer
            Get
                ' st_3 is slot 7.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(7),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_7() As Integer
            Get
                ' st_7 is slot 8.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(8),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_8() As Integer
            Get
                ' st_8 is the last slot, 9.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives 0.
                Return CType(Me.results(9),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_buyer_filter_countCompletedEventHandler(ByVal sender As Object, ByVal e As get_buyer_filter_countCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_buyer_filter_countCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Eight slots, 0 to 7, with no st_0 and no st_4, unlike get_seller_filter_count; the order
        ''' is the Boolean, then st_1, st_5, st_6, st_2, st_3, st_7 and st_8.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Nothing is checked until read; a seven-element array makes only st_8 fail.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Every counter getter repeats this check.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_1() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' st_1 is slot 1 here but slot 2 in the seller class, so the two classes cannot
                ' share index constants.
                Return CType(Me.results(1),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_5() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' st_5 is slot 2.
                Return CType(Me.results(2),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_6() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' st_6 is slot 3.
                Return CType(Me.results(3),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_2() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' st_2 is slot 4.
                Return CType(Me.results(4),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_3() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' st_3 is slot 5.
                Return CType(Me.results(5),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_7() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' st_7 is slot 6.
                Return CType(Me.results(6),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property st_8() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' st_8 is the last slot, 7; Nothing gives 0.
                Return CType(Me.results(7),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_invoice_changesCompletedEventHandler(ByVal sender As Object, ByVal e As get_invoice_changesCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_invoice_changesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only the table in slot 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Reference cast: Nothing stays Nothing.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0")>  _
    Public Delegate Sub get_invoice_idCompletedEventHandler(ByVal sender As Object, ByVal e As get_invoice_idCompletedEventArgs)
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2558.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class get_invoice_idCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One Integer slot, 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The reference is kept as passed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws on error or cancellation.
                Me.RaiseExceptionIfNecessary
                ' Nothing gives 0, so a zero id can mean that nothing was returned.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
End Namespace
