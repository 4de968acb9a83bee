' Holds user settings, a warning-accepted flag and an array of paths with checked states, and
' saves or loads them as XML through XmlSerializer. The constructor fills Drives from
' LoadDriveList plus the desktop and documents folders. UpdateDrives replaces that array from a
' CheckedListBox. CompareDrives appends newly listed paths and sorts them with DriveSorter.
' Deserialize runs the constructor, and so LoadDrives, before stored values are applied.
Imports System.Xml.Serialization
Imports System.IO
Imports Microsoft.Win32
Imports System.Collections
Imports System.Collections.CollectionBase

Public Class SettingsInfo
    Public Structure Drive
        Public Path As String
        Public Checked As Boolean
    End Structure

    Sub New()
        AcceptedWarning = False
        LoadDrives()
    End Sub

    Public Sub LoadDrives()
        Try
            Dim temp As String() = LoadDriveList()

            Dim X As Integer
            ' ReDim takes an upper bound, so this gives two slots beyond the list: with 3 paths
            ' the bound is 4, leaving indices 3 and 4 for desktop and documents.
            ReDim Drives(temp.Length + 1)
            For X = 0 To (temp.Length - 1)
                Drives(X).Path = temp(X)
                Drives(X).Checked = False
            Next
            Drives(Drives.Length - 2).Path = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            Drives(Drives.Length - 2).Checked = False
            Drives(Drives.Length - 1).Path = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            Drives(Drives.Length - 1).Checked = False
        Catch ex As Exception
            ' Any failure leaves Drives as Nothing rather than a partly filled array.
            Drives = Nothing
        End Try
    End Sub

    Public Sub UpdateDrives(ByVal list As CheckedListBox)
        If list.Items Is Nothing Then
            Drives = Nothing
            Return
        End If
        ' With zero items the upper bound is -1, which yields an empty array.
        ReDim Drives(list.Items.Count - 1)
        Dim X As Integer = 0
        For Each item As Object In list.Items
            Drives(X).Path = item.ToString
            Drives(X).Checked = list.GetItemChecked(list.Items.IndexOf(item))
            X = X + 1
        Next
    End Sub

    Public Sub CompareDrives()
        Dim temp As String() = LoadDriveList()

        Dim X As Integer
        Dim Y As Integer
        Dim Match As Boolean
        ' Only paths missing from Drives are added; existing entries keep their checked state, and
        ' entries no longer listed are kept.
        For X = 0 To (temp.Length - 1)
            Match = False
            For Y = 0 To (Drives.Length - 1)
                If temp(X) = Drives(Y).Path Then
                    Match = True
                    Exit For
                End If
            Next

            If Match = False Then
                ' Growing by one each time keeps earlier entries, and the new slot is the last
                ' index.
                ReDim Preserve Drives(Drives.Length)
                Drives(Drives.Length - 1).Path = temp(X)
                Drives(Drives.Length - 1).Checked = False
            End If
        Next
        ' The sort runs over the whole array, so the desktop and documents entries move among the
        ' drive paths by name.
        Array.Sort(Drives, New DriveSorter)
    End Sub

    Private _AcceptedWarning As Boolean
    Public Property AcceptedWarning() As Boolean
        Get
            Return _AcceptedWarning
        End Get
        Set(ByVal Value As Boolean)
            _AcceptedWarning = Value
        End Set
    End Property

    Private _Drives As Drive()
    Public Property Drives() As Drive()
        Get
            Return _Drives
        End Get
        Set(ByVal Value As Drive())
            _Drives = Value
        End Set
    End Property

    Public Sub Serialize(ByVal filename As String)
        Try

            'Create an instance of the XmlSerializer.
            Dim serializer As _
            New XmlSerializer(GetType(SettingsInfo))

            'Writing the file requires a FileStream; Using closes it, also when writing fails.
            Using writer As _
            New FileStream(filename, FileMode.Create)

                'Write the settings to the file.
                serializer.Serialize(writer, Me)
            End Using
        Catch ex As Exception
            MsgBox("There was an error saving the settings.")
        End Try
    End Sub

    Public Shared Function Deserialize(ByVal filename As String) As SettingsInfo
        Try

            'Create an instance of the XmlSerializer.
            Dim serializer As _
            New XmlSerializer(GetType(SettingsInfo))

            'Reading the file requires a FileStream; Using closes it, also when the file is malformed.
            Using reader As _
            New FileStream(filename, FileMode.Open)

                'Read the settings from the file.
                Return CType(serializer.Deserialize(reader), SettingsInfo)
            End Using
        Catch ex As Exception
            ' A missing or malformed file yields Nothing, so callers must check the result.
            Return Nothing
        End Try
    End Function

End Class

Public Class DriveSorter
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim tempx As SettingsInfo.Drive = CType(x, SettingsInfo.Drive)
        Dim tempy As SettingsInfo.Drive = CType(y, SettingsInfo.Drive)
        ' String.Compare here is case-sensitive and uses the current culture.
        Return String.Compare(tempx.Path, tempy.Path)
    End Function
End Class
