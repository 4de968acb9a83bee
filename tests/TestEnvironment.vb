<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What the tests share: temporary drives for the Scripting stand-in, the indexer stand-in, and a
' way through the message boxes that the program shows.
Module TestEnvironment
    Public Const GdsKey As String = "Software\Google\Google Desktop\"
    Public Const CrawlerKey As String = GdsKey & "HistoricalCapture\Crawler\"

    Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ' The tests' WINEPREFIX, set once: changing the environment while Windows Forms opens its
    ' display can make that fail.
    Private ReadOnly WinePrefix As String = NewWinePrefix()

    Private Function NewWinePrefix() As String
        Dim prefix As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(prefix, "dosdevices"))
        Environment.SetEnvironmentVariable("WINEPREFIX", prefix)
        Return prefix
    End Function

    ' Makes the given letters the drives present, each linking to a folder "vol_<letter>".
    Sub UseDrives(ByVal ParamArray letters() As String)
        For Each entry As String In Directory.GetFileSystemEntries(Path.Combine(WinePrefix, "dosdevices"))
            File.Delete(entry)
        Next
        For Each letter As String In letters
            AddDrive(letter)
        Next
    End Sub

    Sub AddDrive(ByVal letter As String)
        Directory.CreateDirectory(Path.Combine(WinePrefix, "vol_" & letter))
        Process.Start("ln", "-s ../vol_" & letter & " " & Path.Combine(WinePrefix, "dosdevices", letter & ":")).WaitForExit()
    End Sub

    Sub StartHost()
        Process.Start(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "host", "GoogleDesktop.exe"))
        WaitFor(AddressOf IsGDSRunning)
    End Sub

    Sub StopHost()
        For Each host As Process In Process.GetProcessesByName("GoogleDesktop")
            host.Kill()
            host.WaitForExit()
        Next
    End Sub

    Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(10)
        While Not condition() AndAlso Now < until
            Threading.Thread.Sleep(100)
        End While
    End Sub

    Function ReadValue(ByVal key As String, ByVal name As String) As Object
        Using regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(key)
            Return regkey.GetValue(name)
        End Using
    End Function

    ' Clicks a link as a user would, through its LinkClicked event.
    Sub Click(ByVal link As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(Nothing)})
    End Sub

    ' Presses the space bar on a control as a user would, through its KeyPress and KeyUp events.
    Sub PressSpace(ByVal control As Control)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        control.GetType().GetMethod("OnKeyPress", flags).Invoke(control, {New KeyPressEventArgs(" "c)})
        control.GetType().GetMethod("OnKeyUp", flags).Invoke(control, {New KeyEventArgs(Keys.Space)})
    End Sub

    ' Runs a call, closing each message box it shows as a user would; returns how many it showed.
    Function CountMessages(ByVal action As Action) As Integer
        Dim count As Integer = 0
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
                                       box.Close()
                                       count += 1
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return count
    End Function
End Module

' Keeps the indexer's registry values as they were before the tests, and puts them back after.
Public Class RegistrySnapshot
    Implements IDisposable
    Private ReadOnly saved As New Dictionary(Of String, Dictionary(Of String, Object))

    Sub New()
        For Each name As String In {GdsKey, CrawlerKey}
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(name)
                If key IsNot Nothing Then saved(name) = key.GetValueNames().ToDictionary(Function(v) v, Function(v) key.GetValue(v))
            End Using
        Next
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Registry.CurrentUser.DeleteSubKeyTree(GdsKey, False)
        For Each entry As KeyValuePair(Of String, Dictionary(Of String, Object)) In saved
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(entry.Key)
                For Each value As KeyValuePair(Of String, Object) In entry.Value
                    key.SetValue(value.Key, value.Value)
                Next
            End Using
        Next
    End Sub
End Class
