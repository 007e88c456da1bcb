''' <summary>
''' Drives ApplicationData straight against the scratch phone's notes file, with no main window.
''' Each test builds a fresh phone from Harness rows and calls Listen so that any message box the
''' data layer opens gets answered. It then reopens the file through a new ApplicationData to see
''' what was actually written.
''' </summary>
Public Class ApplicationDataTests

    <Fact>
    Public Sub Notes_AddEditChangeCategoryDeleteAndSaveReadBack()
        NewPhone(Sample)
        Listen()
        Dim data As New ApplicationData(PhoneFile)
        Dim note As New Common.NotesRecord(0, "New", "Text", 2, #12/9/2026#, 2)
        ' The sample holds keys 1 to 4, so a note passed in with id 0 gets key 5, and Add writes
        ' that key back into the record.
        Assert.Equal(5, data.Add(note, False))
        Assert.Equal(5, note.Id)
        Assert.Equal(5, data.GetCount)
        Assert.True(data.Edit(New Common.NotesRecord(5, "Renamed", "Other", 2, #12/10/2026#, 0), False))
        Assert.Equal("Renamed", data.GetNoteRecord(5).Title)
        Assert.Null(data.GetNoteRecord(99))
        Assert.True(data.ChangeCategory(5, 1, False))
        Assert.Equal(1, data.GetRow(Common.TableName, 5)("category"))
        Assert.Equal("Work", data.GetRow(Common.CatTable, 2)("name"))
        Assert.True(data.Delete("1", True))
        Assert.False(data.Delete("99", False))
        ' Of all the calls above, only one opened a message box.
        Assert.Single(Said)

        Dim reread As New ApplicationData(PhoneFile)
        Assert.Equal(4, reread.GetCount)
        Assert.Null(reread.GetRow(1))
        Assert.Equal("Renamed", reread.GetNoteRecord(5).Title)
        Assert.True(reread.ClearAll(Common.TableName))
        Assert.Equal(0, New ApplicationData(PhoneFile).GetCount)
    End Sub

    <Fact>
    Public Sub Categories_AddRenameAndDeleteMakesItsNotesUndefined()
        NewPhone(Sample)
        Listen()
        Dim data As New ApplicationData(PhoneFile)
        Assert.Equal(3, data.AddCategory("Garden", False))
        Assert.True(data.EditCategory(3, "Yard", False))
        Assert.Equal("Yard", data.GetRow(Common.CatTable, 3)("name"))
        Assert.True(data.DeleteCategory(1, False))
        Assert.Null(data.GetRow(Common.CatTable, 1))
        ' Notes 1 and 2 were in category 1, so deleting it leaves both at -1.
        Assert.Equal({-1, -1}, {data.GetRow(1)("category"), data.GetRow(2)("category")})
    End Sub

    <Fact>
    Public Sub Load_AMissingFileGivesEmptyTablesAnUnreadableOneAnError()
        NewPhone("")
        Listen()
        Assert.Equal(0, New ApplicationData(PhoneFile & ".none").GetCount)
        File.WriteAllText(PhoneFile, "<MyNotes><ApplicationData>")
        Assert.Throws(Of Exception)(Function() New ApplicationData(PhoneFile))
    End Sub
End Class
