''' <summary>Discs of a profile in disc order; bound to the discs grids.</summary>
Public Class clsCCVDiscs
    Inherits System.ComponentModel.BindingList(Of clsCCVDisc)

    ''' <summary>
    ''' Builds the list from the Discs rows of profile ID in DiscNo order, so list position mirrors
    ''' the stored disc order; an ID without rows yields an empty list.
    ''' </summary>
    Friend Shared Function Load(ByVal ID As String) As clsCCVDiscs
        Dim oDiscs As New clsCCVDiscs
        For Each row As DataRow In ModelQuery("SELECT * FROM Discs WHERE ProfileID = ? ORDER BY DiscNo", ID).Rows
            Dim oDisc As New clsCCVDisc
            ' Side A's description comes from the plain Description column, while side B uses
            ' DescriptionSideB; Save writes the same mapping back.
            oDisc.DescriptionA = ModelStr(row, "Description")
            oDisc.DiscIDA = ModelStr(row, "DiscIDSideA")
            oDisc.LabelA = ModelStr(row, "LabelSideA")
            oDisc.DescriptionB = ModelStr(row, "DescriptionSideB")
            oDisc.DiscIDB = ModelStr(row, "DiscIDSideB")
            oDisc.LabelB = ModelStr(row, "LabelSideB")
            oDisc.DualSided = ModelBool(row, "DualSided")
            oDisc.DualLayeredA = ModelBool(row, "DualLayered")
            oDisc.DualLayeredB = ModelBool(row, "DualLayeredSideB")
            oDisc.Flipper = ModelBool(row, "Flipper")
            oDisc.Location = ModelStr(row, "Location")
            oDisc.Slot = ModelStr(row, "Slot")
            oDiscs.Add(oDisc)
        Next
        Return oDiscs
    End Function

    ''' <summary>
    ''' Replaces every Discs row of ID. The delete comes first, so repeated saves never leave
    ''' duplicate or stale discs behind.
    ''' </summary>
    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        DB.ExecuteSQL("DELETE FROM Discs WHERE ProfileID = ?", ID)
        Dim intDiscNo As Integer = 0
        For Each oDisc As clsCCVDisc In Me
            ' DiscNo is renumbered from 1 on each save, e.g. three discs become 1, 2, 3 whatever
            ' their earlier numbers, and Load's ORDER BY then follows this list order.
            intDiscNo += 1
            DB.ExecuteSQL("INSERT INTO Discs (ProfileID, DiscNo, Description, DiscIDSideA, LabelSideA, DescriptionSideB, DiscIDSideB, LabelSideB, DualSided, DualLayered, DualLayeredSideB, Flipper, Location, Slot) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                          ID, intDiscNo, oDisc.DescriptionA, oDisc.DiscIDA, oDisc.LabelA, oDisc.DescriptionB, oDisc.DiscIDB, oDisc.LabelB,
                          oDisc.DualSided, oDisc.DualLayeredA, oDisc.DualLayeredB, oDisc.Flipper, oDisc.Location, oDisc.Slot)
        Next
    End Sub
End Class
