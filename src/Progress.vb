''' <summary>
''' Progress dialog whose Cancel button only sets the public CancelClicked flag, so the running work
''' must poll it to stop.
''' </summary>
Public Class Progress

    Public CancelClicked As Boolean = False

    Private Sub Progress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        CancelClicked = True
    End Sub
End Class
