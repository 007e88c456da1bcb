' On OK, confirms before accepting a note with blank title and description, fills in a default
' category and importance when none is picked, then closes the dialog with a Yes result.
Option Strict Off
Option Explicit On

Public Class NoteEdit

    Public KeyValue As Integer

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' Both fields are compared after trimming; answering No keeps the dialog open with focus
        ' back on the title.
        If txtTitle.Text.Trim = String.Empty And txtDesc.Text.Trim = String.Empty AndAlso MsgBox("Both Title and Description are empty! Are you sure you want to create an empty note?", True) = DialogResult.No Then
            txtTitle.Focus()
            Exit Sub
        End If
        If CboCategory.SelectedIndex < 0 Then
            CboCategory.SelectedValue = -1
        End If
        If CboImportance.SelectedIndex < 0 Then
            ' The Low, Normal, High list is in Priority order.
            CboImportance.SelectedIndex = Common.Priority.Normal
        End If
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub NoteEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
End Class
