' Stand-in for SQL Server Compact's client library (System.Data.SqlServerCe), which Mono lacks.
' Own code, written from the calls in 001_PPCexp/src/PPC_E.vb and 004_PPCimp/src/PPC_I.vb, with
' only the members they call. The .sdf file named by "Data Source=" is a SQLite database reached
' through Mono.Data.Sqlite; the other connection-string keys (Encrypt Database, File Mode, ...) are
' ignored, and backslashes in the file name become slashes where the system uses slashes.
' SQL Server CE column types (nchar, money, datetime, bit, tinyint, smallint, int, ...) stay as the
' declared types of the SQLite columns, which Mono.Data.Sqlite reads back as String, Decimal, Date,
' Boolean and integers. Parameters are named (@p0, ...).

' Makes the database file.
Public Class SqlCeEngine
    Implements IDisposable

    Private ReadOnly file As String

    Public Sub New(connectionString As String)
        file = SqlCeConnection.FileOf(connectionString)
    End Sub

    ' Creates the empty database file; like SQL Server CE, refuses a file that is already there.
    Public Sub CreateDatabase()
        If IO.File.Exists(file) Then Throw New InvalidOperationException("The database file already exists: " & file)
        SqliteConnection.CreateFile(file)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class SqlCeConnection
    Implements IDisposable

    Friend ReadOnly Inner As SqliteConnection

    Public Sub New(connectionString As String)
        ' FailIfMissing: like SQL Server CE, opening a file that is not there is an error.
        Dim b As New SqliteConnectionStringBuilder() With {.DataSource = FileOf(connectionString), .FailIfMissing = True}
        Inner = New SqliteConnection(b.ToString())
    End Sub

    ' The database file named by the connection string's Data Source.
    Friend Shared Function FileOf(connectionString As String) As String
        Dim b As New DbConnectionStringBuilder() With {.ConnectionString = connectionString}
        Dim f As Object = Nothing
        If Not b.TryGetValue("Data Source", f) OrElse String.IsNullOrWhiteSpace(CStr(f)) Then
            Throw New ArgumentException("The connection string names no Data Source.")
        End If
        Dim s = CStr(f).Trim()
        If IO.Path.DirectorySeparatorChar = "/"c Then s = s.Replace("\"c, "/"c)
        Return s
    End Function

    Public Sub Open()
        Inner.Open()
    End Sub

    Public Sub Close()
        Inner.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Inner.Dispose()
    End Sub
End Class

Public Class SqlCeCommand
    Private ReadOnly cmd As SqliteCommand

    Public Sub New(commandText As String, connection As SqlCeConnection)
        cmd = New SqliteCommand(commandText, connection.Inner)
        Parameters = New SqlCeParameterCollection(cmd)
    End Sub

    Public ReadOnly Property Parameters As SqlCeParameterCollection

    Public Function ExecuteNonQuery() As Integer
        Return cmd.ExecuteNonQuery()
    End Function

    Public Function ExecuteReader() As SqlCeDataReader
        Return New SqlCeDataReader(cmd.ExecuteReader())
    End Function
End Class

Public Class SqlCeParameterCollection
    Private ReadOnly cmd As SqliteCommand

    Friend Sub New(cmd As SqliteCommand)
        Me.cmd = cmd
    End Sub

    Public Function AddWithValue(parameterName As String, value As Object) As DbParameter
        Return cmd.Parameters.AddWithValue(parameterName, If(value, DBNull.Value))
    End Function
End Class

Public Class SqlCeDataReader
    Implements IDisposable

    Private ReadOnly rd As SqliteDataReader

    Friend Sub New(rd As SqliteDataReader)
        Me.rd = rd
    End Sub

    Public Function Read() As Boolean
        Return rd.Read()
    End Function

    Default Public ReadOnly Property Item(name As String) As Object
        Get
            Return rd(name)
        End Get
    End Property

    Public Sub Close()
        rd.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        rd.Dispose()
    End Sub
End Class

Public Class SqlCeDataAdapter
    Inherits DbDataAdapter

    Public Sub New(selectCommandText As String, selectConnection As SqlCeConnection)
        SelectCommand = New SqliteCommand(selectCommandText, selectConnection.Inner)
    End Sub
End Class
