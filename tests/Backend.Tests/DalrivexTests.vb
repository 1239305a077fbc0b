Imports System.Windows.Forms

Public Class DalrivexTests
    Private ReadOnly velroZo As String = TempFolder()

    Private Function Start() As DALRIVEX.Mtavari
        DALRIVEX.My.MySettings.Default.VelroZo_dir = velroZo
        Dim f As New DALRIVEX.Mtavari()
        Answering(Sub() f.Show())
        Return f
    End Function

    <Fact>
    Public Sub Load_records_the_program_folder_in_VelroZo_myinfo_ini()
        Using f = Start()
            Dim ini As New IniReader.Org.Mentalis.Files.IniReader(Path.Combine(velroZo, "myinfo.ini"))
            Assert.Equal(Application.StartupPath & "\", ini.ReadString("path", "users", ""))
        End Using
    End Sub
End Class
