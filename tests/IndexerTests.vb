' The jobs that act on the indexer: each test starts the stand-in with an index folder of its own.
Public Class IndexerTests
    Implements IClassFixture(Of RegistrySnapshot), IDisposable

    ''' <summary>
    ''' xUnit builds a fresh instance for each test, so each test gets its own empty folder; the
    ''' trailing separator is kept because the move test compares data_dir with it exactly.
    ''' </summary>
    Private ReadOnly dataDir As String = NewFolder() & Path.DirectorySeparatorChar
    Private ReadOnly form As New Form1

    ''' <summary>
    ''' The order matters: drives first, then data_dir, then the indexer, because the indexer reads
    ''' data_dir only when it starts and writes its index file only into an empty folder.
    ''' </summary>
    Sub New(ByVal snapshot As RegistrySnapshot)
        UseDrives("c", "d")
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(GdsKey)
            key.SetValue("data_dir", dataDir)
        End Using
        StartHost()
        ' Waits for that index file, which the re-index tests later expect to see deleted or kept.
        WaitFor(Function() Directory.GetFiles(dataDir).Length > 0)
        form.listDrives.Items.AddRange(LoadDriveList())
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        ' Killing every indexer process leaves none running, so the single-process lookup in the
        ' command-line test finds exactly one.
        StopHost()
        form.Dispose()
    End Sub

    <Fact>
    Sub StatusLinkStopsTheIndexerThenStartsItAgain()
        ' The click may show a message box, which CountMessages closes so the call returns.
        CountMessages(Sub() Click(form.lblStartStop))
        Assert.False(IsGDSRunning())
        Assert.StartsWith("Google Desktop is not currently running", form.lblStatus.Text)
        Click(form.lblStartStop)
        Assert.True(IsGDSRunning())
        Assert.StartsWith("IMPORTANT: Google Desktop is currently running", form.lblStatus.Text)
    End Sub

    <Fact>
    Sub MovingTheIndexMovesItsFilesAndPointsDataDirThere()
        Dim newDir As String = NewFolder() & Path.DirectorySeparatorChar
        Dim files As String() = Directory.GetFiles(dataDir).Select(AddressOf Path.GetFileName).ToArray()
        form.MoveIndex(dataDir, newDir)
        Assert.Empty(Directory.GetFiles(dataDir))
        Assert.Equal(files, Directory.GetFiles(newDir).Select(AddressOf Path.GetFileName))
        Assert.Equal(newDir, ReadValue(GdsKey, "data_dir"))
        Assert.Equal(newDir, form.txtIndex.Text)

        ' A name that the target folder holds already stops the move, and the files go back.
        File.WriteAllText(newDir & "second.idx", "")
        Dim clashDir As String = NewFolder() & Path.DirectorySeparatorChar
        ' The clash name is whichever file GetFiles lists last in newDir.
        Dim clash As String = Path.GetFileName(Directory.GetFiles(newDir).Last())
        File.WriteAllText(clashDir & clash, "")
        Assert.ThrowsAny(Of IOException)(Sub() form.MoveIndex(newDir, clashDir))
        Assert.Equal({clash}, Directory.GetFiles(clashDir).Select(AddressOf Path.GetFileName))
        ' The files moved in plus second.idx are all still there after the failed move.
        Assert.Equal(files.Length + 1, Directory.GetFiles(newDir).Length)
        Assert.Equal(newDir, ReadValue(GdsKey, "data_dir"))
    End Sub

    <Fact>
    Sub CheckingADriveWritesTheCrawlerValues()
        form.listDrives.SetItemChecked(0, True)
        ' CRAWL_DIRS is read only after both the check and the selection, with drive C as the
        ' first item.
        form.listDrives.SelectedIndex = 0
        Assert.Equal("!C:" & vbTab, ReadValue(CrawlerKey, "CRAWL_DIRS"))
        Assert.Equal("*" & vbTab & "|", ReadValue(CrawlerKey, "CQF_FILE"))
        Assert.Equal("", ReadValue(CrawlerKey, "CRAWL_FILE"))
        ' The space bar checks the selected drive without a change of selection.
        form.listDrives.SelectedIndex = 1
        PressSpace(form.listDrives)
        Assert.Equal("!C:" & vbTab & "!D:" & vbTab, ReadValue(CrawlerKey, "CRAWL_DIRS"))
    End Sub

    <Fact>
    Sub ReIndexWithCheckedDrivesRewritesTheCrawlListAndDeletesTheIndex()
        form.listDrives.SetItemChecked(1, True)
        Click(form.lblReIndex)
        Assert.Equal("!D:" & vbTab, ReadValue(CrawlerKey, "CRAWL_DIRS"))
        Assert.Empty(Directory.GetFiles(dataDir))
    End Sub

    <Fact>
    Sub ReIndexWithNothingCheckedAsksForDrivesAndKeepsTheIndex()
        ' With no drive checked, exactly one message box appears.
        Assert.Equal(1, CountMessages(Sub() Click(form.lblReIndex)))
        Assert.NotEmpty(Directory.GetFiles(dataDir))
    End Sub

    ''' <summary>
    ''' With "complete" the old index file is gone after the restart; without it the file is kept.
    ''' </summary>
    <Theory>
    <InlineData("c d complete", False)>
    <InlineData("c d", True)>
    Sub CommandLineRestartsTheIndexerWithTheGivenDrives(ByVal command As String, ByVal indexKept As Boolean)
        Dim oldIndex As String = Path.Combine(dataDir, "old.idx")
        File.WriteAllText(oldIndex, "")
        ' Single fails unless exactly one indexer runs, and its Id tells the restarted process
        ' apart.
        Dim before As Integer = Process.GetProcessesByName("GoogleDesktop").Single().Id
        CommandLaunch(command)
        ' WaitFor gives up after ten seconds without failing, so the assertions after it decide.
        WaitFor(AddressOf IsGDSRunning)
        Assert.NotEqual(before, Process.GetProcessesByName("GoogleDesktop").Single().Id)
        Assert.Equal("!C:" & vbTab & "!D:" & vbTab, ReadValue(CrawlerKey, "CRAWL_DIRS"))
        Assert.Equal(indexKept, File.Exists(oldIndex))
    End Sub
End Class
