<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTVShow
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
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.textTitle = New System.Windows.Forms.TextBox()
        Me.chkLockTitle = New System.Windows.Forms.CheckBox()
        Me.chkLockSortTitle = New System.Windows.Forms.CheckBox()
        Me.textSorttitle = New System.Windows.Forms.TextBox()
        Me.lblSortTitle = New System.Windows.Forms.Label()
        Me.chkLockOriginalTitle = New System.Windows.Forms.CheckBox()
        Me.textOriginalTitle = New System.Windows.Forms.TextBox()
        Me.lblOriginalTitle = New System.Windows.Forms.Label()
        Me.chkLockOriginalSortTitle = New System.Windows.Forms.CheckBox()
        Me.textOriginalSortTitle = New System.Windows.Forms.TextBox()
        Me.lblOriginalSortTitle = New System.Windows.Forms.Label()
        Me.chkLockTVShow = New System.Windows.Forms.CheckBox()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.checkIsConcluded = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(10, 13)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(27, 13)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Title"
        '
        'textTitle
        '
        Me.textTitle.Location = New System.Drawing.Point(9, 30)
        Me.textTitle.Name = "textTitle"
        Me.textTitle.Size = New System.Drawing.Size(295, 20)
        Me.textTitle.TabIndex = 1
        '
        'chkLockTitle
        '
        Me.chkLockTitle.AutoSize = True
        Me.chkLockTitle.Location = New System.Drawing.Point(310, 30)
        Me.chkLockTitle.Name = "chkLockTitle"
        Me.chkLockTitle.Size = New System.Drawing.Size(50, 17)
        Me.chkLockTitle.TabIndex = 2
        Me.chkLockTitle.Text = "Lock"
        Me.chkLockTitle.UseVisualStyleBackColor = True
        '
        'chkLockSortTitle
        '
        Me.chkLockSortTitle.AutoSize = True
        Me.chkLockSortTitle.Location = New System.Drawing.Point(310, 70)
        Me.chkLockSortTitle.Name = "chkLockSortTitle"
        Me.chkLockSortTitle.Size = New System.Drawing.Size(50, 17)
        Me.chkLockSortTitle.TabIndex = 5
        Me.chkLockSortTitle.Text = "Lock"
        Me.chkLockSortTitle.UseVisualStyleBackColor = True
        '
        'textSorttitle
        '
        Me.textSorttitle.Location = New System.Drawing.Point(9, 70)
        Me.textSorttitle.Name = "textSorttitle"
        Me.textSorttitle.Size = New System.Drawing.Size(295, 20)
        Me.textSorttitle.TabIndex = 4
        '
        'lblSortTitle
        '
        Me.lblSortTitle.AutoSize = True
        Me.lblSortTitle.Location = New System.Drawing.Point(10, 53)
        Me.lblSortTitle.Name = "lblSortTitle"
        Me.lblSortTitle.Size = New System.Drawing.Size(49, 13)
        Me.lblSortTitle.TabIndex = 3
        Me.lblSortTitle.Text = "Sort Title"
        '
        'chkLockOriginalTitle
        '
        Me.chkLockOriginalTitle.AutoSize = True
        Me.chkLockOriginalTitle.Location = New System.Drawing.Point(310, 112)
        Me.chkLockOriginalTitle.Name = "chkLockOriginalTitle"
        Me.chkLockOriginalTitle.Size = New System.Drawing.Size(50, 17)
        Me.chkLockOriginalTitle.TabIndex = 8
        Me.chkLockOriginalTitle.Text = "Lock"
        Me.chkLockOriginalTitle.UseVisualStyleBackColor = True
        '
        'textOriginalTitle
        '
        Me.textOriginalTitle.Location = New System.Drawing.Point(9, 112)
        Me.textOriginalTitle.Name = "textOriginalTitle"
        Me.textOriginalTitle.Size = New System.Drawing.Size(295, 20)
        Me.textOriginalTitle.TabIndex = 7
        '
        'lblOriginalTitle
        '
        Me.lblOriginalTitle.AutoSize = True
        Me.lblOriginalTitle.Location = New System.Drawing.Point(10, 95)
        Me.lblOriginalTitle.Name = "lblOriginalTitle"
        Me.lblOriginalTitle.Size = New System.Drawing.Size(65, 13)
        Me.lblOriginalTitle.TabIndex = 6
        Me.lblOriginalTitle.Text = "Original Title"
        '
        'chkLockOriginalSortTitle
        '
        Me.chkLockOriginalSortTitle.AutoSize = True
        Me.chkLockOriginalSortTitle.Location = New System.Drawing.Point(310, 152)
        Me.chkLockOriginalSortTitle.Name = "chkLockOriginalSortTitle"
        Me.chkLockOriginalSortTitle.Size = New System.Drawing.Size(50, 17)
        Me.chkLockOriginalSortTitle.TabIndex = 11
        Me.chkLockOriginalSortTitle.Text = "Lock"
        Me.chkLockOriginalSortTitle.UseVisualStyleBackColor = True
        '
        'textOriginalSortTitle
        '
        Me.textOriginalSortTitle.Location = New System.Drawing.Point(9, 152)
        Me.textOriginalSortTitle.Name = "textOriginalSortTitle"
        Me.textOriginalSortTitle.Size = New System.Drawing.Size(295, 20)
        Me.textOriginalSortTitle.TabIndex = 10
        '
        'lblOriginalSortTitle
        '
        Me.lblOriginalSortTitle.AutoSize = True
        Me.lblOriginalSortTitle.Location = New System.Drawing.Point(10, 135)
        Me.lblOriginalSortTitle.Name = "lblOriginalSortTitle"
        Me.lblOriginalSortTitle.Size = New System.Drawing.Size(87, 13)
        Me.lblOriginalSortTitle.TabIndex = 9
        Me.lblOriginalSortTitle.Text = "Original Sort Title"
        '
        'chkLockTVShow
        '
        Me.chkLockTVShow.AutoSize = True
        Me.chkLockTVShow.Location = New System.Drawing.Point(12, 202)
        Me.chkLockTVShow.Name = "chkLockTVShow"
        Me.chkLockTVShow.Size = New System.Drawing.Size(112, 17)
        Me.chkLockTVShow.TabIndex = 12
        Me.chkLockTVShow.Text = "Lock Entire Series"
        Me.chkLockTVShow.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(312, 196)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 13
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(229, 196)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 14
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'checkIsConcluded
        '
        Me.checkIsConcluded.AutoSize = True
        Me.checkIsConcluded.Location = New System.Drawing.Point(12, 179)
        Me.checkIsConcluded.Name = "checkIsConcluded"
        Me.checkIsConcluded.Size = New System.Drawing.Size(118, 17)
        Me.checkIsConcluded.TabIndex = 15
        Me.checkIsConcluded.Text = "Series is concluded"
        Me.checkIsConcluded.UseVisualStyleBackColor = True
        '
        'frmEditTVShow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(393, 231)
        Me.Controls.Add(Me.checkIsConcluded)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.chkLockTVShow)
        Me.Controls.Add(Me.chkLockOriginalSortTitle)
        Me.Controls.Add(Me.textOriginalSortTitle)
        Me.Controls.Add(Me.lblOriginalSortTitle)
        Me.Controls.Add(Me.chkLockOriginalTitle)
        Me.Controls.Add(Me.textOriginalTitle)
        Me.Controls.Add(Me.lblOriginalTitle)
        Me.Controls.Add(Me.chkLockSortTitle)
        Me.Controls.Add(Me.textSorttitle)
        Me.Controls.Add(Me.lblSortTitle)
        Me.Controls.Add(Me.chkLockTitle)
        Me.Controls.Add(Me.textTitle)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmEditTVShow"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit TV Series"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents textTitle As System.Windows.Forms.TextBox
    Friend WithEvents chkLockTitle As System.Windows.Forms.CheckBox
    Friend WithEvents chkLockSortTitle As System.Windows.Forms.CheckBox
    Friend WithEvents textSorttitle As System.Windows.Forms.TextBox
    Friend WithEvents lblSortTitle As System.Windows.Forms.Label
    Friend WithEvents chkLockOriginalTitle As System.Windows.Forms.CheckBox
    Friend WithEvents textOriginalTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblOriginalTitle As System.Windows.Forms.Label
    Friend WithEvents chkLockOriginalSortTitle As System.Windows.Forms.CheckBox
    Friend WithEvents textOriginalSortTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblOriginalSortTitle As System.Windows.Forms.Label
    Friend WithEvents chkLockTVShow As System.Windows.Forms.CheckBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents checkIsConcluded As System.Windows.Forms.CheckBox
End Class
