''' <summary>One disc of a profile (table Discs); side A and side B.</summary>
Public Class clsCCVDisc
    Public Property DescriptionA As String = ""
    Public Property DescriptionB As String = ""
    Public Property DiscIDA As String = ""
    Public Property DiscIDB As String = ""
    Public Property LabelA As String = ""
    Public Property LabelB As String = ""
    Public Property Location As String = ""
    Public Property Slot As String = ""
    Public Property DualLayeredA As Boolean = False
    Public Property DualLayeredB As Boolean = False
    Public Property DualSided As Boolean = False
    Public Property Flipper As Boolean = False
End Class
