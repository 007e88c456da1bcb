''' <summary>
''' Checks that starting the app against a phone holding two notes shows a connected message, lists
''' both titles and writes the local file.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_ConnectsToThePhoneAndListsItsNotes()
        NewPhone(Note(1, "Buy milk", 1) & Note(2, "Call plumber", 1) & Cat(1, "Home"))
        Dim main As MainForm = Start()
        Assert.Empty(Said)
        Assert.Equal("Connected to TestPhone", main.LblMessage.Text)
        ' Assert.Equal compares sequences in order, so the list must show the notes in the order
        ' they were given.
        Assert.Equal({"Buy milk", "Call plumber"}, main.lvwNotes.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Assert.True(File.Exists(LocalFile))
        Finish(main)
    End Sub
End Class
