''' <summary>
''' Starts the main window as the program does, against a scratch phone (a folder that the
''' stand-in connection library plays as the device), and answers the windows it opens.
''' </summary>
Module Harness
    'Texts of the message boxes shown since the last Start, in order
    Public Said As New List(Of String)
    'The scratch phone folder and the scratch program folder (AppPath)
    Public Phone, Computer As String

    Private mAnswers As New Queue(Of Action(Of Form))
    Private mHandled As New HashSet(Of Form)
    Private WithEvents mTimer As Timer

    Public Function Note(ByVal iKey As Integer, ByVal sTitle As String, ByVal iCategory As Integer, Optional ByVal iImportance As Integer = 1) As String
        ' Category 0 leaves the note without one.
        Return "<ApplicationData><key>" & iKey & "</key><title>" & sTitle & "</title><desc>" & sTitle & " desc</desc>" &
            "<datetime>2026-12-" & Format(iKey Mod 28 + 1, "00") & "T10:00:00+00:00</datetime>" &
            IIf(iCategory = 0, "", "<category>" & iCategory & "</category>") & "<importance>" & iImportance & "</importance></ApplicationData>"
    End Function

    Public Function Cat(ByVal iId As Integer, ByVal sName As String) As String
        Return "<Categories><id>" & iId & "</id><name>" & sName & "</name></Categories>"
    End Function

    'Two notes in Home, one in Work and one without a category
    Public Function Sample() As String
        Return Note(1, "Buy milk", 1) & Note(2, "Call plumber", 1, 2) & Note(3, "Meeting", 2, 0) & Note(4, "Loose end", 0) &
            Cat(1, "Home") & Cat(2, "Work")
    End Function

    Public Function RegKey() As String
        Return Path.Combine(Phone, "HKEY_CURRENT_USER", Common.DevRegSettingsPath.Replace("\", "/"))
    End Function

    ''' <summary>
    ''' A new phone named TestPhone holding the notes at \My Documents\MyNotes.xml, and a new
    ''' empty program folder.
    ''' </summary>
    Public Sub NewPhone(ByVal sRows As String, Optional ByVal bDataFilePath As Boolean = True)
        mAnswers.Clear()
        Dim sRoot As String = Path.Combine(Path.GetTempPath(), "qnc-tests", Guid.NewGuid.ToString("N"))
        Phone = Path.Combine(sRoot, "phone")
        Computer = Path.Combine(sRoot, "computer")
        Directory.CreateDirectory(Computer)
        Directory.CreateDirectory(Path.Combine(Phone, "HKEY_LOCAL_MACHINE", "Ident"))
        Directory.CreateDirectory(Path.Combine(Phone, "My Documents"))
        Directory.CreateDirectory(RegKey)
        File.WriteAllText(Path.Combine(Phone, "HKEY_LOCAL_MACHINE", "Ident", "Name"), "TestPhone")
        If bDataFilePath Then File.WriteAllText(Path.Combine(RegKey, "DataFilePath"), "\My Documents\MyNotes.xml")
        File.WriteAllText(PhoneFile, Notes(sRows))
    End Sub

    Public Function Notes(ByVal sRows As String) As String
        Return "<?xml version=""1.0"" standalone=""yes""?><MyNotes>" & sRows & "</MyNotes>"
    End Function

    Public Function PhoneFile() As String
        Return Path.Combine(Phone, "My Documents", "MyNotes.xml")
    End Function

    'The note of that title as the local file holds it now
    Public Function SavedNote(ByVal sTitle As String) As DataRow
        Return New ApplicationData(LocalFile).DataSet.Tables(Common.TableName).Select("title='" & sTitle & "'").SingleOrDefault
    End Function

    Public Function Titles(ByVal main As MainForm) As String()
        Return main.lvwNotes.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
    End Function

    'Selects the rows of these titles, as a click and ctrl-clicks do
    Public Sub Pick(ByVal main As MainForm, ByVal ParamArray titles() As String)
        For Each item As ListViewItem In main.lvwNotes.Items
            If titles.Contains(item.Text) Then item.Focused = True
            item.Selected = titles.Contains(item.Text)
        Next
    End Sub

    'Raises a control's event as the user's click would, such as OnColumnClick or OnDoubleClick
    Public Sub Raise(ByVal ctl As Control, ByVal sOn As String, ByVal e As EventArgs)
        ctl.GetType.GetMethod(sOn, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    Public Function LocalFile() As String
        Return Path.Combine(Computer, "TestPhone_MyNotes.xml")
    End Function

    'The next modal windows are answered in this order; any further one gets Cancel
    Public Sub Answer(ByVal ParamArray answers() As Action(Of Form))
        For Each a In answers
            mAnswers.Enqueue(a)
        Next
    End Sub

    Public Function Reply(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    'Answers Mono's open or save file dialog with this file
    Public Function PickFile(ByVal sFile As String) As Action(Of Form)
        Return Sub(f)
                   Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                   Dim dialog = f.GetType.GetField("owner", flags).GetValue(f)
                   CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = sFile
                   CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button).PerformClick()
               End Sub
    End Function

    'Starts answering windows: the program's own code can open message boxes without a main window
    Public Sub Listen()
        Common.xsdApplicationData = Path.Combine(Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "MyNotes.xsd")
        Said.Clear()
        mHandled.Clear()
        If mTimer IsNot Nothing Then mTimer.Dispose()
        mTimer = New Timer With {.Interval = 50, .Enabled = True}
        ' A test that failed halfway left its window open.
        For Each main In Application.OpenForms.OfType(Of MainForm).ToList
            main.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Makes and shows the main window as My.Application does, with the phone plugged in, and
    ''' waits until it has connected.
    ''' </summary>
    Public Function Start() As MainForm
        Listen()
        Common.AppPath = Computer
        Environment.SetEnvironmentVariable("RAPI_DEVICE", Phone)
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim main As New MainForm
        main.Show()
        WaitFor(Function() main.LblMessage.Text.StartsWith("Connected"))
        Return main
    End Function

    Public Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(15)
        Do Until done() OrElse Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Assert.True(done(), "timed out")
    End Sub

    ''' <summary>
    ''' Closes the main window. Its FormClosed calls Application.Exit, after which Mono returns
    ''' the next modal loop at once: one empty dialog, which the timer cancels otherwise, takes that.
    ''' </summary>
    Public Sub Finish(ByVal main As MainForm)
        If main.Visible Then main.Close()
        Using f As New Form
            f.ShowDialog()
        End Using
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.Modal AndAlso f.Visible AndAlso mHandled.Add(f) Then
                Dim text = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If text IsNot Nothing Then Said.Add(text.GetValue(f))
                ' Answered after this tick, so that a window the answer opens is seen too.
                f.BeginInvoke(If(mAnswers.Count > 0, mAnswers.Dequeue(), Reply(DialogResult.Cancel)), f)
            End If
        Next
    End Sub
End Module
