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
                Messages.Add(String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)) & " " & f.Text)
                f.Close()
            End If
        Next
    End Sub
End Module
