''' <summary>Suggested retail price of a profile (table SRPInfo).</summary>
Public Class clsCCVSRPInfo
    Public Property SRPValue As Double = 0
    Public Property Currency As clsCCVCurrency = ModelCurrency("")

    Friend Shared Function Load(ByVal ID As String) As clsCCVSRPInfo
        Dim oInfo As New clsCCVSRPInfo
        ' With no row, SRPValue stays 0 and Currency keeps its default.
        Dim dt As DataTable = ModelQuery("SELECT SRPValue, CurrencyID FROM SRPInfo WHERE ProfileID = ?", ID)
        If dt.Rows.Count > 0 Then
            oInfo.SRPValue = ModelDbl(dt.Rows(0), "SRPValue")
            oInfo.Currency = ModelCurrency(ModelStr(dt.Rows(0), "CurrencyID"))
        End If
        Return oInfo
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        ' The old row is replaced by exactly one new row. The currency is stored by its ID, and a
        ' Nothing currency as "".
        DB.ExecuteSQL("DELETE FROM SRPInfo WHERE ProfileID = ?", ID)
        DB.ExecuteSQL("INSERT INTO SRPInfo (ProfileID, SRPValue, CurrencyID) VALUES (?, ?, ?)",
                      ID, SRPValue, If(Currency Is Nothing, "", Currency.ID))
    End Sub
End Class
