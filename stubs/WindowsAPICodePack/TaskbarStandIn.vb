' STAND-IN for Microsoft.WindowsAPICodePack.Shell (Windows 7 taskbar progress and jump list).
' The real library is not served here and talks to the Windows shell through COM. This plain stand-in
' keeps only the members the program calls. IsPlatformSupported is False (there is no Windows taskbar),
' so the callers skip the progress calls; the recent file the program hands to JumpList.AddToRecent is ignored.

Namespace Microsoft.WindowsAPICodePack.Taskbar

    Public Enum TaskbarProgressBarState
        NoProgress = 0
        Indeterminate = 1
        Normal = 2
        [Error] = 4
        Paused = 8
    End Enum

    Public Class TaskbarManager
        Private Shared mInstance As TaskbarManager

        ''' <summary>False: no Windows taskbar exists on this platform.</summary>
        Public Shared ReadOnly Property IsPlatformSupported As Boolean
            Get
                Return False
            End Get
        End Property

        Public Shared ReadOnly Property Instance As TaskbarManager
            Get
                If mInstance Is Nothing Then mInstance = New TaskbarManager
                Return mInstance
            End Get
        End Property

        ''' <summary>Not reached: the callers check IsPlatformSupported first.</summary>
        Public Sub SetProgressValue(ByVal currentValue As Integer, ByVal maximumValue As Integer)
        End Sub

        ''' <summary>Not reached: the callers check IsPlatformSupported first.</summary>
        Public Sub SetProgressState(ByVal state As TaskbarProgressBarState)
        End Sub
    End Class

    Public Class JumpList
        ''' <summary>Takes the path and ignores it: there is no shell jump list here.</summary>
        Public Shared Sub AddToRecent(ByVal destination As String)
        End Sub
    End Class

End Namespace
