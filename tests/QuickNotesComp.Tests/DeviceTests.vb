''' <summary>
''' Covers the connection life cycle against the folder that plays the phone: the checks on connect,
''' saving back, the two ways out, and pulling the phone out and plugging it back in. The FileLock
''' value under the phone's settings key records who holds the file. The local copy, named after the
''' device, sits in the program folder.
''' </summary>
Public Class DeviceTests

    <Fact>
    Public Sub Connect_WhenThePhoneHasTheFileOpen_WarnsAndStillLoads()
        NewPhone(Sample)
        ' A lock held by the phone only warns; the desktop takes it over by writing its own value.
        File.WriteAllText(Path.Combine(RegKey, "FileLock"), "device")
        Dim main As MainForm = Start()
        Assert.StartsWith("QuickNotes is open in your device [TestPhone]!", Said.Single)
        Assert.Equal(4, main.lvwNotes.Items.Count)
        Assert.Equal({"All", "Home", "Work", "Undefined"}, main.CboCategory.Items.Cast(Of Object).Select(Function(i) i.ToString))
        Assert.Equal("desktop", File.ReadAllText(Path.Combine(RegKey, "FileLock")))
        Assert.False(main.tsBtnConnect.Enabled)
        Assert.True(main.tsBtnSave.Enabled)
        Finish(main)
    End Sub

    <Fact>
    Public Sub Connect_WithoutDataFilePath_SaysSoAndStaysDisabled()
        ' Without the DataFilePath value the program cannot find the notes, so the list and the
        ' menu stay disabled.
        NewPhone(Sample, False)
        Dim main As MainForm = Start()
        Assert.StartsWith("Can't find QuickNotes data file in your device [TestPhone]!", Said.Single)
        Assert.False(main.lvwNotes.Enabled)
        Assert.False(main.QuickNotesToolStripMenuItem.Enabled)
        Finish(main)
    End Sub

    <Theory, InlineData(True), InlineData(False)>
    Public Sub Connect_WithALocalFileLeftOver_YesKeepsItNoCopiesThePhonesFile(ByVal bYes As Boolean)
        NewPhone(Sample)
        File.WriteAllText(LocalFile, Notes(Note(9, "Left here", 0)))
        ' A leftover local copy brings a question: Yes loads its single note, while No replaces it
        ' with the phone's four.
        Answer(Reply(If(bYes, DialogResult.Yes, DialogResult.No)))
        Dim main As MainForm = Start()
        Assert.Contains("was not saved in to your device [TestPhone] last time!", Said.Single)
        Assert.Equal(If(bYes, 1, 4), main.lvwNotes.Items.Count)
        Finish(main)
    End Sub

    <Fact>
    Public Sub SaveToDeviceNow_BacksUpThePhonesFileAndCopiesTheLocalOne()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        File.AppendAllText(LocalFile, "<!-- changed here -->")
        main.tsBtnSave.PerformClick()
        Assert.Equal({"Data saved in to device!"}, Said)
        Assert.Equal(File.ReadAllText(LocalFile), File.ReadAllText(PhoneFile))
        ' The phone's previous file is kept as .bak before the copy, so the backup lacks the
        ' appended marker.
        Assert.DoesNotContain("changed here", File.ReadAllText(PhoneFile & ".bak"))

        ' Saving right after the folder vanishes must report the disconnection instead of copying.
        Directory.Move(Phone, Phone & "-gone")
        main.mnuSave.PerformClick()
        Assert.Contains("Your device was disconnected, can't save data to device now!", Said)
        Finish(main)
    End Sub

    <Fact>
    Public Sub Exit_PushesToThePhoneKeepsABackupAndRemovesTheLocalFile()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        main.mnuExit.PerformClick()
        Assert.False(main.Visible)
        Assert.True(File.Exists(PhoneFile & ".bak"))
        Assert.True(File.Exists(LocalFile & ".bak"))
        Assert.False(File.Exists(LocalFile))
        Assert.Equal("", File.ReadAllText(Path.Combine(RegKey, "FileLock")))
        Finish(main)
    End Sub

    <Fact>
    Public Sub Exit_WhenThePushFails_YesKeepsTheWindowOpen()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        Directory.Move(Phone, Phone & "-gone")
        WaitFor(Function() main.LblMessage.Text = "Not Connected")
        ' The second message, which reports the failed save, is answered Yes, and the window stays
        ' open.
        Answer(Reply(DialogResult.OK), Reply(DialogResult.Yes))
        main.mnuExit.PerformClick()
        Assert.StartsWith("Data couldn't be saved in to device!", Said.Last)
        Assert.True(main.Visible)
        Finish(main)
    End Sub

    <Fact>
    Public Sub ExitWithoutSaving_AsksThenKeepsTheLocalFileAndReleasesTheLock()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        Answer(Reply(DialogResult.Yes))
        main.mnuExitWithoutSave.PerformClick()
        Assert.Equal({"Are you sure you want to exit without saving the data in to your device?"}, Said)
        Assert.False(main.Visible)
        ' Leaving without saving makes no phone backup and keeps the local copy.
        Assert.False(File.Exists(PhoneFile & ".bak"))
        Assert.True(File.Exists(LocalFile))
        Assert.Equal("", File.ReadAllText(Path.Combine(RegKey, "FileLock")))
        Finish(main)
    End Sub

    <Fact>
    Public Sub PhonePulledOutAndPluggedIn_SavesWarnsAndReconnects()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        ' The local copy is deleted first, so the check below shows the disconnect handling
        ' writing it out again.
        File.Delete(LocalFile)
        Directory.Move(Phone, Phone & "-gone")
        WaitFor(Function() main.LblMessage.Text = "Not Connected")
        Assert.StartsWith("Your device [TestPhone] was disconnected from your computer!", Said.Single)
        Assert.True(File.Exists(LocalFile))
        ' It waits for the phone at once, as at the start.
        Assert.Equal("Connecting to device...", main.StatusLeft.Text)

        ' Restoring the folder raises the connected event again, without a new Start.
        Directory.Move(Phone & "-gone", Phone)
        WaitFor(Function() main.LblMessage.Text = "Connected to TestPhone")
        Assert.True(main.mnuSave.Enabled)
        Finish(main)
    End Sub
End Class
