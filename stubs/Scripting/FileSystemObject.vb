' Stand-in for the COM scripting runtime's FileSystemObject and Drive, which do not exist here:
' only the members that TweakGDS calls. Drive letters map to folders the way Wine keeps them, as
' entries named like "c:" in the folder dosdevices under WINEPREFIX (default ~/.wine).
Public Class FileSystemObject
    Public Function GetDrive(ByVal DriveSpec As String) As Drive
        Dim prefix As String = Environment.GetEnvironmentVariable("WINEPREFIX")
        If String.IsNullOrEmpty(prefix) Then prefix = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".wine")
        Dim dosdevices As String = Path.Combine(prefix, "dosdevices")
        For Each entry As String In Directory.GetFileSystemEntries(dosdevices)
            If Path.GetFileName(entry) = DriveSpec.ToLowerInvariant() Then Return New Drive(entry)
        Next
        Throw New IOException("Drive not found: " & DriveSpec)
    End Function
End Class

Public Class Drive
    Private Declare Function readlink Lib "libc" (ByVal path As String, ByVal buf As Byte(), ByVal size As Integer) As Integer
    Private ReadOnly _entry As String

    Friend Sub New(ByVal entry As String)
        _entry = entry
    End Sub

    Public ReadOnly Property IsReady() As Boolean
        Get
            Return Directory.Exists(_entry)
        End Get
    End Property

    ' The name of the folder that the entry is, or links to.
    Public ReadOnly Property VolumeName() As String
        Get
            Dim buf(4095) As Byte
            Dim length As Integer = readlink(_entry, buf, buf.Length)
            Dim folder As String = _entry
            If length > 0 Then folder = Text.Encoding.UTF8.GetString(buf, 0, length)
            Return Path.GetFileName(folder.TrimEnd("/"c))
        End Get
    End Property
End Class
