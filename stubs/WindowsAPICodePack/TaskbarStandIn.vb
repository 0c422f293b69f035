' STAND-IN for Microsoft.WindowsAPICodePack.Shell (Windows 7 taskbar progress and jump list).
' The real library is not served here and talks to the Windows shell through COM. This plain stand-in
' keeps only the members the program calls. IsPlatformSupported is False (there is no Windows taskbar),
' so the callers skip the progress calls; the progress state and the recent-file list are only kept here.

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
        Private mProgressValue As Integer
        Private mProgressMaximum As Integer
        Private mProgressState As TaskbarProgressBarState = TaskbarProgressBarState.NoProgress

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

        Public Sub SetProgressValue(ByVal currentValue As Integer, ByVal maximumValue As Integer)
            mProgressValue = currentValue
            mProgressMaximum = maximumValue
            mProgressState = TaskbarProgressBarState.Normal
        End Sub

        Public Sub SetProgressState(ByVal state As TaskbarProgressBarState)
            mProgressState = state
            If state = TaskbarProgressBarState.NoProgress Then mProgressValue = 0
        End Sub
    End Class

    Public Class JumpList
        Private Shared mRecent As New List(Of String)

        ''' <summary>Keeps the path at the top of the recent list (no shell jump list here).</summary>
        Public Shared Sub AddToRecent(ByVal destination As String)
            mRecent.Remove(destination)
            mRecent.Insert(0, destination)
        End Sub
    End Class

End Namespace
