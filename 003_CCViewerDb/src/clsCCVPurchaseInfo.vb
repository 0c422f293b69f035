''' <summary>Purchase data of a profile (table PurchaseInfo). Currency, PurchasePlace and ReceivedFrom are never Nothing after loading.</summary>
Public Class clsCCVPurchaseInfo
    Public Property PurchaseDate As Date = ModelNoDate
    Public Property Price As Double = 0
    ''' <summary>
    ''' These defaults are what Save writes when no PurchaseInfo row was found.
    ''' </summary>
    Public Property Currency As clsCCVCurrency = ModelCurrency("")
    Public Property PurchasePlace As clsCCVRetailer = ModelRetailer("")
    Public Property IsGift As Boolean = False
    Public Property ReceivedFrom As clsCCVUser = ModelUser("")

    ''' <summary>Price in the currency CurrencyID at the purchase date; -1 when no rate is known.</summary>
    Public Function ConvertedPrice(ByVal CurrencyID As String) As Double
        ' An unset Currency counts as ID "". When the IDs match, Price comes back unchanged with
        ' no database access. Otherwise the rate is looked up for PurchaseDate.
        Dim strFrom As String = If(Currency Is Nothing, "", Currency.ID)
        If strFrom = CurrencyID Then Return Price
        If CurrentDB Is Nothing Then Return -1
        Return CurrentDB.ConvertCurrency(strFrom, CurrencyID, Price, PurchaseDate)
    End Function

    Friend Shared Function Load(ByVal ID As String) As clsCCVPurchaseInfo
        Dim oInfo As New clsCCVPurchaseInfo
        ' Only the first row is used. With no row, the defaults stay.
        Dim dt As DataTable = ModelQuery("SELECT * FROM PurchaseInfo WHERE ProfileID = ?", ID)
        If dt.Rows.Count > 0 Then
            Dim row As DataRow = dt.Rows(0)
            oInfo.Price = ModelDbl(row, "Price")
            oInfo.Currency = ModelCurrency(ModelStr(row, "CurrencyID"))
            oInfo.PurchaseDate = ModelDate(row, "PurchaseDate")
            oInfo.PurchasePlace = ModelRetailer(ModelStr(row, "PurchasePlace"))
            oInfo.IsGift = ModelBool(row, "IsGift")
            oInfo.ReceivedFrom = ModelUser(ModelStr(row, "ReceivedFrom"))
        End If
        Return oInfo
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        ' Delete then insert keeps one row per profile, and a row is written even when nothing was
        ' set. Currency is stored by ID, retailer and user by Name, and a Nothing object as "".
        DB.ExecuteSQL("DELETE FROM PurchaseInfo WHERE ProfileID = ?", ID)
        DB.ExecuteSQL("INSERT INTO PurchaseInfo (ProfileID, Price, CurrencyID, PurchaseDate, PurchasePlace, IsGift, ReceivedFrom) VALUES (?, ?, ?, ?, ?, ?, ?)",
                      ID, Price, If(Currency Is Nothing, "", Currency.ID), PurchaseDate, If(PurchasePlace Is Nothing, "", PurchasePlace.Name),
                      IsGift, If(ReceivedFrom Is Nothing, "", ReceivedFrom.Name))
    End Sub
End Class
