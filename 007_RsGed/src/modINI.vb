''' <summary>
''' Reads and writes INI values by creating an IniReader for the given file on each call. The
''' kernel32 profile-string functions are declared in their wide (Unicode) forms.
''' </summary>
Module modINI
    Private Declare Unicode Function WritePrivateProfileString _
    Lib "kernel32" Alias "WritePrivateProfileStringW" _
    (ByVal lpApplicationName As String, _
     ByVal lpKeyName As String, _
     ByVal lpString As String, _
     ByVal lpFileName As String) As Int32

    Private Declare Unicode Function GetPrivateProfileString _
    Lib "kernel32" Alias "GetPrivateProfileStringW" _
    (ByVal lpApplicationName As String, _
     ByVal lpKeyName As String, _
     ByVal lpDefault As String, _
     ByVal lpReturnedString As String, _
     ByVal nSize As Int32, _
     ByVal lpFileName As String) As Int32



    Public Sub writeIni(ByVal iniFileName As String, ByVal Section As String, ByVal ParamName As String, ByVal ParamVal As String)
        Dim Result As Integer
        ' The Write result is kept in a local and never checked.
        Result = New IniReader.Org.Mentalis.Files.IniReader(iniFileName).Write(Section, ParamName, ParamVal)
    End Sub

    Public Function ReadIni(ByVal IniFileName As String, ByVal Section As String, ByVal ParamName As String, ByVal ParamDefault As String) As String
        Dim SpaceCount As Long, Buffer As String, Result As String
        Buffer = New IniReader.Org.Mentalis.Files.IniReader(IniFileName).ReadString(Section, ParamName, ParamDefault)
        ' Values longer than 1023 characters are cut. A 2000-character value returns only its
        ' first 1023.
        SpaceCount = Math.Min(Len(Buffer), 1023)
        Result = Left$(Buffer, SpaceCount)
        ReadIni = Result
    End Function
End Module
