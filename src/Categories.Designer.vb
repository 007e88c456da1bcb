<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Categories
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.LblText = New System.Windows.Forms.Label()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.ListCategories = New System.Windows.Forms.ListView()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.Location = New System.Drawing.Point(307, 30)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(78, 22)
        Me.CmdAdd.TabIndex = 6
        Me.CmdAdd.Text = "&Add New"
        Me.CmdAdd.UseVisualStyleBackColor = True
        '
        'CmdClose
        '
        Me.CmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CmdClose.Location = New System.Drawing.Point(307, 232)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(78, 28)
        Me.CmdClose.TabIndex = 7
        Me.CmdClose.Text = "&Close"
        Me.CmdClose.UseVisualStyleBackColor = True
        '
        'TxtName
        '
        Me.TxtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtName.Location = New System.Drawing.Point(12, 30)
        Me.TxtName.Name = "TxtName"
        Me.TxtName.Size = New System.Drawing.Size(264, 20)
        Me.TxtName.TabIndex = 16
        '
        'LblText
        '
        Me.LblText.Location = New System.Drawing.Point(12, 9)
        Me.LblText.Name = "LblText"
        Me.LblText.Size = New System.Drawing.Size(85, 18)
        Me.LblText.TabIndex = 17
        Me.LblText.Text = "Category Name"
        '
        'LblTitle
        '
        Me.LblTitle.Location = New System.Drawing.Point(12, 62)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(133, 18)
        Me.LblTitle.TabIndex = 18
        Me.LblTitle.Text = "Available Categories:"
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.Enabled = False
        Me.CmdSave.Location = New System.Drawing.Point(307, 57)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(78, 22)
        Me.CmdSave.TabIndex = 20
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.Enabled = False
        Me.CmdDelete.Location = New System.Drawing.Point(307, 115)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(78, 22)
        Me.CmdDelete.TabIndex = 21
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.UseVisualStyleBackColor = True
        '
        'ListCategories
        '
        Me.ListCategories.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListCategories.HideSelection = False
        Me.ListCategories.Location = New System.Drawing.Point(12, 86)
        Me.ListCategories.MultiSelect = False
        Me.ListCategories.Name = "ListCategories"
        Me.ListCategories.Size = New System.Drawing.Size(263, 173)
        Me.ListCategories.TabIndex = 22
        Me.ListCategories.UseCompatibleStateImageBehavior = False
        Me.ListCategories.View = System.Windows.Forms.View.Details
        '
        'CmdCancel
        '
        Me.CmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCancel.Enabled = False
        Me.CmdCancel.Location = New System.Drawing.Point(307, 87)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(78, 22)
        Me.CmdCancel.TabIndex = 23
        Me.CmdCancel.Text = "Cance&l"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 200
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Id"
        Me.ColumnHeader2.Width = 0
        '
        'Categories
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CmdClose
        Me.ClientSize = New System.Drawing.Size(397, 273)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.ListCategories)
        Me.Controls.Add(Me.CmdDelete)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.LblTitle)
        Me.Controls.Add(Me.TxtName)
        Me.Controls.Add(Me.LblText)
        Me.Controls.Add(Me.CmdAdd)
        Me.Controls.Add(Me.CmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Categories"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Categories"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents TxtName As System.Windows.Forms.TextBox
    Friend WithEvents LblText As System.Windows.Forms.Label
    Friend WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents ListCategories As System.Windows.Forms.ListView
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
End Class
