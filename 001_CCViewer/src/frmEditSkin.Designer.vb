<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditSkin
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
        Me.panelTop = New System.Windows.Forms.Panel()
        Me.lblSkin = New System.Windows.Forms.Label()
        Me.comboSkins = New System.Windows.Forms.ComboBox()
        Me.btNewSkin = New System.Windows.Forms.Button()
        Me.btSave = New System.Windows.Forms.Button()
        Me.btPreview = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.listFiles = New System.Windows.Forms.ListBox()
        Me.splitMain = New System.Windows.Forms.SplitContainer()
        Me.textSkin = New System.Windows.Forms.TextBox()
        Me.webPreview = New System.Windows.Forms.WebBrowser()
        Me.panelTop.SuspendLayout()
        Me.splitMain.Panel1.SuspendLayout()
        Me.splitMain.Panel2.SuspendLayout()
        Me.splitMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelTop
        '
        Me.panelTop.Controls.Add(Me.lblSkin)
        Me.panelTop.Controls.Add(Me.comboSkins)
        Me.panelTop.Controls.Add(Me.btNewSkin)
        Me.panelTop.Controls.Add(Me.btSave)
        Me.panelTop.Controls.Add(Me.btPreview)
        Me.panelTop.Controls.Add(Me.btClose)
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelTop.Location = New System.Drawing.Point(0, 0)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(962, 36)
        Me.panelTop.TabIndex = 0
        '
        'lblSkin
        '
        Me.lblSkin.AutoSize = True
        Me.lblSkin.Location = New System.Drawing.Point(8, 11)
        Me.lblSkin.Name = "lblSkin"
        Me.lblSkin.Size = New System.Drawing.Size(28, 13)
        Me.lblSkin.TabIndex = 0
        Me.lblSkin.Text = "Skin"
        '
        'comboSkins
        '
        Me.comboSkins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboSkins.FormattingEnabled = True
        Me.comboSkins.Location = New System.Drawing.Point(50, 8)
        Me.comboSkins.Name = "comboSkins"
        Me.comboSkins.Size = New System.Drawing.Size(220, 21)
        Me.comboSkins.TabIndex = 1
        '
        'btNewSkin
        '
        Me.btNewSkin.Location = New System.Drawing.Point(280, 7)
        Me.btNewSkin.Name = "btNewSkin"
        Me.btNewSkin.Size = New System.Drawing.Size(90, 23)
        Me.btNewSkin.TabIndex = 2
        Me.btNewSkin.Text = "New Skin..."
        Me.btNewSkin.UseVisualStyleBackColor = True
        '
        'btSave
        '
        Me.btSave.Location = New System.Drawing.Point(376, 7)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(75, 23)
        Me.btSave.TabIndex = 3
        Me.btSave.Text = "Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'btPreview
        '
        Me.btPreview.Location = New System.Drawing.Point(457, 7)
        Me.btPreview.Name = "btPreview"
        Me.btPreview.Size = New System.Drawing.Size(75, 23)
        Me.btPreview.TabIndex = 4
        Me.btPreview.Text = "Preview"
        Me.btPreview.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btClose.Location = New System.Drawing.Point(879, 7)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(75, 23)
        Me.btClose.TabIndex = 5
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'listFiles
        '
        Me.listFiles.Dock = System.Windows.Forms.DockStyle.Left
        Me.listFiles.FormattingEnabled = True
        Me.listFiles.IntegralHeight = False
        Me.listFiles.Location = New System.Drawing.Point(0, 36)
        Me.listFiles.Name = "listFiles"
        Me.listFiles.Size = New System.Drawing.Size(200, 444)
        Me.listFiles.TabIndex = 1
        '
        'splitMain
        '
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.Location = New System.Drawing.Point(200, 36)
        Me.splitMain.Name = "splitMain"
        '
        'splitMain.Panel1
        '
        Me.splitMain.Panel1.Controls.Add(Me.textSkin)
        '
        'splitMain.Panel2
        '
        Me.splitMain.Panel2.Controls.Add(Me.webPreview)
        Me.splitMain.Size = New System.Drawing.Size(762, 444)
        Me.splitMain.SplitterDistance = 400
        Me.splitMain.TabIndex = 2
        '
        'textSkin
        '
        Me.textSkin.AcceptsReturn = True
        Me.textSkin.AcceptsTab = True
        Me.textSkin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.textSkin.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.textSkin.Location = New System.Drawing.Point(0, 0)
        Me.textSkin.MaxLength = 0
        Me.textSkin.Multiline = True
        Me.textSkin.Name = "textSkin"
        Me.textSkin.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.textSkin.Size = New System.Drawing.Size(400, 444)
        Me.textSkin.TabIndex = 0
        Me.textSkin.WordWrap = False
        '
        'webPreview
        '
        Me.webPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webPreview.Location = New System.Drawing.Point(0, 0)
        Me.webPreview.Name = "webPreview"
        Me.webPreview.Size = New System.Drawing.Size(358, 444)
        Me.webPreview.TabIndex = 0
        '
        'frmEditSkin
        '
        Me.CancelButton = Me.btClose
        Me.ClientSize = New System.Drawing.Size(962, 480)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.listFiles)
        Me.Controls.Add(Me.panelTop)
        Me.Name = "frmEditSkin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Skins"
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.splitMain.Panel1.ResumeLayout(False)
        Me.splitMain.Panel1.PerformLayout()
        Me.splitMain.Panel2.ResumeLayout(False)
        Me.splitMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents lblSkin As System.Windows.Forms.Label
    Friend WithEvents comboSkins As System.Windows.Forms.ComboBox
    Friend WithEvents btNewSkin As System.Windows.Forms.Button
    Friend WithEvents btSave As System.Windows.Forms.Button
    Friend WithEvents btPreview As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents listFiles As System.Windows.Forms.ListBox
    Friend WithEvents splitMain As System.Windows.Forms.SplitContainer
    Friend WithEvents textSkin As System.Windows.Forms.TextBox
    Friend WithEvents webPreview As System.Windows.Forms.WebBrowser
End Class
