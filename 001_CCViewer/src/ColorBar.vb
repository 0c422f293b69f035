''' <summary>
''' Rating bar drawn as blocks, one per step from Minimum to Maximum (0..10 for the reviews). The blocks
''' up to Value are filled in the colour that ColorList gives for Value (low values take the first
''' colours); the others show as empty frames. WidthThickness and HeightThickness are the share of a
''' block's width and of the bar's height left free around each block. Setting Value raises no event.
''' </summary>
Public Class ColorBar
    Inherits UserControl

    Public Enum enumOrientation
        Horizontal
    End Enum

    Public Enum BarStyle
        Block
    End Enum

    Private mColorList As List(Of Color)
    Private mMinimum As Integer = 0
    Private mMaximum As Integer = 10
    Private mValue As Integer = 0
    Private mWidthThickness As Single = 0.2!
    Private mHeightThickness As Single = 0.2!
    Private mReversed As Boolean = False
    Private mSmoothness As Integer = 0
    Private mOrientation As enumOrientation = enumOrientation.Horizontal
    Private mStyle As BarStyle = BarStyle.Block

    Public Sub New()
        ' Double buffering with all painting done in WM_PAINT and UserPaint keeps the drawing
        ' steady. ResizeRedraw repaints on every size change, because block widths depend on the
        ' client width.
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
    End Sub

    ''' <summary>Colours from low to high values; Nothing uses red, orange, green-yellow, green, dark green.</summary>
    Public Property ColorList() As List(Of Color)
        Get
            Return mColorList
        End Get
        Set(ByVal value As List(Of Color))
            mColorList = value
            Invalidate()
        End Set
    End Property

    Public Property Minimum() As Integer
        Get
            Return mMinimum
        End Get
        Set(ByVal value As Integer)
            mMinimum = value
            ' Assigning the stored value back through Value re-clamps it to the new range. For
            ' example, Value 3 becomes 5 when Minimum is set to 5.
            Me.Value = mValue
            Invalidate()
        End Set
    End Property

    Public Property Maximum() As Integer
        Get
            Return mMaximum
        End Get
        Set(ByVal value As Integer)
            mMaximum = value
            ' Value is re-clamped in the same way here. For example, Value 8 becomes 5 when
            ' Maximum is set to 5.
            Me.Value = mValue
            Invalidate()
        End Set
    End Property

    ''' <summary>Clamped to Minimum..Maximum.</summary>
    Public Property Value() As Integer
        Get
            Return mValue
        End Get
        Set(ByVal value As Integer)
            ' Min is applied before Max, so when Minimum exceeds Maximum the result is Minimum.
            mValue = Math.Max(mMinimum, Math.Min(mMaximum, value))
            Invalidate()
        End Set
    End Property

    Public Property WidthThickness() As Single
        Get
            Return mWidthThickness
        End Get
        Set(ByVal value As Single)
            mWidthThickness = value
            Invalidate()
        End Set
    End Property

    Public Property HeightThickness() As Single
        Get
            Return mHeightThickness
        End Get
        Set(ByVal value As Single)
            mHeightThickness = value
            Invalidate()
        End Set
    End Property

    ''' <summary>True fills the blocks from the right.</summary>
    Public Property Reversed() As Boolean
        Get
            Return mReversed
        End Get
        Set(ByVal value As Boolean)
            mReversed = value
            Invalidate()
        End Set
    End Property

    Public Property Smoothness() As Integer
        Get
            Return mSmoothness
        End Get
        Set(ByVal value As Integer)
            mSmoothness = value
        End Set
    End Property

    Public Property Orientation() As enumOrientation
        Get
            Return mOrientation
        End Get
        Set(ByVal value As enumOrientation)
            mOrientation = value
        End Set
    End Property

    Public Property Style() As BarStyle
        Get
            Return mStyle
        End Get
        Set(ByVal value As BarStyle)
            mStyle = value
        End Set
    End Property

    ''' <summary>The colour for Value: ColorList split evenly over Minimum+1..Maximum.</summary>
    Private Function ValueColor() As Color
        Dim lstColors As List(Of Color) = mColorList
        If lstColors Is Nothing OrElse lstColors.Count = 0 Then
            lstColors = New List(Of Color)({Color.Red, Color.Orange, Color.GreenYellow, Color.Green, Color.DarkGreen})
        End If
        ' Forcing at least one step avoids a division by zero when Maximum equals Minimum.
        Dim intSteps As Integer = Math.Max(1, mMaximum - mMinimum)
        ' Subtracting 1 maps Minimum+1..Maximum onto the colours. With 0..10 and five colours,
        ' Value 1 gives 0*5\10 = 0, Value 3 gives 2*5\10 = 1, and Value 10 gives 9*5\10 = 4.
        Dim intIndex As Integer = ((mValue - mMinimum - 1) * lstColors.Count) \ intSteps
        ' The clamp keeps the index inside the list when Value equals Minimum and the result would
        ' be negative.
        Return lstColors(Math.Max(0, Math.Min(lstColors.Count - 1, intIndex)))
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim intBlocks As Integer = mMaximum - mMinimum
        ' A range of zero or less draws nothing beyond the base painting.
        If intBlocks <= 0 Then Exit Sub
        Dim rect As Rectangle = ClientRectangle
        ' For example, a width of 200 with 10 blocks gives 20 per block. A WidthThickness of 0.2
        ' then leaves a gap of 2 on each side.
        Dim sngBlockWidth As Single = CSng(rect.Width / intBlocks)
        Dim sngGap As Single = sngBlockWidth * mWidthThickness / 2
        Dim sngMargin As Single = rect.Height * mHeightThickness / 2
        ' For example, a height of 30 with a HeightThickness of 0.2 gives a margin of 3 and a
        ' block height of 23. The extra -1 here and on the width keeps each frame's right and
        ' bottom edges inside its slot.
        Dim sngHeight As Single = rect.Height - 2 * sngMargin - 1
        ' A single brush in the colour for Value fills every filled block, so all filled blocks
        ' share one colour.
        Using oBrush As New SolidBrush(ValueColor())
            For i As Integer = 0 To intBlocks - 1
                ' Reversed only mirrors the drawing position. i still counts in fill order, so the
                ' filled blocks start from the right edge.
                Dim intPos As Integer = If(mReversed, intBlocks - 1 - i, i)
                Dim rectBlock As New RectangleF(rect.Left + intPos * sngBlockWidth + sngGap, rect.Top + sngMargin, _
                                                sngBlockWidth - 2 * sngGap - 1, sngHeight)
                ' For example, Value 3 with Minimum 0 fills blocks 0 to 2 and draws the rest as
                ' frames.
                If i < mValue - mMinimum Then
                    e.Graphics.FillRectangle(oBrush, rectBlock)
                Else
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, rectBlock.X, rectBlock.Y, rectBlock.Width, rectBlock.Height)
                End If
            Next
        End Using
    End Sub
End Class
