' Runs a Windows form that stops and starts GDS, moves its index files to another folder and
' repoints a per-user registry value, and forces a reindex by saving the checked drives and
' deleting the index files. Form1_Load asks for agreement first; only a Yes fills the drive list,
' the status text and the current data directory. All work runs on the UI thread, with
' Thread.Sleep pauses, so each label change is followed by Refresh to repaint it at once. After an
' action, SetWelcomeMessage resets the status and link text to match whether GDS is running.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Environment
Imports System.Threading
Imports System.Runtime.CompilerServices
Imports System.IO
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim result As DialogResult  'dialog result for message box

        'generate message box 
        result = MessageBox.Show("Please note, this software attempts to modify undocumented Google Desktop Search settings by changing data in the system registry.  Jalvevio.com and its owners cannot in any way be liable if using this software causes any sort of damage or loss of functionality to your computer.  If you agree and would like to proceed, click yes.", _
                                 "Response required", _
                                 MessageBoxButtons.YesNo, _
                                 MessageBoxIcon.Warning, _
                                 MessageBoxDefaultButton.Button1)
        'if no, exit
        If result = DialogResult.No Then
            ' Choosing No closes the form before any drive list or registry value is read.
            Me.Close()
        Else  'continue...

            Me.listDrives.Items.AddRange(LoadDriveList())
            SetWelcomeMessage()
            Dim curindex As String
            ' The data directory read here fills txtIndex, which the open-folder link later passes
            ' to the shell.
            curindex = GetGoogleDirectoryRegKey(DataDirKeyName)
            Me.txtIndex.Text = curindex
            Me.txtIndex.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Errors only produce a message box and are not passed on, so the caller carries on after a
    ''' failed write.
    ''' </summary>
    Sub SetDataDirectory(ByVal datadir As String)
        Try
            Dim regkey As RegistryKey
            ' OpenSubKey returns Nothing when the key is missing, so SetValue then throws and the
            ' catch reports it.
            regkey = Registry.CurrentUser.OpenSubKey("Software\Google\Google Desktop\", True)
            regkey.SetValue(DataDirKeyName, datadir)
            regkey.Close()
        Catch ex As Exception
            MsgBox("There was an error setting the data directory value in the registry.")
        End Try
    End Sub


    ''' <summary>
    ''' The status text ends with "or" and is finished by the lblStartStop link, so the link text
    ''' must flip with the running state to read as one sentence.
    ''' </summary>
    Sub SetWelcomeMessage()
        Me.lblStatus.TextAlign = ContentAlignment.BottomCenter
        If IsGDSRunning() Then
            Me.lblStatus.Text = "IMPORTANT: Google Desktop is currently running on your computer." & vbCrLf & _
                                            "In order to change the advanced preferences, GDS must be shut down." & vbCrLf & _
                                            "You may shut down GDS using the system tray icon, or"
            Me.lblStatus.Refresh()
            Me.lblStartStop.Text = "Click here to quit GDS"
            Me.lblStartStop.Refresh()
        Else
            Me.lblStatus.Text = "Google Desktop is not currently running on your computer." & vbCrLf & _
                                            "When you are done changing the preferences, you may want to restart it." & vbCrLf & _
                                            "Restart GDS using the Programs menu shortcut, or"
            Me.lblStatus.Refresh()

            Me.lblStartStop.Text = "Click here to restart GDS"
            Me.lblStartStop.Refresh()


        End If
    End Sub

    ''' <summary>
    ''' Ends every process whose name contains "GoogleDesktop" anywhere (InStr is 1-based, so any
    ''' match gives a value above 0). It waits half a second after each kill and another second at
    ''' the end, so SetWelcomeMessage sees the processes gone.
    ''' </summary>
    Sub KillGDS()
        Me.lblStatus.TextAlign = ContentAlignment.MiddleCenter
        Me.lblStatus.Text = "Stopping Google Desktop..."
        Me.lblStatus.Refresh()

        Dim prclist() As Process
        prclist = Process.GetProcesses()
        Dim i As Integer
        Dim procname As String

        For i = 0 To prclist.Length - 1
            Try
                procname = prclist(i).ProcessName
                If InStr(prclist(i).ProcessName, "GoogleDesktop") > 0 Then
                    prclist(i).Kill()
                    System.Threading.Thread.Sleep(500)  'idle - breathing pause
                End If

            Catch ex As Exception
                ' A process that cannot be ended only raises a message; the loop carries on with
                ' the rest.
                MsgBox("Could not end " & procname)
            End Try
        Next
        System.Threading.Thread.Sleep(1000)
        SetWelcomeMessage()
    End Sub

    Sub StartGDS()
        Try
            Dim gdspath As String
            gdspath = GetGoogleDirectoryRegKey(InstallDirKeyName)
            ' The install directory is joined to the file name by plain concatenation, so the
            ' registry value must already end with a separator.
            Process.Start(gdspath + "GoogleDesktop.exe")
        Catch ex As Exception
            MsgBox("Could not start GDS, please try starting it manually")
        End Try
        ' The pause runs even when the start failed, and the status is then rebuilt from a fresh
        ' running check.
        System.Threading.Thread.Sleep(2000)  'Let GDS start up
        SetWelcomeMessage()
    End Sub


    Private Sub lblStartStop_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblStartStop.LinkClicked
        ' The action follows a live process check rather than the link's current text.
        If IsGDSRunning() Then
            KillGDS()

        Else
            StartGDS()

        End If

    End Sub

    
    Private Sub lblCurrentIndexFolder_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblCurrentIndexFolder.LinkClicked
        Try
            ' Process.Start hands the folder path to the shell, which opens it in a file browser
            ' window.
            Process.Start(Me.txtIndex.Text)
        Catch ex As Exception
            MsgBox("Error opening the index folder.")
        End Try

    End Sub

    Private Sub lblNewIndexFolder_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblNewIndexFolder.LinkClicked
        Try
            If Me.fld.ShowDialog = DialogResult.OK Then
                Dim newdatapath As String
                newdatapath = Me.fld.SelectedPath
                ' MoveIndex builds each target as folder plus file name, so the separator is
                ' appended once here; a path that already ends with dirchar is left as it is.
                If Not newdatapath.EndsWith(dirchar) Then
                    newdatapath = newdatapath + dirchar
                End If

                Dim olddatapath As String
                olddatapath = GetGoogleDirectoryRegKey(DataDirKeyName)

                MoveIndex(olddatapath, newdatapath)
                SetWelcomeMessage()
            End If
        Catch ex As Exception
            ' This also catches the exception MoveIndex rethrows after moving files back.
            MsgBox("Unable to move index files - are you sure GDS is turned off?")
        End Try
    End Sub

    ''' <summary>
    ''' Directory.GetFiles lists only the top-level files of the old folder, so subfolders are
    ''' neither moved nor checked.
    ''' </summary>
    Sub MoveIndex(ByVal olddatapath As String, ByVal newdatapath As String)
        Dim files() As String
        files = Directory.GetFiles(olddatapath)
        Dim i As Integer

        For i = 0 To files.Length - 1
            Me.lblStatus.Text = "This may take a minute..." & vbCrLf & "Moving file " & i + 1 & " of " & files.Length
            Me.lblStatus.Refresh()
            Try
                System.IO.File.Move(files(i), newdatapath & Path.GetFileName(files(i)))
            Catch ex As Exception
                ' Moves the files already moved back, so the index is not left split between folders.
                For j As Integer = i - 1 To 0 Step -1
                    System.IO.File.Move(newdatapath & Path.GetFileName(files(j)), files(j))
                Next
                Throw
            End Try
        Next

        ' The registry is changed only after every file has moved; if a move throws, the files
        ' moved so far go back and data_dir still names the old folder.
        SetDataDirectory(newdatapath)  ' modify the registry to point to new directory

        Me.lblStatus.Text = "Index moved."
        Me.lblStatus.Refresh()
        System.Threading.Thread.Sleep(2000)  '2 second pause to let user read message before restart message written
        ' txtIndex now names the new folder, so the open-folder link uses it.
        Me.txtIndex.Text = newdatapath
        Me.txtIndex.Refresh()

    End Sub

    Private Sub lblReIndex_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblReIndex.LinkClicked
        Dim i As Integer
        Dim idxfolder As String

        Try
            ' With no drives checked the upper bound is -1, giving an empty array rather than an
            ' error.
            Dim checkeditems(Me.listDrives.CheckedItems.Count - 1) As String
            Me.listDrives.CheckedItems.CopyTo(checkeditems, 0)

            Dim newfolders As String = FormatCrawlDirs(checkeditems)
            ' This check stops before ResetIndexInfo and before any index file is deleted.
            If newfolders = "" Then
                MsgBox("Please make sure you have checked some drives to index")
                Exit Sub

            End If

            ' The new drive list is saved before deleting, so a failed delete still leaves the new
            ' list stored, and some files may already be gone.
            ResetIndexInfo(newfolders)

            'delete index files            
            idxfolder = GetGoogleDirectoryRegKey(DataDirKeyName)

            Dim files() As String
            files = Directory.GetFiles(idxfolder)
            For i = 0 To files.Length - 1
                Me.lblStatus.Text = "This may take a minute..." & vbCrLf & "Deleting file " & i + 1 & " of " & files.Length
                Me.lblStatus.Refresh()
                ' Only top-level files in the data directory are deleted; the folder itself stays.
                System.IO.File.Delete(files(i))
            Next

            Me.lblStatus.Text = "Reindex will begin on GDS restart."
            Me.lblStatus.Refresh()
            System.Threading.Thread.Sleep(2000)  '2 second pause to let user read message before restart message written

        Catch ex As Exception
            MsgBox("Unable to force re-index - are you sure GDS is turned off?")
        End Try
        ' Runs after both success and a caught failure, but not after the early exit for an empty
        ' selection.
        SetWelcomeMessage()
    End Sub

    ' The space bar toggles a check without changing the selection, so key releases save the list too.
    Private Sub listDrives_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listDrives.SelectedIndexChanged, listDrives.KeyUp
        ' Unchecking every drive leaves the saved list unchanged, because nothing is written when
        ' the count is zero.
        If listDrives.CheckedItems.Count = 0 Then
            Exit Sub
        End If


        Dim checkeditems(listDrives.CheckedItems.Count - 1) As String
        Me.listDrives.CheckedItems.CopyTo(checkeditems, 0)

        Dim newfolders As String
        newfolders = FormatCrawlDirs(checkeditems)
        If newfolders = "" Then
            Exit Sub
        End If

        ResetIndexInfo(newfolders)


    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' The address is handed to the shell, which opens it in the default web browser.
            Process.Start("http://www.jalvevio.com")
        Catch ex As Exception
            MsgBox("Error launching web browser")
        End Try
    End Sub

End Class
