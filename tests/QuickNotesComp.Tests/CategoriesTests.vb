''' <summary>
''' Runs the category manager through the main window's browse button. The dialog's button clicks
''' and the answers to its message boxes go through the Harness queue, and the test then checks the
''' main combo and the saved local file.
''' </summary>
Public Class CategoriesTests

    <Fact>
    Public Sub Categories_AddRenameDeleteRefuseEmptyOrTakenNamesAndRebuildTheCombo()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        main.CboCategory.SelectedIndex = 1
        Answer(Sub(f)
                   Dim cats As Categories = f
                   Dim choose = Sub(sName As String)
                                    Dim item = cats.ListCategories.FindItemWithText(sName)
                                    item.Focused = True
                                    item.Selected = True
                                End Sub
                   cats.CmdAdd.PerformClick()
                   cats.CmdSave.PerformClick()
                   cats.TxtName.Text = "Work"
                   cats.CmdSave.PerformClick()
                   cats.TxtName.Text = "Garden"
                   cats.CmdSave.PerformClick()
                   choose("Home")
                   cats.TxtName.Text = "House"
                   cats.CmdSave.PerformClick()
                   choose("Work")
                   cats.CmdDelete.PerformClick()
                   cats.CmdClose.PerformClick()
               End Sub, Reply(DialogResult.OK), Reply(DialogResult.OK), Reply(DialogResult.Yes))
        main.CmdBrowse.PerformClick()
        Assert.Equal({"Please enter a name for new category!", "Category name already exists!", "Are you sure you want to delete the category 'Work'?"}, Said)
        ' The rebuilt combo lists categories by name, so Garden, the new id 3, comes before House,
        ' id 1.
        Assert.Equal({"All", "Garden", "House", "Undefined"}, main.CboCategory.Items.Cast(Of Object).Select(Function(i) i.ToString))
        ' The filter stays on id 1 under its new name.
        Assert.Equal("House", main.CboCategory.Text)
        ' Meeting was in the deleted Work, so it is now -1.
        Assert.Equal(-1, SavedNote("Meeting")("category"))
        Finish(main)
    End Sub

    <Fact>
    Public Sub Categories_AFailedAddStaysAnAddAndRenamesNothing()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        Answer(Sub(f)
                   Dim cats As Categories = f
                   ' A new row gets no id, so the data layer answers -1.
                   cats.CategoryData.DataSet.Tables(Common.CatTable).Columns("id").AutoIncrement = False
                   Dim item = cats.ListCategories.FindItemWithText("Home")
                   item.Focused = True
                   item.Selected = True
                   cats.CmdAdd.PerformClick()
                   cats.TxtName.Text = "Garden"
                   cats.CmdSave.PerformClick()
                   ' The second save must still try an add; had the failed add switched to editing
                   ' the selected Home, it would rename Home, which the file check below rules
                   ' out.
                   cats.CmdSave.PerformClick()
                   cats.CmdCancel.PerformClick()
                   cats.CmdClose.PerformClick()
               End Sub, Reply(DialogResult.OK), Reply(DialogResult.OK))
        main.CmdBrowse.PerformClick()
        Assert.Equal(2, Said.Count)
        Assert.Equal("Home", New ApplicationData(LocalFile).GetRow(Common.CatTable, 1)("name"))
        Finish(main)
    End Sub
End Class
