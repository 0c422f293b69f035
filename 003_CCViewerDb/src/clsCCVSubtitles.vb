''' <summary>The subtitle languages of a profile or episode (table Subtitles).</summary>
Public Class clsCCVSubtitles
    Inherits clsCCVStringList(Of clsCCVSubtitles)

    Public Sub New()
        MyBase.New("Subtitles", "Subtitle")
    End Sub
End Class
