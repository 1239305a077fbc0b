' Subscribes to the application framework's UnhandledException event with a handler that leaves
' the event arguments untouched.
Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend Class MyApplication

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException

        End Sub
    End Class
End Namespace
