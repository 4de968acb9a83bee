' Stand-in for the desktop-search indexer that TweakGDS calls GDS, which cannot be had here. When
' started it registers itself as an install would, keeps an index file in data_dir listing the
' folders named in CRAWL_DIRS, and runs until it is ended.
Module Host
    Sub Main()
        Dim installDir As String = Path.GetDirectoryName(Process.GetCurrentProcess().MainModule.FileName) & Path.DirectorySeparatorChar
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Google\Google Desktop\")
        key.SetValue("install_dir", installDir)
        If key.GetValue("data_dir") Is Nothing Then key.SetValue("data_dir", Path.Combine(installDir, "index") & Path.DirectorySeparatorChar)
        Dim dataDir As String = key.GetValue("data_dir")
        Dim crawler As RegistryKey = key.CreateSubKey("HistoricalCapture\Crawler\")
        Dim crawlDirs As String = crawler.GetValue("CRAWL_DIRS", "")
        crawler.Close()
        key.Close()

        Directory.CreateDirectory(dataDir)
        If Directory.GetFiles(dataDir).Length = 0 Then
            Dim folders As New List(Of String)
            For Each entry As String In crawlDirs.Split(ControlChars.Tab)
                If entry <> "" Then folders.Add(entry.TrimStart("!"c))
            Next
            File.WriteAllLines(Path.Combine(dataDir, "index.txt"), folders)
        End If

        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
