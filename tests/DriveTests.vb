''' <summary>
''' Checks the drive list read from the Wine drive folders, and the CRAWL_DIRS text built from list
''' entries or Nothing.
''' </summary>
Public Class DriveTests
    <Fact>
    Sub DriveListShowsEachDrivePresentWithItsVolumeName()
        UseDrives("c", "d")
        Assert.Equal({"C: vol_c", "D: vol_d"}, LoadDriveList())
    End Sub

    <Fact>
    Sub FormatCrawlDirsKeepsTheDriveOfEachEntry()
        Assert.Equal("!C:" & vbTab & "!D:" & vbTab, FormatCrawlDirs({"C: vol_c", "D:"}))
        Assert.Equal("", FormatCrawlDirs(Nothing))
    End Sub
End Class
