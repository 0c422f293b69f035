<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScripting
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
        Me.btRunScript = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.btSaveScriptAs = New System.Windows.Forms.Button()
        Me.btSaveScript = New System.Windows.Forms.Button()
        Me.comboScripts = New System.Windows.Forms.ComboBox()
        Me.lblScripts = New System.Windows.Forms.Label()
        Me.textScript = New FastColoredTextBoxNS.FastColoredTextBox()
        CType(Me.textScript,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'btRunScript
        '
        Me.btRunScript.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btRunScript.Location = New System.Drawing.Point(580, 456)
        Me.btRunScript.Name = "btRunScript"
        Me.btRunScript.Size = New System.Drawing.Size(105, 30)
        Me.btRunScript.TabIndex = 1
        Me.btRunScript.Text = "Run Script"
        Me.btRunScript.UseVisualStyleBackColor = true
        '
        'btClose
        '
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btClose.Location = New System.Drawing.Point(710, 456)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(102, 29)
        Me.btClose.TabIndex = 2
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = true
        '
        'btSaveScriptAs
        '
        Me.btSaveScriptAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.btSaveScriptAs.Location = New System.Drawing.Point(286, 456)
        Me.btSaveScriptAs.Name = "btSaveScriptAs"
        Me.btSaveScriptAs.Size = New System.Drawing.Size(110, 29)
        Me.btSaveScriptAs.TabIndex = 5
        Me.btSaveScriptAs.Text = "Save as..."
        Me.btSaveScriptAs.UseVisualStyleBackColor = true
        '
        'btSaveScript
        '
        Me.btSaveScript.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.btSaveScript.Location = New System.Drawing.Point(402, 456)
        Me.btSaveScript.Name = "btSaveScript"
        Me.btSaveScript.Size = New System.Drawing.Size(108, 29)
        Me.btSaveScript.TabIndex = 6
        Me.btSaveScript.Text = "Save"
        Me.btSaveScript.UseVisualStyleBackColor = true
        '
        'comboScripts
        '
        Me.comboScripts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.comboScripts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboScripts.FormattingEnabled = true
        Me.comboScripts.Location = New System.Drawing.Point(76, 461)
        Me.comboScripts.Name = "comboScripts"
        Me.comboScripts.Size = New System.Drawing.Size(184, 21)
        Me.comboScripts.TabIndex = 7
        '
        'lblScripts
        '
        Me.lblScripts.AutoSize = true
        Me.lblScripts.Location = New System.Drawing.Point(28, 465)
        Me.lblScripts.Name = "lblScripts"
        Me.lblScripts.Size = New System.Drawing.Size(42, 13)
        Me.lblScripts.TabIndex = 8
        Me.lblScripts.Text = "Scripts:"
        '
        'textScript
        '
        Me.textScript.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.textScript.AutoScrollMinSize = New System.Drawing.Size(27, 14)
        Me.textScript.BackBrush = Nothing
        Me.textScript.CharHeight = 14
        Me.textScript.CharWidth = 8
        Me.textScript.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textScript.DisabledColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(180,Byte),Integer), CType(CType(180,Byte),Integer), CType(CType(180,Byte),Integer))
        Me.textScript.IsReplaceMode = false
        Me.textScript.Language = FastColoredTextBoxNS.Language.VB
        Me.textScript.Location = New System.Drawing.Point(12, 12)
        Me.textScript.Name = "textScript"
        Me.textScript.Paddings = New System.Windows.Forms.Padding(0)
        Me.textScript.SelectionColor = System.Drawing.Color.FromArgb(CType(CType(60,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.textScript.Size = New System.Drawing.Size(802, 438)
        Me.textScript.TabIndex = 9
        Me.textScript.Zoom = 100
        '
        'frmScripting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(826, 498)
        Me.Controls.Add(Me.textScript)
        Me.Controls.Add(Me.lblScripts)
        Me.Controls.Add(Me.comboScripts)
        Me.Controls.Add(Me.btSaveScript)
        Me.Controls.Add(Me.btSaveScriptAs)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btRunScript)
        Me.HelpButton = true
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmScripting"
        Me.ShowIcon = false
        Me.ShowInTaskbar = false
        Me.Text = "Scripting"
        CType(Me.textScript,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents btRunScript As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btSaveScriptAs As System.Windows.Forms.Button
    Friend WithEvents btSaveScript As System.Windows.Forms.Button
    Friend WithEvents comboScripts As System.Windows.Forms.ComboBox
    Friend WithEvents lblScripts As System.Windows.Forms.Label
    Friend WithEvents textScript As FastColoredTextBoxNS.FastColoredTextBox
End Class
