' Stand-in for OpenNETCF.Desktop.Communication (RAPI: files and registry of a Windows CE hand-held
' over ActiveSync), which can't be had here. Own code, written from the calls in
' 001_PPCexp/src/PPC_E.vb and 004_PPCimp/src/PPC_I.vb, with only the members they call.
' The hand-held is the folder named by the environment variable RAPI_DEVICE_ROOT: a device path such
' as "\My Documents\distr.sdf" (with or without the leading backslash) is that file under the folder,
' names matched without regard to case. No variable, or no such folder, means no device connected.
' The device registry is kept in folders under <root>/Registry/<hive>/<key path>; a key's values are
' lines "name=value" (one line each) in the file values.txt in the key's folder.

Public Class RAPI
    Private _connected As Boolean

    Public ReadOnly Property DevicePresent As Boolean
        Get
            Return Device.Root() IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property Connected As Boolean
        Get
            Return _connected AndAlso DevicePresent
        End Get
    End Property

    Public Sub Connect()
        If Not DevicePresent Then Throw New InvalidOperationException("No device connected.")
        _connected = True
    End Sub

    Public Sub Disconnect()
        _connected = False
    End Sub

    ' The files matching a device path whose last part may hold * and ? (names only, as on the device).
    Public Function EnumFiles(fileName As String) As FileList
        Dim dir = Map(Device.Folder(fileName))
        Dim rx As New Text.RegularExpressions.Regex("^" & Text.RegularExpressions.Regex.Escape(Device.Name(fileName)).Replace("\*", ".*").Replace("\?", ".") & "$",
                                                    Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim list As New FileList
        If Directory.Exists(dir) Then
            For Each f In Directory.GetFiles(dir).Select(Function(p) Path.GetFileName(p)).Where(Function(n) rx.IsMatch(n)).OrderBy(Function(n) n)
                list.Add(New FileInformation(f))
            Next
        End If
        Return list
    End Function

    Public Sub CopyFileFromDevice(localFileName As String, remoteFileName As String, Optional overwrite As Boolean = False)
        File.Copy(Map(remoteFileName), Device.Local(localFileName), overwrite)
    End Sub

    Public Sub CopyFileToDevice(localFileName As String, remoteFileName As String, Optional overwrite As Boolean = False)
        Dim target = Map(remoteFileName)
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        File.Copy(Device.Local(localFileName), target, overwrite)
    End Sub

    Public Sub DeleteDeviceFile(fileName As String)
        Dim target = Map(fileName)
        If Not File.Exists(target) Then Throw New FileNotFoundException("No such file on the device: " & fileName)
        File.Delete(target)
    End Sub

    Private Function Map(devicePath As String) As String
        If Not Connected Then Throw New InvalidOperationException("Not connected to the device.")
        Return Device.Map(devicePath)
    End Function
End Class

Public Class FileList
    Inherits List(Of FileInformation)
End Class

Public Class FileInformation
    Friend Sub New(fileName As String)
        Me.FileName = fileName
    End Sub

    Public ReadOnly Property FileName As String
End Class

Public NotInheritable Class CERegistry
    Public Shared ReadOnly Property CurrentUser As CERegistryKey
        Get
            Return New CERegistryKey("HKEY_CURRENT_USER")
        End Get
    End Property
End Class

Public Class CERegistryKey
    Private ReadOnly keyPath As String

    Friend Sub New(keyPath As String)
        Me.keyPath = keyPath
    End Sub

    Private ReadOnly Property Folder As String
        Get
            Return Device.Map("\Registry\" & keyPath)
        End Get
    End Property

    ' Nothing when the key is not there.
    Public Function OpenSubKey(name As String) As CERegistryKey
        Dim k As New CERegistryKey(keyPath & "\" & name)
        Return If(Directory.Exists(k.Folder), k, Nothing)
    End Function

    Public Function CreateSubKey(name As String) As CERegistryKey
        Dim k As New CERegistryKey(keyPath & "\" & name)
        Directory.CreateDirectory(k.Folder)
        Return k
    End Function

    ' Nothing when the value is not there.
    Public Function GetValue(name As String) As Object
        Dim v As String = Nothing
        Return If(Values().TryGetValue(name, v), v, Nothing)
    End Function

    Public Sub SetValue(name As String, value As Object)
        Dim vals = Values()
        vals(name) = Convert.ToString(value)
        File.WriteAllLines(Path.Combine(Folder, "values.txt"), vals.Select(Function(kv) kv.Key & "=" & kv.Value))
    End Sub

    Public Sub Close()
    End Sub

    Private Function Values() As Dictionary(Of String, String)
        Dim vals As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim f = Path.Combine(Folder, "values.txt")
        If File.Exists(f) Then
            For Each line In File.ReadAllLines(f)
                Dim i = line.IndexOf("="c)
                If i > 0 Then vals(line.Substring(0, i)) = line.Substring(i + 1)
            Next
        End If
        Return vals
    End Function
End Class

Friend Module Device
    ' The device's folder, or Nothing when no device is connected.
    Function Root() As String
        Dim r = Environment.GetEnvironmentVariable("RAPI_DEVICE_ROOT")
        Return If(Not String.IsNullOrEmpty(r) AndAlso Directory.Exists(r), r, Nothing)
    End Function

    ' The local file for a device path; each part is matched to an existing entry without regard to case.
    Function Map(devicePath As String) As String
        Dim p = Root()
        If p Is Nothing Then Throw New InvalidOperationException("No device connected.")
        For Each part In devicePath.Split({"\"c, "/"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim exact = Path.Combine(p, part)
            If Not File.Exists(exact) AndAlso Not Directory.Exists(exact) AndAlso Directory.Exists(p) Then
                exact = If(Directory.GetFileSystemEntries(p).FirstOrDefault(
                    Function(e) String.Equals(Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase)), exact)
            End If
            p = exact
        Next
        Return p
    End Function

    ' The folder part and the last part of a device path.
    Function Folder(devicePath As String) As String
        Dim i = devicePath.LastIndexOfAny({"\"c, "/"c})
        Return If(i < 0, "", devicePath.Substring(0, i))
    End Function

    Function Name(devicePath As String) As String
        Return devicePath.Substring(devicePath.LastIndexOfAny({"\"c, "/"c}) + 1)
    End Function

    ' A path on this computer, with backslashes as slashes where the system uses slashes.
    Function Local(fileName As String) As String
        Return If(Path.DirectorySeparatorChar = "/"c, fileName.Replace("\"c, "/"c), fileName)
    End Function
End Module
