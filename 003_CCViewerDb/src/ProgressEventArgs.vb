''' <summary>
''' Carries the values of every clsCCVDB event. For EVT_SET_PROGRESS, MaxValue holds the percentage.
''' </summary>
Public Class ProgressEventArgs
    Inherits EventArgs

    Public Property ex As Exception
    Public Property MaxValue As Integer
    Public Property ItemName As String = ""
    Public Property Message As String = ""
    Public Property MessageArguments As Object()

End Class

''' <summary>
''' The database that profiles, episodes and series load from and save to when they are given no
''' database of their own.
''' </summary>
Public Module basCCViewerDB
    Public CurrentDB As clsCCVDB
End Module
