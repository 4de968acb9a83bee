' Resets the Google Desktop crawl settings so that it reindexes chosen drives, either through
' Form1 when started without arguments or directly from the command line. CommandLaunch takes
' drive letters from the arguments or from LoadDriveList and stops any running GoogleDesktop
' processes. It then writes the drive list to the crawler registry key through FormatCrawlDirs and
' ResetIndexInfo, deletes the index files on request, and restarts the program. Folder paths come
' from GetGoogleDirectoryRegKey, which appends a separator when one is missing so that file names
' can be added directly.
Imports Microsoft.Win32
Imports System.IO

Module Module1
    ''' <summary>
    ''' Value names under the Google Desktop registry key, passed to GetGoogleDirectoryRegKey.
    ''' </summary>
    Friend InstallDirKeyName As String = "install_dir"
    Friend DataDirKeyName As String = "data_dir"
    Public dirchar As String = System.IO.Path.DirectorySeparatorChar


    <STAThread()> _
    Sub Main()
        Dim cmd As String
        cmd = Command()

        ' Command() gives an empty string when there are no arguments, so the dialog handles that
        ' case.
        If cmd = "" Then
            Dim f As New Form1
            f.ShowDialog()
        Else
            CommandLaunch(cmd)
        End If

    End Sub

    Public Sub CommandLaunch(ByVal com As String)
        Dim formatteddirtext As String
        Dim indexpath As String
        Dim driveletters() As String
        ' Any occurrence of "all", in any case and even inside a longer word, selects every drive
        ' that LoadDriveList finds.
        If InStr(LCase(com), "all") > 0 Then
            driveletters = LoadDriveList()
        Else
            Dim dirray() As String
            Dim i, count As Integer
            dirray = com.Split(" "c)
            count = 0
            For i = 0 To dirray.Length - 1
                ' Only one-character tokens count as drive letters, so "c d complete" yields C: and
                ' D: and skips the other words.
                If dirray(i).Length = 1 Then
                    ReDim Preserve driveletters(count)
                    driveletters(count) = UCase(dirray(i)) & ":"
                    count = count + 1
                End If
            Next
            ' With no one-character token, the array stays Nothing and all drives are used
            ' instead.
            If driveletters Is Nothing Then driveletters = LoadDriveList()
        End If

        ' Every process whose name contains GoogleDesktop is killed, with pauses, before the
        ' registry and index files change; a failed kill is ignored.
        If IsGDSRunning() Then
            Dim processes() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcesses
            Dim i As Integer

            For i = 0 To processes.Length - 1
                Try
                    If InStr(processes(i).ProcessName, "GoogleDesktop") > 0 Then
                        processes(i).Kill()
                        System.Threading.Thread.Sleep(500)
                    End If

                Catch ex As Exception

                End Try

            Next
            System.Threading.Thread.Sleep(1000)

        End If

        formatteddirtext = FormatCrawlDirs(driveletters)
        ResetIndexInfo(formatteddirtext)

        indexpath = GetGoogleDirectoryRegKey(DataDirKeyName)

        ' "complete" also removes the existing index files, which forces a full rebuild.
        If InStr(LCase(com), "complete") > 0 Then DeleteIndexFiles(indexpath)

        Try
            Dim gdspath As String
            gdspath = GetGoogleDirectoryRegKey(InstallDirKeyName)
            ' This relies on the install path ending in a separator, which
            ' GetGoogleDirectoryRegKey adds.
            Process.Start(gdspath & "GoogleDesktop.exe")
        Catch ex As Exception

        End Try


    End Sub

    Public Function GetGoogleDirectoryRegKey(ByVal keyname As String) As String
        Try
            Dim gdskey As Microsoft.Win32.RegistryKey
            gdskey = Registry.CurrentUser.OpenSubKey("Software\Google\Google Desktop\")
            Dim path As String

            ' A missing value leaves path as Nothing, so EndsWith throws; the message is shown and
            ' the function returns Nothing.
            path = gdskey.GetValue(keyname)
            gdskey.Close()
            If path.EndsWith(dirchar) = False Then
                path = path & dirchar

            End If
            GetGoogleDirectoryRegKey = path
        Catch ex As Exception
            MsgBox("There was an error trying to read the Google Desktop registry information.")
        End Try
    End Function

    ''' <summary>
    ''' Probes A: through Z: and keeps each letter that GetDrive accepts, adding the volume name
    ''' when the drive is ready, as in "C: System". It returns Nothing if no drive is found.
    ''' </summary>
    Public Function LoadDriveList() As String()

        Dim letters(25) As String
        Dim dnames(letters.Length - 1) As String
        Dim foundnames() As String
        Dim fso As New Scripting.FileSystemObject
        Dim i As Integer
        Dim d As Scripting.Drive


        For i = 0 To 25
            ' Chr(65) is "A", so i from 0 to 25 gives "A:" through "Z:".
            letters(i) = Chr(i + 65) & ":"
        Next
        For i = 0 To letters.Length - 1
            Try
                d = fso.GetDrive(letters(i))
                dnames(i) = letters(i)
                If d.IsReady Then dnames(i) = dnames(i) & " " & d.VolumeName
            Catch ex As Exception

            End Try
        Next

        Dim count As Integer
        count = 0
        For i = 0 To dnames.Length - 1
            If dnames(i) <> "" Then
                ReDim Preserve foundnames(count)
                foundnames(count) = dnames(i)
                count = count + 1
            End If
        Next


        Return foundnames

    End Function


    Public Function IsGDSRunning() As Boolean
        Try
            Dim proc() As System.Diagnostics.Process
            proc = System.Diagnostics.Process.GetProcessesByName("GoogleDesktop")
            If proc.Length = 0 Then Return False
            Return True
        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Each entry becomes "!" plus its first two characters and a tab, which drops any volume name.
    ''' For example, {"C: System", "D:"} gives "!C:" &amp; vbTab &amp; "!D:" &amp; vbTab.
    ''' </summary>
    Function FormatCrawlDirs(ByVal dirs() As String) As String
        If dirs Is Nothing Then Return ""
        Dim i As Integer
        Dim name As String
        Try
            name = ""
            For i = 0 To dirs.Length - 1
                name = name & "!" & Mid(dirs(i), 1, 2) & vbTab
            Next
            Return name
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Sub ResetIndexInfo(ByVal formattedDirText As String)
        Try
            Dim regkey As RegistryKey
            ' If the key does not exist, OpenSubKey returns Nothing and the first SetValue fails
            ' into the error message.
            regkey = Registry.CurrentUser.OpenSubKey("Software\Google\Google Desktop\HistoricalCapture\Crawler\", True)
            ' The other crawl values are cleared, leaving CRAWL_DIRS as the only crawl setting
            ' that carries data.
            regkey.SetValue("CQF_FILE", "*" & vbTab & "|")
            regkey.SetValue("CRAWL_FAV", "")
            regkey.SetValue("CRAWL_FILE", "")
            regkey.SetValue("CRAWL_IE", "")
            regkey.SetValue("CRAWL_DIRS", formattedDirText)
            regkey.Close()
        Catch ex As Exception
            MsgBox("There was an error resetting the index information in the registry.")
        End Try
    End Sub

    Sub DeleteIndexFiles(ByVal indexpath As String)
        Dim filenames() As String
        Dim i As Integer

        Try
            ' Only top-level files are removed. The first failure stops the remaining deletions
            ' and is reported.
            filenames = Directory.GetFiles(indexpath)
            For i = 0 To filenames.Length - 1
                File.Delete(filenames(i))
            Next
        Catch ex As Exception
            MsgBox("There was an error deleting the index files.")
        End Try
    End Sub

End Module
