' Stand-in for System.Data.OleDb.OleDbCommand, OleDbParameter, OleDbParameterCollection and
' OleDbDataAdapter (Mono has no OleDb; see OleDbConnection.vb). Own code, written from the callers.
' As in OLE DB, parameters are positional: the n-th "?" takes the n-th parameter, whatever its name.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data.Common

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Inherits DbCommand

        Private conn As OleDbConnection, tx As OleDbTransaction
        Private ReadOnly params As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String)
            CommandText = cmdText
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText : conn = connection
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection, transaction As OleDbTransaction)
            CommandText = cmdText : conn = connection : tx = transaction
        End Sub

        Public Overrides Property CommandText As String = ""
        Public Overrides Property CommandTimeout As Integer = 30
        ''' <summary>
        ''' Stored and never read, as is CommandTimeout: text always runs as a SQL statement, while
        ''' the real OleDbCommand also runs stored procedures and TableDirect.
        ''' </summary>
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource

        Public Shadows Property Connection As OleDbConnection
            Get
                Return conn
            End Get
            Set(value As OleDbConnection)
                conn = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return conn
            End Get
            Set(value As DbConnection)
                conn = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Public Shadows Property Transaction As OleDbTransaction
            Get
                Return tx
            End Get
            Set(value As OleDbTransaction)
                tx = value
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return tx
            End Get
            Set(value As DbTransaction)
                tx = DirectCast(value, OleDbTransaction)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return params
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return params
            End Get
        End Property

        ''' <summary>
        ''' Cancel does nothing here, and Prepare below likewise; the real ones stop a running
        ''' command and compile the statement.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        Private Function Values() As List(Of Object)
            If conn Is Nothing Then Throw New InvalidOperationException("ExecuteReader: Connection property has not been initialized.")
            Dim v As New List(Of Object)
            ' Only each parameter's Value is passed on, in collection order; Direction is never
            ' read, so Output parameters are never filled, unlike in the real class.
            For Each p As OleDbParameter In params : v.Add(p.Value) : Next
            Return v
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return CInt(conn.Execute(CommandText, Values(), False))
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using r = ExecuteReader()
                If r.Read() AndAlso r.FieldCount > 0 Then Return r.GetValue(0)
                Return Nothing
            End Using
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return DirectCast(conn.Execute(CommandText, Values(), True), OleDbDataReader)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Dim r = ExecuteReader()
            ' Every row is already buffered, so CloseConnection closes the connection at once; the
            ' real class closes it when the reader closes. Other flags are ignored.
            If (behavior And CommandBehavior.CloseConnection) <> 0 Then conn.Close()
            Return r
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function
    End Class

    Public Class OleDbParameter
        Inherits DbParameter

        Public Sub New()
        End Sub

        Public Sub New(name As String, value As Object)
            ParameterName = name : Me.Value = value
        End Sub

        Public Overrides Property DbType As DbType = DbType.Object
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object

        Public Overrides Sub ResetDbType()
            DbType = DbType.Object
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly list As New List(Of OleDbParameter)

        Friend Sub New()
        End Sub

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Dim p As New OleDbParameter(parameterName, value)
            list.Add(p)
            Return p
        End Function

        Public Overloads Function Add(value As OleDbParameter) As OleDbParameter
            ' No check here for Nothing or for a parameter already in another collection; the real
            ' collection throws ArgumentNullException or ArgumentException for those.
            list.Add(value)
            Return value
        End Function

        Public Overrides Function Add(value As Object) As Integer
            list.Add(DirectCast(value, OleDbParameter))
            Return list.Count - 1
        End Function

        Public Overrides Sub AddRange(values As Array)
            For Each v In values : Add(v) : Next
        End Sub

        Public Overrides Sub Clear()
            list.Clear()
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return list.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            DirectCast(list, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return list
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return list.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return list(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            ' An unknown name makes IndexOf give -1, so List throws ArgumentOutOfRangeException;
            ' the real collection throws IndexOutOfRangeException.
            Return list(IndexOf(parameterName))
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return list.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return list.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            list.Insert(index, DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            list.Remove(TryCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            list.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            list.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            list(index) = DirectCast(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            list(IndexOf(parameterName)) = DirectCast(value, OleDbParameter)
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Sub New()
        End Sub

        Public Sub New(selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            Me.SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property
    End Class

End Namespace
