''' <summary>Who borrowed a profile and until when (table LoanInfo); LoanDue #12/30/1899# = not lent.</summary>
Public Class clsCCVLoanInfo
    Public Property User As clsCCVUser = Nothing
    ''' <summary>
    ''' ModelNoDate means "no due date"; Save and the XML date writers both test for it.
    ''' </summary>
    Public Property LoanDue As Date = ModelNoDate

    Friend Shared Function Load(ByVal ID As String) As clsCCVLoanInfo
        Dim oLoan As New clsCCVLoanInfo
        Dim dt As DataTable = ModelQuery("SELECT UserID, LoanedDue FROM LoanInfo WHERE ProfileID = ?", ID)
        ' Only the first row counts. With no row, the object keeps no user and ModelNoDate. An
        ' empty UserID leaves User as Nothing.
        If dt.Rows.Count > 0 Then
            Dim strUser As String = ModelStr(dt.Rows(0), "UserID")
            If strUser <> "" Then oLoan.User = ModelUser(strUser)
            oLoan.LoanDue = ModelDate(dt.Rows(0), "LoanedDue")
        End If
        Return oLoan
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        DB.ExecuteSQL("DELETE FROM LoanInfo WHERE ProfileID = ?", ID)
        ' No row is written only when both user and date are empty. A user without a date, or a
        ' date without a user, is still stored, with "" as UserID when there is no user.
        If User Is Nothing And LoanDue = ModelNoDate Then Return
        DB.ExecuteSQL("INSERT INTO LoanInfo (ProfileID, UserID, LoanedDue) VALUES (?, ?, ?)",
                      ID, If(User Is Nothing, "", User.Name), LoanDue)
    End Sub
End Class
