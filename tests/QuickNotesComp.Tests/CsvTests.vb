''' <summary>
''' Covers CSV export and import from the main menu, answering the file dialogs with PickFile and
''' the result messages with OK. Export writes one quoted line per note, with the category name and
''' the importance text. Import turns those back into rows, so a round trip should reproduce the
''' notes.
''' </summary>
Public Class CsvTests

    <Fact>
    Public Sub Export_WritesEveryNoteAndRefusesAnExistingFile()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        Dim sCsv As String = Path.Combine(Computer, "notes.csv")
        Answer(PickFile(sCsv), Reply(DialogResult.OK))
        main.mnuExport.PerformClick()
        Assert.Equal("4 record(s) exported to '" & sCsv & "' successfully.", Said.Single)
        Dim lines() As String = File.ReadAllLines(sCsv)
        Assert.Equal(4, lines.Length)
        ' Fields come out in the order title, description, date, category name and importance
        ' text; importance 1 reads as Normal.
        Assert.Matches("^""Buy milk"",""Buy milk desc"",""[^""]+"",""Home"",""Normal""$", lines(0))
        ' The third line is Meeting, importance 0, so rows keep the file's order rather than a
        ' title sort.
        Assert.EndsWith("""Work"",""Low""", lines(2))

        ' Mono's save dialog asks first whether to replace the file.
        Answer(PickFile(sCsv), Reply(DialogResult.Yes), Reply(DialogResult.OK))
        main.mnuExport.PerformClick()
        Assert.Equal("File already exists! Please try with a different name!", Said.Last)
        Assert.Equal(lines, File.ReadAllLines(sCsv))
        Finish(main)
    End Sub

    <Fact>
    Public Sub Import_ReadsRecordsOverSeveralLinesCategoriesByNameAndPriorityText()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        Dim sCsv As String = Path.Combine(Computer, "in.csv")
        File.WriteAllText(sCsv, """Shopping"",""eggs" & vbLf & "bread"",""2026-12-09 08:00:00"",""Home"",""High""" & vbLf &
                                """Stray"",""x"",""2026-12-09 08:00:00"",""Nowhere"",""low""" & vbLf)
        Answer(PickFile(sCsv), Reply(DialogResult.OK))
        main.mnuImport.PerformClick()
        Assert.Equal("2 record(s) imported successfully!", Said.Single)
        Dim shopping As ListViewItem = main.lvwNotes.FindItemWithText("Shopping")
        ' The line feed inside the quoted description comes back as CR LF, and High gives
        ' importance 2 and image index 2.
        Assert.Equal({"eggs" & vbCrLf & "bread", "2"}, {shopping.SubItems(3).Text, shopping.ImageIndex.ToString})
        Assert.Equal({1, 2}, {SavedNote("Shopping")("category"), SavedNote("Shopping")("importance")})
        ' An unknown category name gives -1, and lowercase low still matches, giving 0.
        Assert.Equal({-1, 0}, {SavedNote("Stray")("category"), SavedNote("Stray")("importance")})
        Assert.Equal(6, main.lvwNotes.Items.Count)
        Finish(main)
    End Sub

    <Fact>
    Public Sub ExportThenImport_GivesBackTheSameNotes()
        ' The comma in the first title must survive the quoting.
        NewPhone(Note(1, "Buy milk, eggs", 1) & Note(2, "Call plumber", 1, 2) & Note(3, "Meeting", 2, 0) & Cat(1, "Home") & Cat(2, "Work"))
        Dim main As MainForm = Start()
        Dim sCsv As String = Path.Combine(Computer, "notes.csv")
        Answer(PickFile(sCsv), Reply(DialogResult.OK), PickFile(sCsv), Reply(DialogResult.OK))
        main.mnuExport.PerformClick()
        main.mnuImport.PerformClick()
        Dim notes = New ApplicationData(LocalFile).DataSet.Tables(Common.TableName).Rows.Cast(Of DataRow).
            Select(Function(r) String.Join("|", r("title"), r("desc"), r("datetime"), r("category"), r("importance"))).ToList
        Assert.Equal(6, notes.Count)
        ' The imported copies, appended after the originals, match them field by field.
        Assert.Equal(notes.Take(3), notes.Skip(3))
        Finish(main)
    End Sub
End Class
