<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvent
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblEventType = New System.Windows.Forms.Label()
        Me.comboEventType = New System.Windows.Forms.ComboBox()
        Me.lblTimestamp = New System.Windows.Forms.Label()
        Me.dateTimestamp = New System.Windows.Forms.DateTimePicker()
        Me.lblUsers = New System.Windows.Forms.Label()
        Me.listUsers = New System.Windows.Forms.CheckedListBox()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.textComment = New System.Windows.Forms.TextBox()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblEventType
        '
        Me.lblEventType.AutoSize = True
        Me.lblEventType.Location = New System.Drawing.Point(12, 15)
        Me.lblEventType.Name = "lblEventType"
        Me.lblEventType.Size = New System.Drawing.Size(62, 13)
        Me.lblEventType.TabIndex = 0
        Me.lblEventType.Text = "Event Type"
        '
        'comboEventType
        '
        Me.comboEventType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboEventType.FormattingEnabled = True
        Me.comboEventType.Location = New System.Drawing.Point(100, 12)
        Me.comboEventType.Name = "comboEventType"
        Me.comboEventType.Size = New System.Drawing.Size(200, 21)
        Me.comboEventType.TabIndex = 1
        '
        'lblTimestamp
        '
        Me.lblTimestamp.AutoSize = True
        Me.lblTimestamp.Location = New System.Drawing.Point(12, 42)
        Me.lblTimestamp.Name = "lblTimestamp"
        Me.lblTimestamp.Size = New System.Drawing.Size(30, 13)
        Me.lblTimestamp.TabIndex = 2
        Me.lblTimestamp.Text = "Date"
        '
        'dateTimestamp
        '
        Me.dateTimestamp.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dateTimestamp.Location = New System.Drawing.Point(100, 39)
        Me.dateTimestamp.Name = "dateTimestamp"
        Me.dateTimestamp.Size = New System.Drawing.Size(200, 20)
        Me.dateTimestamp.TabIndex = 3
        '
        'lblUsers
        '
        Me.lblUsers.AutoSize = True
        Me.lblUsers.Location = New System.Drawing.Point(12, 68)
        Me.lblUsers.Name = "lblUsers"
        Me.lblUsers.Size = New System.Drawing.Size(34, 13)
        Me.lblUsers.TabIndex = 4
        Me.lblUsers.Text = "Users"
        '
        'listUsers
        '
        Me.listUsers.CheckOnClick = True
        Me.listUsers.FormattingEnabled = True
        Me.listUsers.Location = New System.Drawing.Point(100, 66)
        Me.listUsers.Name = "listUsers"
        Me.listUsers.Size = New System.Drawing.Size(200, 94)
        Me.listUsers.TabIndex = 5
        '
        'lblComment
        '
        Me.lblComment.AutoSize = True
        Me.lblComment.Location = New System.Drawing.Point(12, 170)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(51, 13)
        Me.lblComment.TabIndex = 6
        Me.lblComment.Text = "Comment"
        '
        'textComment
        '
        Me.textComment.Location = New System.Drawing.Point(100, 167)
        Me.textComment.Name = "textComment"
        Me.textComment.Size = New System.Drawing.Size(200, 20)
        Me.textComment.TabIndex = 7
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(144, 200)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 8
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(225, 200)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 9
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'frmEvent
        '
        Me.AcceptButton = Me.btOK
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(314, 236)
        Me.Controls.Add(Me.lblEventType)
        Me.Controls.Add(Me.comboEventType)
        Me.Controls.Add(Me.lblTimestamp)
        Me.Controls.Add(Me.dateTimestamp)
        Me.Controls.Add(Me.lblUsers)
        Me.Controls.Add(Me.listUsers)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.textComment)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEvent"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Event"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblEventType As System.Windows.Forms.Label
    Friend WithEvents comboEventType As System.Windows.Forms.ComboBox
    Friend WithEvents lblTimestamp As System.Windows.Forms.Label
    Friend WithEvents dateTimestamp As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblUsers As System.Windows.Forms.Label
    Friend WithEvents listUsers As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents textComment As System.Windows.Forms.TextBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
