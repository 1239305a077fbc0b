' Stand-in for System.Data.OleDb.OleDbDataReader (Mono has no OleDb; see OleDbConnection.vb). Own code,
' written from the callers. The rows are read in full when the command runs, so the connection can run
' other commands while the caller walks them. Column types follow FoxPro: D/T -> Date, L -> Boolean,
' N -> Decimal with the column's scale, I -> Integer, C/M -> String.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly names() As String, types() As Type, rows As List(Of Object()), affected As Integer
        Private pos As Integer = -1, closed As Boolean

        Friend Sub New(names() As String, types() As Type, rows As List(Of Object()), affected As Integer)
            Me.names = names : Me.types = types : Me.rows = rows : Me.affected = affected
        End Sub

        Private Shared ReadOnly IsoDate As New Regex("^\d{4}-\d{2}-\d{2}([ T]\d{2}:\d{2}(:\d{2}(\.\d+)?)?)?$")

        ' Types each column: a hint, else its declared type, else the declared type of a column of that
        ' name in the tables the statement names, else what the values are. A type is kept only if
        ' every value converts to it.
        Friend Shared Function Typed(names() As String, decl() As String, data As List(Of Object()), byName As Dictionary(Of String, String),
                                     hints As Dictionary(Of String, String), affected As Integer) As OleDbDataReader
            Dim types(names.Length - 1) As Type
            For c = 0 To names.Length - 1
                Dim cands As New List(Of String)
                Dim d As String = Nothing
                If hints IsNot Nothing AndAlso hints.TryGetValue(names(c), d) Then cands.Add(d)
                If Not String.IsNullOrEmpty(decl(c)) Then
                    cands.Add(decl(c))
                ElseIf byName IsNot Nothing AndAlso byName.TryGetValue(names(c).ToLowerInvariant(), d) Then
                    cands.Add("~" & d)      ' an expression named like a column: its type, not its scale
                End If
                cands.Add(Infer(data, c))
                For Each cand In cands
                    Dim scale As Integer, t = TypeOfDecl(cand, scale)
                    If t Is Nothing Then Continue For
                    Dim conv(data.Count - 1) As Object, ok = True
                    For r = 0 To data.Count - 1
                        If Not TryConv(data(r)(c), t, scale, conv(r)) Then ok = False : Exit For
                    Next
                    If Not ok Then Continue For
                    types(c) = t
                    For r = 0 To data.Count - 1 : data(r)(c) = conv(r) : Next
                    Exit For
                Next
                If types(c) Is Nothing Then types(c) = GetType(Object)
            Next
            Return New OleDbDataReader(names, types, data, affected)
        End Function

        Private Shared Function Infer(data As List(Of Object()), c As Integer) As String
            Dim any = False, allInt = True, allNum = True, allStr = True, allDate = True, small = True
            For Each row In data
                Dim v = row(c)
                If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
                any = True
                Dim isInt = TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte
                allInt = allInt AndAlso isInt
                small = small AndAlso Not (isInt AndAlso (Convert.ToInt64(v) > Integer.MaxValue OrElse Convert.ToInt64(v) < Integer.MinValue))
                allNum = allNum AndAlso (isInt OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Single)
                allStr = allStr AndAlso TypeOf v Is String
                allDate = allDate AndAlso TypeOf v Is String AndAlso IsoDate.IsMatch(CStr(v))
            Next
            If Not any Then Return "TEXT"
            If allInt Then Return If(small, "INTEGER", "BIGINT")
            If allNum Then Return "DECIMAL"
            If allStr Then Return If(allDate, "DATETIME", "TEXT")
            Return "OBJECT"
        End Function

        ' .NET type for a declared column type; scale for FoxPro N(p,s) (-1: as it comes).
        Private Shared Function TypeOfDecl(decl As String, ByRef scale As Integer) As Type
            Dim d = decl.ToUpperInvariant()
            scale = -1
            If d.StartsWith("~VFP_REAL") Then Return GetType(Decimal)
            If d.StartsWith("VFP_REAL") Then
                Dim m = Regex.Match(d, ",\s*(\d+)")
                scale = If(m.Success, CInt(m.Groups(1).Value), 0)
                Return GetType(Decimal)
            End If
            If d = "OBJECT" Then Return GetType(Object)
            If d.Contains("BIGINT") Then Return GetType(Long)
            If d.Contains("INT") OrElse d.Contains("LONG") OrElse d.Contains("COUNTER") Then Return GetType(Integer)
            If d.Contains("CHAR") OrElse d.Contains("TEXT") OrElse d.Contains("CLOB") OrElse d.Contains("MEMO") Then Return GetType(String)
            If d.Contains("BOOL") OrElse d.Contains("BIT") OrElse d.Contains("LOGICAL") OrElse d.Contains("YESNO") Then Return GetType(Boolean)
            If d.Contains("DATE") OrElse d.Contains("TIME") Then Return GetType(Date)
            If d.Contains("REAL") OrElse d.Contains("DOUB") OrElse d.Contains("FLOA") Then Return GetType(Double)
            If d.Contains("DEC") OrElse d.Contains("NUM") OrElse d.Contains("MONEY") OrElse d.Contains("CURR") Then Return GetType(Decimal)
            If d.Contains("BLOB") OrElse d.Contains("BINARY") Then Return GetType(Byte())
            Return Nothing
        End Function

        Private Shared Function TryConv(v As Object, t As Type, scale As Integer, ByRef r As Object) As Boolean
            r = DBNull.Value
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return True
            Dim isNum = TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte OrElse
                        TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Single OrElse TypeOf v Is Boolean
            Try
                If t Is GetType(Object) Then
                    r = v
                ElseIf t Is GetType(String) Then
                    If Not TypeOf v Is String Then Return False
                    r = v
                ElseIf t Is GetType(Date) Then
                    If TypeOf v Is Date Then r = v : Return True
                    If Not TypeOf v Is String Then Return False
                    Dim s = CStr(v).Trim()
                    If s = "" Then Return True
                    If Not IsoDate.IsMatch(s) Then Return False
                    r = Date.Parse(s.Replace("T"c, " "c), CultureInfo.InvariantCulture)
                ElseIf Not isNum Then
                    Return False
                ElseIf t Is GetType(Boolean) Then
                    r = Convert.ToDouble(v) <> 0
                ElseIf t Is GetType(Integer) OrElse t Is GetType(Long) Then
                    Dim x = Convert.ToDouble(v)
                    If x <> Math.Floor(x) Then Return False
                    If t Is GetType(Integer) Then r = Convert.ToInt32(v) Else r = Convert.ToInt64(v)
                ElseIf t Is GetType(Decimal) Then
                    Dim x = Convert.ToDecimal(v)
                    If scale >= 0 Then x = Decimal.Round(x, scale, MidpointRounding.AwayFromZero) + New Decimal(0, 0, 0, False, CByte(scale))
                    r = x
                ElseIf t Is GetType(Double) Then
                    r = Convert.ToDouble(v)
                Else
                    Return False
                End If
                Return True
            Catch
                Return False
            End Try
        End Function

        ' ---- DbDataReader ----

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return names.Length
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return rows.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return closed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return affected
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        ''' <summary>
        ''' Read and the getters go on working after Close, because closed only feeds IsClosed. The
        ''' OleDb reader throws InvalidOperationException when Read is called on a closed reader.
        ''' </summary>
        Public Overrides Function Read() As Boolean
            If pos < rows.Count Then pos += 1
            Return pos < rows.Count
        End Function

        Public Overrides Function NextResult() As Boolean
            pos = rows.Count
            Return False
        End Function

        Public Overrides Sub Close()
            closed = True
        End Sub

        Public Overrides Function GetName(ordinal As Integer) As String
            Return names(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            For i = 0 To names.Length - 1
                If String.Equals(names(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return types(ordinal)
        End Function

        ''' <summary>
        ''' Gives the .NET type name, such as Int32 or Decimal. The OleDb reader gives the
        ''' provider's type name here, such as DBTYPE_I4.
        ''' </summary>
        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return types(ordinal).Name
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            If pos < 0 OrElse pos >= rows.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
            Return rows(pos)(ordinal)
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Dim n = Math.Min(values.Length, names.Length)
            For i = 0 To n - 1 : values(i) = GetValue(i) : Next
            Return n
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return TypeOf GetValue(ordinal) Is DBNull
        End Function

        ''' <summary>
        ''' These typed getters convert with Convert, so GetInt32 on a Decimal column gives a
        ''' rounded Integer and GetBoolean on a number gives True for any non-zero value. The OleDb
        ''' getters do no conversion and throw InvalidCastException when the stored type differs.
        ''' </summary>
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Dim b = DirectCast(GetValue(ordinal), Byte())
            If buffer Is Nothing Then Return b.Length
            Dim n = CInt(Math.Max(0, Math.Min(length, b.Length - dataOffset)))
            Array.Copy(b, dataOffset, buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Dim s = GetString(ordinal)
            If buffer Is Nothing Then Return s.Length
            Dim n = CInt(Math.Max(0, Math.Min(length, s.Length - dataOffset)))
            s.CopyTo(CInt(dataOffset), buffer, bufferOffset, n)
            Return n
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return DirectCast(GetValue(ordinal), Guid)
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        ''' <summary>
        ''' Convert.ToString turns DBNull into an empty string, so a null column reads as "" here.
        ''' The OleDb reader throws InvalidCastException for it.
        ''' </summary>
        Public Overrides Function GetString(ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal))
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        ''' <summary>
        ''' Only ten schema columns are filled. ColumnSize is always -1, AllowDBNull is always True,
        ''' and the key, unique, auto-increment and read-only flags are always False. The OleDb
        ''' schema table has more columns, such as precision, scale and base table, and takes all of
        ''' them from the provider.
        ''' </summary>
        Public Overrides Function GetSchemaTable() As DataTable
            Dim t As New DataTable("SchemaTable")
            t.Columns.Add("ColumnName", GetType(String))
            t.Columns.Add("ColumnOrdinal", GetType(Integer))
            t.Columns.Add("ColumnSize", GetType(Integer))
            t.Columns.Add("DataType", GetType(Type))
            t.Columns.Add("AllowDBNull", GetType(Boolean))
            t.Columns.Add("IsKey", GetType(Boolean))
            t.Columns.Add("IsUnique", GetType(Boolean))
            t.Columns.Add("IsAutoIncrement", GetType(Boolean))
            t.Columns.Add("IsReadOnly", GetType(Boolean))
            t.Columns.Add("BaseColumnName", GetType(String))
            For i = 0 To names.Length - 1
                t.Rows.Add(names(i), i, -1, types(i), True, False, False, False, False, names(i))
            Next
            Return t
        End Function
    End Class

End Namespace
