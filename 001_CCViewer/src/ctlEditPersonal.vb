''' <summary>
''' Shows a profile's personal purchase details in the form's controls and writes them back.
''' DisplayProfile keeps the profile, fills the currency, retailer and gift-giver lists from mDB,
''' then copies the profile's values into the controls. UpdateProfile copies the control values back
''' into the same profile, but only after the first VisibleChanged has set mIsInitialized. The gift
''' checkbox picks the branch in both methods: the giver when it is checked, otherwise the price,
''' currency and purchase place.
''' </summary>
Public Class ctlEditPersonal
    Dim mCCVProfile As CCViewerDb.clsCCVProfile
    ''' <summary>
    ''' Stays False until the control is first shown, so UpdateProfile makes no changes before then.
    ''' </summary>
    Dim mIsInitialized As Boolean = False


    Public Sub DisplayProfile(ByRef CCVProfile As CCViewerDb.clsCCVProfile)
        mCCVProfile = CCVProfile

        datePurchase.Value = mCCVProfile.PurchaseInfo.PurchaseDate
        numCountAs.Value = mCCVProfile.CountAs

        comboCurrency.Items.Clear()
        For Each v In mDB.Currencies
            comboCurrency.Items.Add(v.Key)
        Next

        comboPurchasePlace.Items.Clear()
        ' The blank first entry lets a purchase have no place; retailers with an empty key are
        ' skipped below, so only one blank entry appears.
        comboPurchasePlace.Items.Add("")
        For Each v In mDB.Retailers
            If v.Key <> "" And v.Value.IsActive Then
                comboPurchasePlace.Items.Add(v.Key)
            End If
        Next

        comboGiftFrom.Items.Clear()
        ' Called before the loop so that the user it adds appears in the gift-from list.
        mDB.AddUser("", "", "")
        For Each u In mDB.Users
            comboGiftFrom.Items.Add(u.Key)
        Next

        chkIsGift.Checked = CCVProfile.PurchaseInfo.IsGift
        If chkIsGift.Checked Then
            comboGiftFrom.Text = CCVProfile.PurchaseInfo.ReceivedFrom.Name
        Else
            numPrice.Value = mCCVProfile.PurchaseInfo.Price
            If mCCVProfile.PurchaseInfo.Currency IsNot Nothing Then comboCurrency.Text = mCCVProfile.PurchaseInfo.Currency.ID
            If mCCVProfile.PurchaseInfo.PurchasePlace IsNot Nothing Then
                ' An inactive retailer is left out above, so it is added here to let a stored
                ' place still be shown.
                If Not comboPurchasePlace.Items.Contains(mCCVProfile.PurchaseInfo.PurchasePlace.Name) Then comboPurchasePlace.Items.Add(mCCVProfile.PurchaseInfo.PurchasePlace.Name)
                comboPurchasePlace.Text = mCCVProfile.PurchaseInfo.PurchasePlace.Name
            End If
        End If

        numWishlistPriority.Value = mCCVProfile.WishlistPriority
    End Sub

    Public Sub UpdateProfile()
        If Not mIsInitialized Then Return

        mCCVProfile.PurchaseInfo.PurchaseDate = datePurchase.Value
        mCCVProfile.CountAs = numCountAs.Value

        mCCVProfile.WishlistPriority = numWishlistPriority.Value

        mCCVProfile.PurchaseInfo.IsGift = chkIsGift.Checked
        If chkIsGift.Checked Then
            ' The combo text is used as the dictionary key, so it must match an existing user key.
            Dim user = mDB.Users(comboGiftFrom.Text)
            mCCVProfile.PurchaseInfo.ReceivedFrom = user
        Else
            mCCVProfile.PurchaseInfo.Price = numPrice.Value
            Dim curr = mDB.Currencies(comboCurrency.Text)
            mCCVProfile.PurchaseInfo.Currency = curr
            Dim retailer = mDB.Retailers(comboPurchasePlace.Text)
            mCCVProfile.PurchaseInfo.PurchasePlace = retailer
        End If
    End Sub
    Private Sub ctlEditPersonal_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If mIsInitialized Then Return
        mIsInitialized = True
        ' Shows the profile again on first display, once the control is visible.
        If mCCVProfile IsNot Nothing Then
            DisplayProfile(mCCVProfile)
        End If
    End Sub

    Private Sub chkIsGift_CheckedChanged(sender As Object, e As EventArgs) Handles chkIsGift.CheckedChanged
        comboPurchasePlace.Enabled = Not chkIsGift.Checked
        numPrice.Enabled = Not chkIsGift.Checked
        comboCurrency.Enabled = Not chkIsGift.Checked
        comboGiftFrom.Enabled = chkIsGift.Checked
    End Sub
End Class
