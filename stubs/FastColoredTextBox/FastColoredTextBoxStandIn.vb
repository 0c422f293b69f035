' STAND-IN for FastColoredTextBox (namespace FastColoredTextBoxNS), a code editor control that is not
' served here. It is a plain editable RichTextBox with the members the program sets. Its TextChanged
' carries the changed range; Range.SetStyle colours the regex matches inside that range with the
' style's brush and font style. The cosmetic editor settings are kept but draw nothing of their own.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace FastColoredTextBoxNS

    Public Enum Language
        Custom
        VB
    End Enum

    Public MustInherit Class Style
    End Class

    Public Class TextStyle
        Inherits Style
        Public ForeBrush As Brush
        Public BackgroundBrush As Brush
        Public FontStyle As FontStyle

        Public Sub New(ByVal foreBrush As Brush, ByVal backgroundBrush As Brush, ByVal fontStyle As FontStyle)
            Me.ForeBrush = foreBrush
            Me.BackgroundBrush = backgroundBrush
            Me.FontStyle = fontStyle
        End Sub
    End Class

    ''' <summary>A stretch of the text box's text, from Start (character index) over Length characters.</summary>
    Public Class Range
        Private mTextBox As FastColoredTextBox
        Private mStart As Integer
        Private mLength As Integer

        Public Sub New(ByVal tb As FastColoredTextBox, ByVal Start As Integer, ByVal Length As Integer)
            mTextBox = tb
            mStart = Start
            mLength = Length
        End Sub

        Public ReadOnly Property Text As String
            Get
                Return mTextBox.Text.Substring(mStart, mLength)
            End Get
        End Property

        ''' <summary>Applies the style to every match of regexPattern inside this range.</summary>
        Public Sub SetStyle(ByVal oStyle As Style, ByVal regexPattern As String, ByVal options As RegexOptions)
            Dim oTextStyle As TextStyle = TryCast(oStyle, TextStyle)
            If oTextStyle Is Nothing Then Exit Sub
            For Each oMatch As Match In Regex.Matches(Text, regexPattern, options)
                mTextBox.ColourText(mStart + oMatch.Index, oMatch.Length, oTextStyle)
            Next
        End Sub
    End Class

    Public Class TextChangedEventArgs
        Inherits EventArgs
        Private mChangedRange As Range

        Public Sub New(ByVal ChangedRange As Range)
            mChangedRange = ChangedRange
        End Sub

        Public ReadOnly Property ChangedRange As Range
            Get
                Return mChangedRange
            End Get
        End Property
    End Class

    Public Class FastColoredTextBox
        Inherits RichTextBox
        Implements ISupportInitialize

        Private mStyling As Boolean = False
        Private mLastText As String = ""

        Public Property AutoScrollMinSize As Size
        Public Property BackBrush As Brush
        Public Property CharHeight As Integer = 14
        Public Property CharWidth As Integer = 8
        Public Property DisabledColor As Color
        Public Property IsReplaceMode As Boolean
        Public Property Language As Language = Language.Custom
        Public Property Paddings As Padding
        ''' <summary>Colour of the selection highlight (not the text colour of the selection).</summary>
        Public Shadows Property SelectionColor As Color = Color.Blue
        Public Property Zoom As Integer = 100

        Public Shadows Event TextChanged As EventHandler(Of TextChangedEventArgs)

        Public Sub New()
            AcceptsTab = True
            DetectUrls = False
            WordWrap = False
            Font = New Font(FontFamily.GenericMonospace, 10)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>The changed range runs from the first to the last line that differs from the text before.</summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If mStyling Then Exit Sub
            Dim strText As String = Text
            Dim intStart As Integer = 0
            Dim intMax As Integer = Math.Min(strText.Length, mLastText.Length)
            While intStart < intMax AndAlso strText(intStart) = mLastText(intStart)
                intStart += 1
            End While
            Dim intEndNew As Integer = strText.Length
            Dim intEndOld As Integer = mLastText.Length
            While intEndNew > intStart AndAlso intEndOld > intStart AndAlso strText(intEndNew - 1) = mLastText(intEndOld - 1)
                intEndNew -= 1
                intEndOld -= 1
            End While
            mLastText = strText
            If intStart > 0 Then intStart = strText.LastIndexOf(ControlChars.Lf, intStart - 1) + 1
            Dim intLineEnd As Integer = If(intEndNew < strText.Length, strText.IndexOf(ControlChars.Lf, intEndNew), -1)
            If intLineEnd < 0 Then intLineEnd = strText.Length
            ' The changed lines start unstyled (typed text would otherwise take on the colour of the
            ' word before it); the handler then styles its matches again.
            ColourText(intStart, intLineEnd - intStart, Nothing)
            RaiseEvent TextChanged(Me, New TextChangedEventArgs(New Range(Me, intStart, intLineEnd - intStart)))
        End Sub

        ''' <summary>Colours a stretch with the style, or with the box's own colour and font when oStyle is Nothing.</summary>
        Friend Sub ColourText(ByVal intStart As Integer, ByVal intLength As Integer, ByVal oStyle As TextStyle)
            Dim intSelStart As Integer = SelectionStart
            Dim intSelLength As Integer = SelectionLength
            mStyling = True
            Try
                [Select](intStart, intLength)
                If oStyle Is Nothing Then
                    MyBase.SelectionColor = ForeColor
                    SelectionFont = Font
                Else
                    Dim oSolid As SolidBrush = TryCast(oStyle.ForeBrush, SolidBrush)
                    If oSolid IsNot Nothing Then MyBase.SelectionColor = oSolid.Color
                    If oStyle.FontStyle <> FontStyle.Regular Then SelectionFont = New Font(Font, oStyle.FontStyle)
                End If
                [Select](intSelStart, intSelLength)
            Finally
                mStyling = False
            End Try
        End Sub
    End Class

End Namespace
