''' <summary>A place of purchase (table Retailers).</summary>
Public Class clsCCVRetailer
    ''' <summary>
    ''' Keeps the initializer values: Name "" and IsActive True.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Name As String, Optional ByVal IsActive As Boolean = True)
        Me.Name = Name
        ' Omitting IsActive gives True, the same as the property's default.
        Me.IsActive = IsActive
    End Sub

    Public Property Name As String = ""
    Public Property IsActive As Boolean = True
End Class
