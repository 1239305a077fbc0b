Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports System.Security.Cryptography
Imports IniReader
Public Class mtavari
    Dim dt_set1 As DataSet = New DataSet
    Dim dt_mit1 As DateTime = Date.Now

    Public Sub New()
        InitializeComponent()
        AddHandler Load, AddressOf mtavari_Load
    End Sub

    Private Sub mtavari_Load(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Returns vL22 plus the hex of the reversed digits after the decimal point. For example, 12.34
    ''' gives vL22 + "2B". It is empty when the number's text has no "." (whole numbers, or a comma
    ''' decimal culture).
    ''' </summary>
    Private Function inv_num2(ByRef vl11 As Double, ByRef vL22 As String) As String
        Dim invois_num_old As String = vl11.ToString
        Dim invois_num_array() As String = invois_num_old.Split(".")
        Dim invois_num_s As String = ""
        If invois_num_array.Length = 2 Then
            Dim ss_mit1 As String = ""
            For i1 As Integer = Len(invois_num_array(1)) To 1 Step -1
                ss_mit1 = ss_mit1 + Mid(invois_num_array(1), i1, 1)
            Next
            invois_num_s = vL22 + Hex(ss_mit1)
        End If

        Return invois_num_s
    End Function

    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        Try


            ' Cells are looked up by column Name ("ERROR1"), not by DataPropertyName. ERROR 0
            ' colours the row green-yellow, and any other value pink.
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.BackColor = IIf(Int(DataGridView1.Rows(e.RowIndex).Cells("ERROR1").Value) = 0, Color.GreenYellow, Color.Pink)
            DataGridView1.Rows(e.RowIndex).DefaultCellStyle.ForeColor = IIf(Int(DataGridView1.Rows(e.RowIndex).Cells("STATUS").Value) = -1, Color.Red, Color.Black)
        Catch ex As Exception
        End Try
    End Sub

    
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub
    Dim key_rl88 As Integer = 0
End Class
