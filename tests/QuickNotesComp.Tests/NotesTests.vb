''' <summary>
''' Covers the note list in the main window: filtering by the category combo, sorting by column, and
''' the add, edit, duplicate, delete and change-category commands. Each change is checked both in
''' the list and, through SavedNote, in the local file.
''' </summary>
Public Class NotesTests

    <Fact>
    Public Sub Filter_AllACategoryOrUndefined()
        ' The replace slips category -2, an id that no Categories row has, into note 5.
        NewPhone(Sample() & Note(5, "Old category", 0).Replace("<importance>", "<category>-2</category><importance>"))
        Dim main As MainForm = Start()
        ' With All selected the list starts in title order, so Loose end, key 4, comes before
        ' Meeting, key 3.
        Assert.Equal({"Buy milk", "Call plumber", "Loose end", "Meeting", "Old category"}, Titles(main))
        main.CboCategory.SelectedIndex = 1
        Assert.Equal({"Buy milk", "Call plumber"}, Titles(main))
        ' Index 3 is Undefined, which takes both the note without a category and the one whose
        ' category is gone.
        main.CboCategory.SelectedIndex = 3
        Assert.Equal({"Loose end", "Old category"}, Titles(main))
        Finish(main)
    End Sub

    <Fact>
    Public Sub Sort_ByTheClickedColumnNumbersAsNumbersAndTheSameColumnFlips()
        NewPhone(Note(2, "b", 1) & Note(10, "a", 1) & Note(3, "c", 1) & Cat(1, "Home"))
        Dim main As MainForm = Start()
        ' Keys 2, 10 and 3 also give days 3, 11 and 4, so ascending numbers put b, c, a; compared
        ' as text, 10 or 11 would sort first.
        Raise(main.lvwNotes, "OnColumnClick", New ColumnClickEventArgs(1))
        Assert.Equal({"b", "c", "a"}, Titles(main))
        ' A second click on the same column flips to descending.
        Raise(main.lvwNotes, "OnColumnClick", New ColumnClickEventArgs(1))
        Assert.Equal({"a", "c", "b"}, Titles(main))
        ' A different column starts ascending again.
        Raise(main.lvwNotes, "OnColumnClick", New ColumnClickEventArgs(0))
        Assert.Equal({"a", "b", "c"}, Titles(main))
        Finish(main)
    End Sub

    <Fact>
    Public Sub Add_SavesTheNoteAtOnceAndShowsItSelected()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        Answer(Sub(f)
                   Dim edit As NoteEdit = f
                   edit.txtTitle.Text = "Dentist"
                   edit.txtDesc.Text = "Tuesday"
                   edit.CboCategory.SelectedIndex = 1
                   ' Index 1 of the dialog's category list saves category 2, and importance index
                   ' 2 is saved as 2 and picks image 2.
                   edit.CboImportance.SelectedIndex = 2
                   edit.CmdOk.PerformClick()
               End Sub)
        main.mnuAdd.PerformClick()
        Dim row As ListViewItem = main.lvwNotes.SelectedItems.Cast(Of ListViewItem).Single
        Assert.Equal({"Dentist", "2"}, {row.Text, row.ImageIndex.ToString})
        Dim saved As DataRow = SavedNote("Dentist")
        Assert.Equal({"Tuesday", "2", "2"}, {saved("desc"), saved("category").ToString, saved("importance").ToString})
        Finish(main)
    End Sub

    <Fact>
    Public Sub Add_WithBothFieldsEmpty_AsksAndNoKeepsTheDialogOpen()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        Dim bStillOpen As Boolean
        Answer(Sub(f)
                   CType(f, NoteEdit).CmdOk.PerformClick()
                   ' Answering No to the empty-fields question leaves DialogResult at None, so the
                   ' dialog is still open and the test cancels it itself.
                   bStillOpen = f.DialogResult = DialogResult.None
                   f.DialogResult = DialogResult.Cancel
               End Sub, Reply(DialogResult.No))
        main.tsBtnAdd.PerformClick()
        Assert.StartsWith("Both Title and Description are empty!", Said.Single)
        Assert.True(bStillOpen)
        Assert.Equal(4, main.lvwNotes.Items.Count)
        Finish(main)
    End Sub

    <Fact>
    Public Sub Edit_OpensFilledSavesAndUpdatesTheRowOrDropsItFromAFilteredView()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        Dim shown As String = Nothing
        Pick(main, "Buy milk")
        Answer(Sub(f)
                   Dim edit As NoteEdit = f
                   shown = String.Join("|", edit.Text, edit.txtTitle.Text, edit.txtDesc.Text, edit.CboCategory.Text, edit.CboImportance.Text)
                   edit.txtTitle.Text = "Buy oat milk"
                   edit.CmdOk.PerformClick()
               End Sub)
        main.mnuEdit.PerformClick()
        ' The dialog opens titled Edit and filled from the picked note, with category and
        ' importance shown as text.
        Assert.Equal("Edit|Buy milk|Buy milk desc|Home|Normal", shown)
        Assert.Equal({"Buy oat milk", "Call plumber", "Loose end", "Meeting"}, Titles(main))
        Assert.NotNull(SavedNote("Buy oat milk"))

        main.CboCategory.SelectedIndex = 1
        Pick(main, "Buy oat milk")
        Answer(Sub(f)
                   CType(f, NoteEdit).CboCategory.SelectedIndex = 1
                   CType(f, NoteEdit).CmdOk.PerformClick()
               End Sub)
        Raise(main.lvwNotes, "OnDoubleClick", EventArgs.Empty)
        ' Moving the note to Work drops it from the Home view at once.
        Assert.Equal({"Call plumber"}, Titles(main))
        Assert.Equal(2, SavedNote("Buy oat milk")("category"))
        Finish(main)
    End Sub

    <Fact>
    Public Sub Duplicate_OpensAsAddFilledFromTheNoteAndSavesANewNote()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        Dim shown As String = Nothing
        Pick(main, "Meeting")
        Answer(Sub(f)
                   shown = f.Text & "|" & CType(f, NoteEdit).txtTitle.Text
                   CType(f, NoteEdit).CmdOk.PerformClick()
               End Sub)
        main.cMnuDuplicate.PerformClick()
        Assert.Equal("Add|Meeting", shown)
        Dim saved = New ApplicationData(LocalFile).DataSet.Tables(Common.TableName).Select("title='Meeting'")
        ' The copy is a new note with key 5, while the original keeps key 3.
        Assert.Equal({3, 5}, saved.Select(Function(r) CInt(r("key"))))
        Finish(main)
    End Sub

    <Fact>
    Public Sub Delete_AsksAndDeletesEverySelectedNote()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        ' With nothing selected, the program refuses before asking.
        main.cMnuDelete.PerformClick()
        Assert.Equal({"Select an item to delete!"}, Said)
        Pick(main, "Buy milk", "Meeting")
        Answer(Reply(DialogResult.Yes))
        main.tsBtnDelete.PerformClick()
        Assert.Equal("The selected notes will be deleted! Are you sure?", Said.Last)
        Assert.Equal({"Call plumber", "Loose end"}, Titles(main))
        ' The local file keeps only the two untouched notes.
        Assert.Equal(2, New ApplicationData(LocalFile).GetCount)
        Finish(main)
    End Sub

    <Fact>
    Public Sub Delete_WithNoNotes_SaysNothingToDelete()
        NewPhone(Cat(1, "Home"))
        Dim main As MainForm = Start()
        ' With an empty list, this message comes instead of the selection one.
        main.cMnuDelete.PerformClick()
        Assert.Equal({"Nothing to delete!"}, Said)
        Finish(main)
    End Sub

    <Fact>
    Public Sub ChangeCategory_MovesTheSelectedNotesOutOfTheFilteredViewAndCancelChangesNothing()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        main.CboCategory.SelectedIndex = 1
        Pick(main, "Buy milk", "Call plumber")
        Answer(Reply(DialogResult.Cancel))
        ' Cancel leaves both notes in the Home view.
        main.cMnuChangeCategory.PerformClick()
        Assert.Equal(2, main.lvwNotes.Items.Count)

        Dim iPreset As Integer
        Answer(Sub(f)
                   Dim sel As SelectCategory = f
                   iPreset = sel.SelectedCategory
                   sel.SelectedCategory = 2
                   sel.CmdOk.PerformClick()
               End Sub)
        main.cMnuChangeCategory.PerformClick()
        ' The dialog opens preset to the filtered category, id 1.
        Assert.Equal(1, iPreset)
        Assert.Empty(Titles(main))
        Assert.Equal({2, 2}, {SavedNote("Buy milk")("category"), SavedNote("Call plumber")("category")})
        Finish(main)
    End Sub
End Class
