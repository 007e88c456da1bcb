''' <summary>
''' Fills the About window's caption and three labels on load from module values, joining the major
''' and minor version with a dot; its OK button closes it.
''' </summary>
Public Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "About " & AppName
        LblAppName.Text = AppName
        LblVersion.Text = "Version " & AppMajorVer & "." & AppMinorVer
        LblSupport.Text = "Support: " & SupportEmail
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' Shown modeless, so the button closes the window itself.
        Me.Close()
    End Sub
End Class
