''' <summary>
''' Holds a temp folder path under the system temp directory; the trailing backslash lets callers
''' append file names directly.
''' </summary>
Module Globals
    Public TempFolder As String = IO.Path.GetTempPath() & "CCViewer3\"

End Module
