' STAND-IN for MSScriptControl (the COM VBScript host msscript.ocx and its interop assembly).
' There is no VBScript engine here, so this plain stand-in runs no script. It keeps what the program
' hands over (language, timeout, objects, code) so that the program runs:
' - AddCode keeps the code and notes the Sub/Function procedures it defines.
' - Run of a procedure that the added code does not define does nothing; a defined procedure whose
'   body holds no statement (only blank or comment lines) has nothing to run and returns Nothing;
'   any other procedure raises NotSupportedException.
' - ExecuteStatement raises NotSupportedException (the callers show it in their Try/Catch).
Imports System.Text.RegularExpressions

Namespace MSScriptControl

    Public Class ScriptControlClass
        Private mLanguage As String = ""
        Private mTimeout As Integer = 10000
        Private mObjects As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private mCode As New System.Text.StringBuilder
        Private mProcedures As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Private Const NO_ENGINE As String = "No VBScript engine is available on this system (MSScriptControl stand-in); the script was not run."

        Public Property Language As String
            Get
                Return mLanguage
            End Get
            Set(ByVal value As String)
                mLanguage = value
            End Set
        End Property

        Public Property Timeout As Integer
            Get
                Return mTimeout
            End Get
            Set(ByVal value As Integer)
                mTimeout = value
            End Set
        End Property

        Public Sub AddObject(ByVal Name As String, ByVal [Object] As Object, Optional ByVal AddMembers As Boolean = False)
            mObjects(Name) = [Object]
        End Sub

        ''' <summary>Keeps the code and the bodies of the procedures it defines, by name.</summary>
        Public Sub AddCode(ByVal Code As String)
            mCode.AppendLine(Code)
            Dim rxProc As New Regex("^\s*(?:(?:Public|Private)\s+)?(Sub|Function)\s+(\w+)[^\r\n]*\r?\n(.*?)^\s*End\s+\1\b", _
                                    RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.Singleline)
            For Each oMatch As Match In rxProc.Matches(Code)
                mProcedures(oMatch.Groups(2).Value) = oMatch.Groups(3).Value
            Next
        End Sub

        Public Function Run(ByVal ProcedureName As String, ByVal ParamArray Parameters() As Object) As Object
            If Not mProcedures.ContainsKey(ProcedureName) Then Return Nothing
            For Each strLine As String In mProcedures(ProcedureName).Split(New Char() {ChrW(10)})
                strLine = strLine.Trim()
                If strLine <> "" AndAlso Not strLine.StartsWith("'") AndAlso Not strLine.StartsWith("rem ", StringComparison.OrdinalIgnoreCase) Then
                    Throw New NotSupportedException(NO_ENGINE & " (" & ProcedureName & ")")
                End If
            Next
            Return Nothing
        End Function

        Public Sub ExecuteStatement(ByVal Statement As String)
            Throw New NotSupportedException(NO_ENGINE)
        End Sub
    End Class

    Public Class ScriptControl
        Inherits ScriptControlClass
    End Class

End Namespace
