' Stand-in for ADOX.Catalog (Microsoft ADO Extensions), which Mono lacks. CreateObject("ADOX.Catalog")
' finds this class by its ProgId; Create makes the empty database file that the Jet provider of the
' OleDb stand-in (OleDbConnection.vb) opens as a SQLite database. Own code, written from the callers.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data.OleDb

Namespace Global.ADOX

    <ComVisible(True), ProgId("ADOX.Catalog")>
    Public Class Catalog
        ' Creates the file named by Data Source in the connection string (an empty file is an empty
        ' SQLite database). Fails if it exists, as ADOX does.
        Public Function Create(ConnectString As String) As Object
            Dim f = OleDbConnection.PathOf(ConnectString)
            If File.Exists(f) Then Throw New OleDbException("Database already exists.")
            File.WriteAllBytes(f, New Byte() {})
            Return Nothing
        End Function
    End Class

End Namespace
