''' <summary>
''' Windows form for keeping a list of categories. It loads them from the ApplicationData data set
''' and lets the user add, rename and delete them, setting CategoryChanged for the caller whenever
''' one of those paths completes. Each list item holds the category name as its text and its id in
''' subitem 1. Typing in TxtName switches the form into edit mode, which locks the list and the Add
''' and Close buttons until Save or Cancel. mbChangeFromCode is raised around every assignment to
''' TxtName made by code so those changes do not trigger edit mode, and mbAddNew tells Save whether
''' to add a new category or rename the focused one.
''' </summary>
Public Class Categories
    Public CategoryData As ApplicationData = New ApplicationData
    Public CategoryChanged As Boolean
    Private mbAddNew As Boolean
    Private mbChangeFromCode As Boolean

    Private Sub Categories_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateCategory()
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        mbAddNew = True
        EnableEdit(True)
        ' Edit mode is already on, so the flag stops the clearing from calling EnableEdit again
        ' through TextChanged.
        mbChangeFromCode = True
        TxtName.Text = String.Empty
        mbChangeFromCode = False
        TxtName.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim CategoryId As Integer = -1
        Dim bFound As Boolean

        If TxtName.Text.Trim = String.Empty Then
            Common.MsgBox("Please enter a name for new category!", False)
            TxtName.Focus()
            Exit Sub
        End If

        bFound = False
        For Each Item As ListViewItem In ListCategories.Items
            ' In add mode, trimmed names are compared. When renaming, the item being edited is
            ' matched by its id and skipped, so renaming "Food" to "Food" passes while renaming it
            ' to an existing "Travel" is rejected.
            If mbAddNew And Item.Text.Trim = TxtName.Text.Trim Then
                bFound = True
                Exit For
            ElseIf Not mbAddNew And Not IsNothing(ListCategories.FocusedItem) Then
                If Item.Text = TxtName.Text And Not Item.SubItems(1).Text = _
                        ListCategories.FocusedItem.SubItems(1).Text Then
                    bFound = True
                    Exit For
                End If
            End If
        Next
        If bFound Then
            Common.MsgBox("Category name already exists!", False)
            TxtName.Focus()
            Exit Sub
        End If

        If mbAddNew Then
            ' AddCategory returns the new id, and only a positive value counts as success.
            CategoryId = CategoryData.AddCategory(TxtName.Text, True)
            If CategoryId > 0 Then
                Dim Item As ListViewItem = New ListViewItem(TxtName.Text)

                Item.SubItems.Add(CategoryId.ToString)
                Me.ListCategories.Items.Add(Item)
                Me.ListCategories.EnsureVisible(Item.Index)
                ' The previous item is deselected first so the new item ends up as the only
                ' selected and focused entry, which rename and delete later read.
                If Not IsNothing(ListCategories.FocusedItem) Then ListCategories.FocusedItem.Selected = False
                Item.Selected = True
                Me.ListCategories.FocusedItem = Item
                EnableEdit(False)
                Me.ListCategories.Focus()
            Else
                ' The add failed: stay in add mode so the next Save adds again.
                Exit Sub
            End If
        Else
            ' The id comes from subitem 1. If no item has focus, CategoryId keeps its starting
            ' value of -1.
            If Not IsNothing(Me.ListCategories.FocusedItem) Then _
                CategoryId = Convert.ToInt32(Me.ListCategories.FocusedItem.SubItems(1).Text)
            If CategoryData.EditCategory(CategoryId, TxtName.Text, True) Then
                Me.ListCategories.FocusedItem.Text = TxtName.Text
            End If
            EnableEdit(False)
            Me.ListCategories.Focus()
        End If

        ' Reached after a successful add or after any rename attempt. It leaves add mode and marks
        ' the list as changed for the caller.
        mbAddNew = False
        CategoryChanged = True
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Dim CategoryId As Integer

        If IsNothing(Me.ListCategories.FocusedItem) Then Exit Sub

        If Common.MsgBox("Are you sure you want to delete the category '" & Me.ListCategories.FocusedItem.Text & "'?", _
            True, False) = DialogResult.No Then Exit Sub

        CategoryId = Convert.ToInt32(Me.ListCategories.FocusedItem.SubItems(1).Text)
        If CategoryData.DeleteCategory(CategoryId, True) Then
            Me.ListCategories.Items.Remove(Me.ListCategories.FocusedItem)
        End If
        ' Once the list is empty there is nothing left to delete, so the button is turned off.
        If Me.ListCategories.Items.Count <= 0 Then Me.CmdDelete.Enabled = False
        mbChangeFromCode = True
        TxtName.Text = String.Empty
        mbChangeFromCode = False
        CategoryChanged = True
    End Sub

    Private Sub PopulateCategory()
        Dim Item As ListViewItem
        Dim row As DataRow
        Dim ds As DataSet

        ds = CategoryData.DataSet
        If Not ds.Tables.Contains(Common.CatTable) Then Exit Sub
        ' Only rows with id above 0 are shown, sorted by name in ascending order.
        For Each row In ds.Tables(Common.CatTable).Select("id > 0", "Name Asc")
            Item = New ListViewItem(row("name").ToString)
            Item.SubItems.Add(row("id").ToString)
            Me.ListCategories.Items.Add(Item)
        Next
    End Sub

    Private Sub EnableEdit(ByVal bValue As Boolean)
        Me.LblTitle.Enabled = Not bValue
        Me.ListCategories.Enabled = Not bValue
        Me.CmdAdd.Enabled = Not bValue
        Me.CmdClose.Enabled = Not bValue
        Me.CmdSave.Enabled = bValue
        Me.CmdCancel.Enabled = bValue
        ' Delete is offered only outside edit mode and only while the list has at least one item.
        Me.CmdDelete.Enabled = Not bValue And Me.ListCategories.Items.Count > 0
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        EnableEdit(False)
        mbChangeFromCode = True
        ' Cancel restores the text: it is cleared after an aborted add, or reset to the focused
        ' item's name after an aborted rename.
        If mbAddNew Then
            TxtName.Text = String.Empty
        ElseIf Not IsNothing(Me.ListCategories.FocusedItem) Then
            TxtName.Text = Me.ListCategories.FocusedItem.Text
        End If
        mbChangeFromCode = False
        mbAddNew = False
    End Sub

    Private Sub ListCategories_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListCategories.DoubleClick
        If Not IsNothing(Me.ListCategories.FocusedItem) Then
            mbChangeFromCode = True
            TxtName.Text = Me.ListCategories.FocusedItem.Text
            mbChangeFromCode = False
            TxtName.Focus()
        End If
    End Sub

    Private Sub ListCategories_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListCategories.ItemSelectionChanged
        ' Deselection events are ignored, so the text box keeps the last selected name until
        ' another item is selected.
        If e.IsSelected Then
            mbChangeFromCode = True
            TxtName.Text = e.Item.Text
            mbChangeFromCode = False
            CmdDelete.Enabled = True
        End If
    End Sub

    Private Sub TxtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged
        ' Only typing by the user enters edit mode, because assignments made by code raise the
        ' flag first.
        If Not mbChangeFromCode Then EnableEdit(True)
    End Sub
End Class
