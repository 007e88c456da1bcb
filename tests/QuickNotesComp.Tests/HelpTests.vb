''' <summary>
''' Checks the Help menu's two entries: Contents hands the help page to the system's opener, and
''' About shows the program's name, version and support line.
''' </summary>
Public Class HelpTests

    <Fact>
    Public Sub HelpContents_HandsTheHelpPageToTheSystemsOpener()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        ' An opener of our own, first on PATH, notes the file it is handed.
        Dim sOpener As String = Path.Combine(Computer, "xdg-open")
        ' The script writes its first argument to a text file beside it, which the test then waits
        ' for.
        File.WriteAllText(sOpener, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & sOpener & ".txt""" & vbLf)
        Process.Start("chmod", "+x """ & sOpener & """").WaitForExit()
        Dim sPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Computer & ":" & sPath)
        ' File.Exists below resolves a relative handed path against this folder, where the built
        ' program sits.
        Environment.CurrentDirectory = Path.GetDirectoryName(GetType(MainForm).Assembly.Location)
        main.mnuContents.PerformClick()
        WaitFor(Function() File.Exists(sOpener & ".txt"))
        Environment.SetEnvironmentVariable("PATH", sPath)
        Dim sHanded As String = File.ReadAllText(sOpener & ".txt").Trim
        Assert.Equal("help_qnotecompanion.html", Path.GetFileName(sHanded))
        Assert.True(File.Exists(sHanded))
        Finish(main)
    End Sub

    <Fact>
    Public Sub About_ShowsTheNameVersionAndSupportAddress()
        NewPhone(Sample)
        Dim main As MainForm = Start()
        main.mnuAbout.PerformClick()
        Dim about As AboutBox = Application.OpenForms.OfType(Of AboutBox).Single
        Assert.Equal({"QuickNotes Companion", "Version 1.0", "Support: support@mail.example"}, {about.LblAppName.Text, about.LblVersion.Text, about.LblSupport.Text})
        about.CmdOk.PerformClick()
        ' A modeless form closed with Close is disposed, so the click alone must have closed it.
        Assert.True(about.IsDisposed)
        Finish(main)
    End Sub
End Class
