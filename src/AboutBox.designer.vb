<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox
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
        Me.CmdOk = New System.Windows.Forms.Button
        Me.LblAppName = New System.Windows.Forms.Label
        Me.LblVersion = New System.Windows.Forms.Label
        Me.LblSupport = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CmdOk
        '
        Me.CmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdOk.Location = New System.Drawing.Point(230, 92)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(78, 28)
        Me.CmdOk.TabIndex = 0
        Me.CmdOk.Text = "&Ok"
        Me.CmdOk.UseVisualStyleBackColor = True
        '
        'LblAppName
        '
        Me.LblAppName.Location = New System.Drawing.Point(12, 9)
        Me.LblAppName.Name = "LblAppName"
        Me.LblAppName.Size = New System.Drawing.Size(296, 24)
        Me.LblAppName.TabIndex = 1
        Me.LblAppName.Text = "AppName"
        '
        'LblVersion
        '
        Me.LblVersion.Location = New System.Drawing.Point(12, 35)
        Me.LblVersion.Name = "LblVersion"
        Me.LblVersion.Size = New System.Drawing.Size(296, 24)
        Me.LblVersion.TabIndex = 2
        Me.LblVersion.Text = "Version"
        '
        'LblSupport
        '
        Me.LblSupport.Location = New System.Drawing.Point(12, 61)
        Me.LblSupport.Name = "LblSupport"
        Me.LblSupport.Size = New System.Drawing.Size(296, 24)
        Me.LblSupport.TabIndex = 3
        Me.LblSupport.Text = "Support"
        '
        'AboutBox
        '
        Me.AcceptButton = Me.CmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 132)
        Me.Controls.Add(Me.LblAppName)
        Me.Controls.Add(Me.LblVersion)
        Me.Controls.Add(Me.LblSupport)
        Me.Controls.Add(Me.CmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents LblAppName As System.Windows.Forms.Label
    Friend WithEvents LblVersion As System.Windows.Forms.Label
    Friend WithEvents LblSupport As System.Windows.Forms.Label
End Class
