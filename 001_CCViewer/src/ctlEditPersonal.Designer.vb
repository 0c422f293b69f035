<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEditPersonal
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.framePurchaseInfo = New System.Windows.Forms.GroupBox()
        Me.comboCurrency = New System.Windows.Forms.ComboBox()
        Me.lblPurchasePlace = New System.Windows.Forms.Label()
        Me.comboPurchasePlace = New System.Windows.Forms.ComboBox()
        Me.numPrice = New System.Windows.Forms.NumericUpDown()
        Me.lblPurchaseDate = New System.Windows.Forms.Label()
        Me.datePurchase = New System.Windows.Forms.DateTimePicker()
        Me.lblPrice = New System.Windows.Forms.Label()
        Me.lblCountAs = New System.Windows.Forms.Label()
        Me.numCountAs = New System.Windows.Forms.NumericUpDown()
        Me.numWishlistPriority = New System.Windows.Forms.NumericUpDown()
        Me.lblWishlistPriority = New System.Windows.Forms.Label()
        Me.chkIsGift = New System.Windows.Forms.CheckBox()
        Me.lblGiftFrom = New System.Windows.Forms.Label()
        Me.comboGiftFrom = New System.Windows.Forms.ComboBox()
        Me.framePurchaseInfo.SuspendLayout()
        CType(Me.numPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCountAs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numWishlistPriority, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'framePurchaseInfo
        '
        Me.framePurchaseInfo.Controls.Add(Me.comboCurrency)
        Me.framePurchaseInfo.Controls.Add(Me.lblPurchasePlace)
        Me.framePurchaseInfo.Controls.Add(Me.comboPurchasePlace)
        Me.framePurchaseInfo.Controls.Add(Me.numPrice)
        Me.framePurchaseInfo.Controls.Add(Me.lblPurchaseDate)
        Me.framePurchaseInfo.Controls.Add(Me.datePurchase)
        Me.framePurchaseInfo.Controls.Add(Me.lblPrice)
        Me.framePurchaseInfo.Location = New System.Drawing.Point(8, 8)
        Me.framePurchaseInfo.Name = "framePurchaseInfo"
        Me.framePurchaseInfo.Size = New System.Drawing.Size(241, 128)
        Me.framePurchaseInfo.TabIndex = 0
        Me.framePurchaseInfo.TabStop = False
        Me.framePurchaseInfo.Text = "Purchase Information"
        '
        'comboCurrency
        '
        Me.comboCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboCurrency.FormattingEnabled = True
        Me.comboCurrency.Location = New System.Drawing.Point(137, 45)
        Me.comboCurrency.Name = "comboCurrency"
        Me.comboCurrency.Size = New System.Drawing.Size(93, 21)
        Me.comboCurrency.Sorted = True
        Me.comboCurrency.TabIndex = 3
        '
        'lblPurchasePlace
        '
        Me.lblPurchasePlace.AutoSize = True
        Me.lblPurchasePlace.Location = New System.Drawing.Point(6, 71)
        Me.lblPurchasePlace.Name = "lblPurchasePlace"
        Me.lblPurchasePlace.Size = New System.Drawing.Size(82, 13)
        Me.lblPurchasePlace.TabIndex = 5
        Me.lblPurchasePlace.Text = "Purchase Place"
        '
        'comboPurchasePlace
        '
        Me.comboPurchasePlace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboPurchasePlace.FormattingEnabled = True
        Me.comboPurchasePlace.Location = New System.Drawing.Point(6, 87)
        Me.comboPurchasePlace.Name = "comboPurchasePlace"
        Me.comboPurchasePlace.Size = New System.Drawing.Size(224, 21)
        Me.comboPurchasePlace.TabIndex = 4
        '
        'numPrice
        '
        Me.numPrice.DecimalPlaces = 2
        Me.numPrice.Location = New System.Drawing.Point(47, 45)
        Me.numPrice.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.numPrice.Name = "numPrice"
        Me.numPrice.Size = New System.Drawing.Size(84, 20)
        Me.numPrice.TabIndex = 2
        '
        'lblPurchaseDate
        '
        Me.lblPurchaseDate.AutoSize = True
        Me.lblPurchaseDate.Location = New System.Drawing.Point(6, 19)
        Me.lblPurchaseDate.Name = "lblPurchaseDate"
        Me.lblPurchaseDate.Size = New System.Drawing.Size(33, 13)
        Me.lblPurchaseDate.TabIndex = 2
        Me.lblPurchaseDate.Text = "Date:"
        '
        'datePurchase
        '
        Me.datePurchase.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.datePurchase.Location = New System.Drawing.Point(47, 19)
        Me.datePurchase.Name = "datePurchase"
        Me.datePurchase.Size = New System.Drawing.Size(84, 20)
        Me.datePurchase.TabIndex = 1
        Me.datePurchase.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.Location = New System.Drawing.Point(6, 47)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(34, 13)
        Me.lblPrice.TabIndex = 0
        Me.lblPrice.Text = "Price:"
        '
        'lblCountAs
        '
        Me.lblCountAs.AutoSize = True
        Me.lblCountAs.Location = New System.Drawing.Point(410, 8)
        Me.lblCountAs.Name = "lblCountAs"
        Me.lblCountAs.Size = New System.Drawing.Size(52, 13)
        Me.lblCountAs.TabIndex = 1
        Me.lblCountAs.Text = "Count as:"
        '
        'numCountAs
        '
        Me.numCountAs.Location = New System.Drawing.Point(414, 25)
        Me.numCountAs.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numCountAs.Name = "numCountAs"
        Me.numCountAs.Size = New System.Drawing.Size(58, 20)
        Me.numCountAs.TabIndex = 5
        '
        'numWishlistPriority
        '
        Me.numWishlistPriority.Location = New System.Drawing.Point(414, 71)
        Me.numWishlistPriority.Name = "numWishlistPriority"
        Me.numWishlistPriority.Size = New System.Drawing.Size(61, 20)
        Me.numWishlistPriority.TabIndex = 6
        '
        'lblWishlistPriority
        '
        Me.lblWishlistPriority.AutoSize = True
        Me.lblWishlistPriority.Location = New System.Drawing.Point(411, 55)
        Me.lblWishlistPriority.Name = "lblWishlistPriority"
        Me.lblWishlistPriority.Size = New System.Drawing.Size(80, 13)
        Me.lblWishlistPriority.TabIndex = 5
        Me.lblWishlistPriority.Text = "Wishlist Priority:"
        '
        'chkIsGift
        '
        Me.chkIsGift.AutoSize = True
        Me.chkIsGift.Location = New System.Drawing.Point(267, 23)
        Me.chkIsGift.Name = "chkIsGift"
        Me.chkIsGift.Size = New System.Drawing.Size(42, 17)
        Me.chkIsGift.TabIndex = 8
        Me.chkIsGift.Text = "Gift"
        Me.chkIsGift.UseVisualStyleBackColor = True
        '
        'lblGiftFrom
        '
        Me.lblGiftFrom.AutoSize = True
        Me.lblGiftFrom.Location = New System.Drawing.Point(264, 43)
        Me.lblGiftFrom.Name = "lblGiftFrom"
        Me.lblGiftFrom.Size = New System.Drawing.Size(27, 13)
        Me.lblGiftFrom.TabIndex = 9
        Me.lblGiftFrom.Text = "from"
        '
        'comboGiftFrom
        '
        Me.comboGiftFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboGiftFrom.Enabled = False
        Me.comboGiftFrom.FormattingEnabled = True
        Me.comboGiftFrom.Location = New System.Drawing.Point(267, 59)
        Me.comboGiftFrom.Name = "comboGiftFrom"
        Me.comboGiftFrom.Size = New System.Drawing.Size(121, 21)
        Me.comboGiftFrom.TabIndex = 10
        '
        'ctlEditPersonal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.comboGiftFrom)
        Me.Controls.Add(Me.lblGiftFrom)
        Me.Controls.Add(Me.chkIsGift)
        Me.Controls.Add(Me.numWishlistPriority)
        Me.Controls.Add(Me.lblWishlistPriority)
        Me.Controls.Add(Me.numCountAs)
        Me.Controls.Add(Me.lblCountAs)
        Me.Controls.Add(Me.framePurchaseInfo)
        Me.Name = "ctlEditPersonal"
        Me.Size = New System.Drawing.Size(553, 146)
        Me.framePurchaseInfo.ResumeLayout(False)
        Me.framePurchaseInfo.PerformLayout()
        CType(Me.numPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCountAs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numWishlistPriority, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents framePurchaseInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblPurchaseDate As System.Windows.Forms.Label
    Friend WithEvents datePurchase As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents lblCountAs As System.Windows.Forms.Label
    Friend WithEvents numCountAs As System.Windows.Forms.NumericUpDown
    Friend WithEvents numPrice As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPurchasePlace As System.Windows.Forms.Label
    Friend WithEvents comboPurchasePlace As ComboBox
    Friend WithEvents comboCurrency As ComboBox
    Friend WithEvents numWishlistPriority As NumericUpDown
    Friend WithEvents lblWishlistPriority As Label
    Friend WithEvents chkIsGift As CheckBox
    Friend WithEvents lblGiftFrom As System.Windows.Forms.Label
    Friend WithEvents comboGiftFrom As System.Windows.Forms.ComboBox
End Class
