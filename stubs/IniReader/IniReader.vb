' Stand-in for the outside library IniReader (namespace Org.Mentalis.Files), which can't be had here.
' Own code, written from the parts' calls: New(file), ReadString, ReadInteger and Write on a plain
' INI file, in managed code. Sections and keys match without regard to case; a missing file,
' section or key gives the default; Write creates what is missing and keeps the rest of the file.
Namespace Org.Mentalis.Files
    Public Class IniReader
        Private ReadOnly fileName As String

        Public Sub New(ByVal file As String)
            fileName = file
        End Sub

        Private Function ReadLines() As List(Of String)
            If Not IO.File.Exists(fileName) Then Return New List(Of String)
            Return New List(Of String)(IO.File.ReadAllLines(fileName))
        End Function

        Private Shared Function SectionOf(ByVal line As String) As String
            Dim t As String = line.Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then Return t.Substring(1, t.Length - 2).Trim()
            Return Nothing
        End Function

        Private Shared Function KeyOf(ByVal line As String) As String
            Dim t As String = line.Trim()
            If t.Length = 0 OrElse t.StartsWith(";") OrElse t.IndexOf("="c) < 1 Then Return Nothing
            Return t.Substring(0, t.IndexOf("="c)).Trim()
        End Function

        Public Function ReadString(ByVal section As String, ByVal key As String, ByVal defVal As String) As String
            Dim current As String = Nothing
            For Each line As String In ReadLines()
                Dim s As String = SectionOf(line)
                If s IsNot Nothing Then
                    current = s
                ElseIf current IsNot Nothing AndAlso String.Equals(current, section, StringComparison.OrdinalIgnoreCase) _
                        AndAlso String.Equals(KeyOf(line), key, StringComparison.OrdinalIgnoreCase) Then
                    ' The value is everything after the first = on the line, trimmed, with any
                    ' quotation marks around it kept; the Windows profile functions behind the
                    ' IniReader library strip such marks.
                    Return line.Substring(line.IndexOf("="c) + 1).Trim()
                End If
            Next
            Return defVal
        End Function

        Public Function ReadInteger(ByVal section As String, ByVal key As String, ByVal defVal As Integer) As Integer
            Dim value As Integer
            If Integer.TryParse(ReadString(section, key, ""), value) Then Return value
            Return defVal
        End Function

        Public Function Write(ByVal section As String, ByVal key As String, ByVal value As String) As Boolean
            Dim lines As List(Of String) = ReadLines()
            Dim current As String = Nothing
            Dim lastInSection As Integer = -1
            For i As Integer = 0 To lines.Count - 1
                Dim s As String = SectionOf(lines(i))
                If s IsNot Nothing Then
                    current = s
                    If String.Equals(s, section, StringComparison.OrdinalIgnoreCase) Then lastInSection = i
                ElseIf current IsNot Nothing AndAlso String.Equals(current, section, StringComparison.OrdinalIgnoreCase) Then
                    If String.Equals(KeyOf(lines(i)), key, StringComparison.OrdinalIgnoreCase) Then
                        lines(i) = key & "=" & value
                        lastInSection = -2
                        Exit For
                    End If
                    If lines(i).Trim().Length > 0 Then lastInSection = i
                End If
            Next
            Try
                If lastInSection = -1 Then
                    lines.Add("[" & section & "]")
                    lines.Add(key & "=" & value)
                ElseIf lastInSection >= 0 Then
                    lines.Insert(lastInSection + 1, key & "=" & value)
                End If
                IO.File.WriteAllLines(fileName, lines)
                Return True
            Catch ex As IO.IOException
                Return False
            End Try
        End Function
    End Class
End Namespace
