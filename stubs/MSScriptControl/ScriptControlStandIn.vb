' STAND-IN for MSScriptControl (the COM VBScript host msscript.ocx and its interop assembly).
' There is no VBScript engine here: the Visual Basic compiler (NuGet Microsoft.CodeAnalysis.VisualBasic)
' runs the scripts. A script becomes a Visual Basic module (Option Strict Off, Option Explicit Off,
' Imports Microsoft.VisualBasic): its Sub/Function blocks at module level, the other statements of
' ExecuteStatement in one Sub that is run. Only what VBScript writes and Visual Basic refuses is
' rewritten: "Set x = ..." loses Set, Wend becomes End While, a call with arguments and no
' parentheses gets them.
' - AddObject: the object is a module-level variable of that name; with AddMembers its public
'   members can also be called without the prefix.
' - AddCode: its procedures can be called from ExecuteStatement and by Run (names in any case);
'   Run of a procedure that no code defines does nothing.
' - A compile or run-time error is raised as an exception with the script's line and text.
' - Timeout is kept, not applied.
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.VisualBasic

Namespace MSScriptControl

    Public Class ScriptControlClass
        Private mLanguage As String = ""
        Private mTimeout As Integer = 10000
        Private mObjects As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private mMemberObjects As New List(Of String)
        Private mCode As New List(Of String)
        Private mProcedures As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ' The compiled added code, until code or objects change.
        Private mModule As Type
        ' The script lines of the numbers that the compiled statements note as they start.
        Private mMarks As New Dictionary(Of Type, List(Of String))

        Private Const MAIN_SUB As String = "ScriptStatements_"
        Private Shared ReadOnly rxProcStart As New Regex("^\s*(?:(?:Public|Private)\s+)?(?:Sub|Function)\s+(\w+)", RegexOptions.IgnoreCase)
        Private Shared ReadOnly rxProcEnd As New Regex("^\s*End\s+(?:Sub|Function)\b", RegexOptions.IgnoreCase)
        Private Shared ReadOnly rxIf As New Regex("^(\s*(?:Else)?If\s.+?\sThen\s+)(\S.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly rxNoMark As New Regex("^\s*(?:(?:Case|Else|ElseIf|End|Next|Loop|Sub|Function|Private|Public|Rem)\b|'|$)", RegexOptions.IgnoreCase)
        Private Shared ReadOnly rxSet As New Regex("^(\s*)Set\s+", RegexOptions.IgnoreCase)
        Private Shared ReadOnly rxWend As New Regex("^(\s*)Wend\b", RegexOptions.IgnoreCase)
        Private Shared ReadOnly rxCall As New Regex("^(\s*)(?!(?:Dim|ReDim|Const|If|ElseIf|Else|End|For|Next|Do|Loop|While|Select|Case|With|Sub|Function|Exit|Call|Private|Public|Option|On|Erase|Rem|Return|Resume|GoTo|Error|Static|Randomize|Stop)\b)(\.?[A-Za-z_]\w*(?:\.\w+)*)\s+(?![=.])(\S.*?)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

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
            If AddMembers Then mMemberObjects.Add(Name)
            mModule = Nothing
        End Sub

        Public Sub AddCode(ByVal Code As String)
            mCode.Add(Code)
            For Each strLine As String In Code.Split(ControlChars.Lf)
                Dim oStart As Match = rxProcStart.Match(strLine)
                If oStart.Success Then mProcedures.Add(oStart.Groups(1).Value)
            Next
            mModule = Nothing
        End Sub

        Public Function Run(ByVal ProcedureName As String, ByVal ParamArray Parameters() As Object) As Object
            If Not mProcedures.Contains(ProcedureName) Then Return Nothing
            If mModule Is Nothing Then mModule = Compile("")
            Return Invoke(mModule, mModule.GetMethod(ProcedureName, BindingFlags.Public Or BindingFlags.Static Or BindingFlags.IgnoreCase), Parameters)
        End Function

        Public Sub ExecuteStatement(ByVal Statement As String)
            Dim oType As Type = Compile(Statement)
            Invoke(oType, oType.GetMethod(MAIN_SUB), New Object() {})
        End Sub

        ''' <summary>Compiles the added code and Statements into the module Script and sets its object variables.</summary>
        Private Function Compile(ByVal Statements As String) As Type
            ' Each piece of the module with the script line it comes from ("Line n (text)"), or Nothing.
            Dim lstModule As New List(Of KeyValuePair(Of String, String)) From {New KeyValuePair(Of String, String)("Public Module Script", Nothing)}
            Dim lstProcs As New List(Of KeyValuePair(Of String, String))
            Dim lstMain As New List(Of KeyValuePair(Of String, String))
            Dim lstNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Dim lstMarks As New List(Of String)
            For Each strCode As String In mCode.Concat({Statements})
                Dim vLines() As String = strCode.Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
                Dim Origin As Func(Of Integer, String) = Function(n) "Line " & (n + 1) & " (" & vLines(n).Trim() & ")"
                Dim blnInProc As Boolean = False
                Dim i As Integer = 0
                While i < vLines.Length
                    ' A logical line with its continuation lines, rewritten as one.
                    Dim intFirst As Integer = i
                    Dim strLine As String = vLines(i)
                    While SplitComment(strLine)(0).TrimEnd().EndsWith(" _") AndAlso i + 1 < vLines.Length
                        i += 1
                        strLine &= vbLf & vLines(i)
                    End While
                    i += 1
                    Dim oStart As Match = rxProcStart.Match(strLine)
                    If oStart.Success Then blnInProc = True : lstNames.Add(oStart.Groups(1).Value)
                    Dim lstTarget As List(Of KeyValuePair(Of String, String)) = If(blnInProc, lstProcs, lstMain)
                    If rxProcEnd.IsMatch(strLine) Then blnInProc = False
                    Dim strRewritten As String = RewriteLine(strLine)
                    ' A statement line first notes its number, for the run-time errors.
                    If Not rxNoMark.IsMatch(strRewritten) Then
                        strRewritten = "ScriptLine_ = " & lstMarks.Count & " : " & strRewritten
                        lstMarks.Add(Origin(intFirst))
                    End If
                    For Each strPart As String In strRewritten.Split(ControlChars.Lf)
                        lstTarget.Add(New KeyValuePair(Of String, String)(strPart, Origin(intFirst)))
                        intFirst += 1
                    Next
                End While
            Next

            lstModule.Add(New KeyValuePair(Of String, String)("Public ScriptLine_ As Integer", Nothing))
            For Each strName As String In mObjects.Keys
                lstModule.Add(New KeyValuePair(Of String, String)("Public [" & strName & "] As Object", Nothing))
            Next
            ' The public members of the objects added with AddMembers, unless the code defines the name.
            For Each strObject As String In mMemberObjects
                For Each oMember As MemberInfo In mObjects(strObject).GetType().GetMembers()
                    Dim strCall As String = "CallByName([" & strObject & "], """ & oMember.Name & """, CallType."
                    If oMember.DeclaringType Is GetType(Object) OrElse lstNames.Contains(oMember.Name) Then
                    ElseIf TypeOf oMember Is MethodInfo AndAlso Not CType(oMember, MethodInfo).IsSpecialName Then
                        lstNames.Add(oMember.Name)
                        lstModule.Add(New KeyValuePair(Of String, String)("Public Function [" & oMember.Name & "](ParamArray Args() As Object) As Object" & vbLf & "Return " & strCall & "Method, Args)" & vbLf & "End Function", Nothing))
                    ElseIf TypeOf oMember Is PropertyInfo Then
                        lstNames.Add(oMember.Name)
                        lstModule.Add(New KeyValuePair(Of String, String)("Public Property [" & oMember.Name & "] As Object" & vbLf & "Get" & vbLf & "Return " & strCall & "Get)" & vbLf & "End Get" & vbLf & "Set(v As Object)" & vbLf & strCall & "Let, v)" & vbLf & "End Set" & vbLf & "End Property", Nothing))
                    End If
                Next
            Next
            lstModule.AddRange(lstProcs)
            lstModule.Add(New KeyValuePair(Of String, String)("Public Sub " & MAIN_SUB & "()", Nothing))
            lstModule.AddRange(lstMain)
            lstModule.Add(New KeyValuePair(Of String, String)("End Sub" & vbLf & "End Module", Nothing))
            Dim lstOrigins As New List(Of String)
            For Each oPiece As KeyValuePair(Of String, String) In lstModule
                lstOrigins.AddRange(Enumerable.Repeat(oPiece.Value, oPiece.Key.Split(ControlChars.Lf).Length))
            Next

            Dim oReferences As IEnumerable(Of MetadataReference) = AppDomain.CurrentDomain.GetAssemblies() _
                .Where(Function(a) Not a.IsDynamic AndAlso a.Location <> "") _
                .Select(Function(a) MetadataReference.CreateFromFile(a.Location))
            Dim oOptions As New VisualBasicCompilationOptions(OutputKind.DynamicallyLinkedLibrary,
                globalImports:=GlobalImport.Parse("System", "Microsoft.VisualBasic"), optionStrict:=OptionStrict.Off, optionExplicit:=False)
            Dim oSource As Text.SourceText = Text.SourceText.From(String.Join(vbLf, lstModule.Select(Function(p) p.Key)), System.Text.Encoding.UTF8)
            Dim oCompilation As VisualBasicCompilation = VisualBasicCompilation.Create("Script" & Guid.NewGuid().ToString("N"),
                {VisualBasicSyntaxTree.ParseText(oSource, path:="script.vb")}, oReferences, oOptions)
            Using stmPE As New IO.MemoryStream
                Dim oResult As Emit.EmitResult = oCompilation.Emit(stmPE)
                If Not oResult.Success Then
                    Dim oError As Diagnostic = oResult.Diagnostics.First(Function(d) d.Severity = DiagnosticSeverity.Error)
                    Throw New Exception(ScriptMessage(oError.GetMessage(), lstOrigins(oError.Location.GetLineSpan().StartLinePosition.Line)))
                End If
                Dim oType As Type = Assembly.Load(stmPE.ToArray()).GetType("Script")
                mMarks(oType) = lstMarks
                For Each oObject As KeyValuePair(Of String, Object) In mObjects
                    oType.GetField(oObject.Key).SetValue(Nothing, oObject.Value)
                Next
                Return oType
            End Using
        End Function

        ''' <summary>Runs a procedure of the module Script; an error in it comes with the script line it stopped in.</summary>
        Private Function Invoke(ByVal Script As Type, ByVal Procedure As MethodInfo, ByVal Parameters() As Object) As Object
            Script.GetField("ScriptLine_").SetValue(Nothing, -1)
            Try
                Return Procedure.Invoke(Nothing, Parameters)
            Catch ex As TargetInvocationException
                Dim intMark As Integer = CInt(Script.GetField("ScriptLine_").GetValue(Nothing))
                Throw New Exception(ScriptMessage(ex.InnerException.Message, If(intMark < 0, Nothing, mMarks(Script)(intMark))), ex.InnerException)
            End Try
        End Function

        Private Shared Function ScriptMessage(ByVal Message As String, ByVal Origin As String) As String
            If Origin Is Nothing Then Return Message
            Return Origin & ": " & Message
        End Function

        ''' <summary>The line (with its continuation lines) as Visual Basic takes it: Set dropped, Wend as End While, calls with their arguments in parentheses.</summary>
        Private Shared Function RewriteLine(ByVal Line As String) As String
            Dim vParts() As String = SplitComment(Line)
            ' The statements of the line are split at the colons outside strings.
            Dim lstStatements As New List(Of String)
            Dim intStart As Integer = 0
            Dim blnInString As Boolean = False
            For i As Integer = 0 To vParts(0).Length - 1
                If vParts(0)(i) = """"c Then blnInString = Not blnInString
                If vParts(0)(i) = ":"c AndAlso Not blnInString Then
                    lstStatements.Add(RewriteStatement(vParts(0).Substring(intStart, i - intStart)))
                    intStart = i + 1
                End If
            Next
            lstStatements.Add(RewriteStatement(vParts(0).Substring(intStart)))
            Return String.Join(":", lstStatements) & vParts(1)
        End Function

        Private Shared Function RewriteStatement(ByVal Statement As String) As String
            ' A single-line If: its Then and Else parts.
            Dim oIf As Match = rxIf.Match(Statement)
            If oIf.Success Then
                Dim vParts() As String = Regex.Split(oIf.Groups(2).Value, "(\sElse\s+)", RegexOptions.IgnoreCase)
                For i As Integer = 0 To vParts.Length - 1 Step 2
                    vParts(i) = RewriteStatement(vParts(i))
                Next
                Return oIf.Groups(1).Value & String.Join("", vParts)
            End If
            Statement = rxWend.Replace(rxSet.Replace(Statement, "$1"), "$1End While")
            Dim oCall As Match = rxCall.Match(Statement)
            If oCall.Success Then Statement = oCall.Groups(1).Value & oCall.Groups(2).Value & "(" & oCall.Groups(3).Value & ")"
            Return Statement
        End Function

        ''' <summary>The code of Line and its comment (from the first ' outside a string on, or "").</summary>
        Private Shared Function SplitComment(ByVal Line As String) As String()
            Dim blnInString As Boolean = False
            For i As Integer = 0 To Line.Length - 1
                If Line(i) = """"c Then blnInString = Not blnInString
                If Line(i) = "'"c AndAlso Not blnInString Then Return {Line.Substring(0, i), Line.Substring(i)}
            Next
            Return {Line, ""}
        End Function
    End Class

    Public Class ScriptControl
        Inherits ScriptControlClass
    End Class

End Namespace
