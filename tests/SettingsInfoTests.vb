''' <summary>
''' Tests SettingsInfo against drives made by UseDrives, which each test sets before building one,
''' since a new SettingsInfo lists the present drives, as "C: vol_c", followed by the desktop and
''' personal folders. UpdateDrives must take both the items and the checks from a list even when a
''' listed drive is absent, so D stays, checked, while only C exists. CompareDrives, run twice after
''' drive E appears, must add E just once and keep C checked. A serialized file read back after the
''' drives change to D still yields the saved C entry and AcceptedWarning. A missing or malformed
''' file deserializes to Nothing, and the malformed one can then be overwritten with no message
''' shown.
''' </summary>
Public Class SettingsInfoTests
    <Fact>
    Sub NewSettingsListTheDrivesThenTheDesktopAndPersonalFolders()
        UseDrives("c", "d")
        Assert.Equal({"C: vol_c", "D: vol_d", Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), Environment.GetFolderPath(Environment.SpecialFolder.Personal)},
                     New SettingsInfo().Drives.Select(Function(d) d.Path))
    End Sub

    <Fact>
    Sub UpdateDrivesTakesTheItemsAndChecksOfTheList()
        UseDrives("c")
        Dim list As New CheckedListBox
        list.Items.AddRange({"C: vol_c", "D: vol_d"})
        list.SetItemChecked(1, True)
        Dim settings As New SettingsInfo
        settings.UpdateDrives(list)
        Assert.Equal({"C: vol_c", "D: vol_d"}, settings.Drives.Select(Function(d) d.Path))
        Assert.Equal({False, True}, settings.Drives.Select(Function(d) d.Checked))
    End Sub

    <Fact>
    Sub CompareDrivesAddsANewDriveOnceAndKeepsTheChecks()
        UseDrives("c")
        Dim settings As New SettingsInfo
        settings.Drives(0).Checked = True
        AddDrive("e")
        settings.CompareDrives()
        settings.CompareDrives()
        Assert.Single(settings.Drives, Function(d) d.Path = "E: vol_e")
        Assert.True(settings.Drives.Single(Function(d) d.Path = "C: vol_c").Checked)
    End Sub

    <Fact>
    Sub SerializeThenDeserializeGivesBackTheDrivesAndTheWarning()
        UseDrives("c")
        Dim file As String = Path.Combine(NewFolder(), "settings.xml")
        Dim settings As New SettingsInfo With {.AcceptedWarning = True}
        settings.Drives(0).Checked = True
        settings.Serialize(file)
        UseDrives("d")
        Dim read As SettingsInfo = SettingsInfo.Deserialize(file)
        Assert.True(read.AcceptedWarning)
        Assert.Equal(settings.Drives, read.Drives)
    End Sub

    <Fact>
    Sub DeserializeOfAMissingOrMalformedFileGivesNothing()
        Assert.Null(SettingsInfo.Deserialize(Path.Combine(NewFolder(), "missing.xml")))
        ' A malformed file is closed again, so the settings can still be saved to it.
        Dim file As String = Path.Combine(NewFolder(), "settings.xml")
        IO.File.WriteAllText(file, "not xml")
        Assert.Null(SettingsInfo.Deserialize(file))
        Assert.Equal(0, CountMessages(Sub() Call New SettingsInfo With {.AcceptedWarning = True}.Serialize(file)))
        Assert.True(SettingsInfo.Deserialize(file).AcceptedWarning)
    End Sub
End Class
