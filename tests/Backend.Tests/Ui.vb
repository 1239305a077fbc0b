Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Helpers that drive the parts' forms as a user would: show a form, click, and answer the
' message boxes the code raises (each one is closed and its text kept).
Public Module Ui
    Public ReadOnly Messages As New List(Of String)
    Private WithEvents closer As New Timer With {.Interval = 50}

    Public Function TempFolder() As String
        Dim p As String = Path.Combine(Path.GetTempPath(), "backend-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(p)
        Return p
    End Function

    ' A FoxPro free-table folder with every table of stubs/foxpro/schema.sql.
    Public Function FoxFolder(Optional ByVal folder As String = Nothing) As String
        If folder Is Nothing Then folder = TempFolder()
        For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql"))
            If line.Trim().Length > 0 AndAlso Not line.StartsWith("--") Then Fox(folder, line)
        Next
        Return folder
    End Function

    ' Runs one statement on a FoxPro folder, with ? parameters in order; a SELECT gives its first value.
    Public Function Fox(ByVal folder As String, ByVal sql As String, ParamArray values() As Object) As Object
        Using conn As New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & folder)
            conn.Open()
            Dim cmd As New OleDb.OleDbCommand(sql, conn)
            For Each v As Object In values
                cmd.Parameters.AddWithValue("?", v)
            Next
            If sql.StartsWith("SELECT") Then Return cmd.ExecuteScalar()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function FoxRows(ByVal folder As String, ByVal sql As String) As DataTable
        Dim t As New DataTable()
        Using conn As New OleDb.OleDbConnection("Provider=VFPOLEDB.1;Data Source=" & folder)
            Call New OleDb.OleDbDataAdapter(sql, conn).Fill(t)
        End Using
        Return t
    End Function

    ' Calls a form's private handler, as the control's event would.
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(target, args)
    End Function

    Public Sub Pump(Optional ByVal times As Integer = 5)
        For i As Integer = 1 To times
            Application.DoEvents()
        Next
    End Sub

    ' Runs an action while message boxes are answered with their default button.
    Public Sub Answering(ByVal action As Action)
        Messages.Clear()
        closer.Start()
        Try
            action()
            Pump()
        Finally
            closer.Stop()
        End Try
    End Sub

    Private Sub closer_Tick(sender As Object, e As EventArgs) Handles closer.Tick
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If f.GetType().Name = "MessageBoxForm" Then
                ' Mono's message box draws its text itself and keeps it in a private field.
                Dim text As Object = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(f)
                Messages.Add(CStr(text) & " " & f.Text)
                f.Close()
            End If
        Next
    End Sub
End Module
