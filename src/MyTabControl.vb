''' <summary>
''' A TabControl that draws its tab headers in its own colours and font. HeaderHeight and
''' HeaderWidth are the ItemSize the designers give with them: HeaderHeight is ItemSize.Width and
''' HeaderWidth is ItemSize.Height.
''' </summary>
Public Class MyTabControl
    Inherits TabControl

    ''' <summary>
    ''' The default MiddleCenter sets both HorizontalCenter and VerticalCenter in OnDrawItem, so
    ''' header text starts centred both ways.
    ''' </summary>
    Private _HeaderAlignment As ContentAlignment = ContentAlignment.MiddleCenter
    Private _HeaderBackColor As Color = SystemColors.Control
    ''' <summary>
    ''' The setter stores the given Font object as it is, and this control never disposes it, so the
    ''' caller keeps ownership.
    ''' </summary>
    Private _HeaderFont As Font = Control.DefaultFont
    Private _HeaderForeColor As Color = SystemColors.ControlText
    Private _HeaderSelectedBackColor As Color = SystemColors.Window
    Private _HeaderSelectedForeColor As Color = SystemColors.ControlText

    Public Sub New()
        ' OwnerDrawFixed makes the control call OnDrawItem once for each tab header, and every tab
        ' gets the same ItemSize.
        Me.DrawMode = TabDrawMode.OwnerDrawFixed
    End Sub

    Public Property HeaderAlignment() As ContentAlignment
        Get
            Return _HeaderAlignment
        End Get
        Set(ByVal value As ContentAlignment)
            _HeaderAlignment = value
            ' Each colour, font and alignment setter invalidates so that the headers are redrawn
            ' with the new value at once.
            Me.Invalidate()
        End Set
    End Property

    Public Property HeaderBackColor() As Color
        Get
            Return _HeaderBackColor
        End Get
        Set(ByVal value As Color)
            _HeaderBackColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property HeaderFont() As Font
        Get
            Return _HeaderFont
        End Get
        Set(ByVal value As Font)
            _HeaderFont = value
            Me.Invalidate()
        End Set
    End Property

    Public Property HeaderForeColor() As Color
        Get
            Return _HeaderForeColor
        End Get
        Set(ByVal value As Color)
            _HeaderForeColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property HeaderSelectedBackColor() As Color
        Get
            Return _HeaderSelectedBackColor
        End Get
        Set(ByVal value As Color)
            _HeaderSelectedBackColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property HeaderSelectedForeColor() As Color
        Get
            Return _HeaderSelectedForeColor
        End Get
        Set(ByVal value As Color)
            _HeaderSelectedForeColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property HeaderHeight() As Integer
        Get
            Return Me.ItemSize.Width
        End Get
        Set(ByVal value As Integer)
            ' Only one dimension is replaced and the other is kept: with ItemSize 60x20, setting
            ' HeaderHeight to 30 gives ItemSize 30x20.
            Me.ItemSize = New Size(value, Me.ItemSize.Height)
        End Set
    End Property

    Public Property HeaderWidth() As Integer
        Get
            Return Me.ItemSize.Height
        End Get
        Set(ByVal value As Integer)
            Me.ItemSize = New Size(Me.ItemSize.Width, value)
        End Set
    End Property

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        ' If no tab is selected, SelectedIndex is -1, so no header matches and every header takes
        ' the normal colours.
        Dim selected As Boolean = (e.Index = Me.SelectedIndex)
        Dim back As Color = _HeaderBackColor
        Dim fore As Color = _HeaderForeColor
        If selected Then
            back = _HeaderSelectedBackColor
            fore = _HeaderSelectedForeColor
        End If
        Using b As New SolidBrush(back)
            ' The whole tab rectangle is filled before the text is drawn, so any older text is
            ' covered.
            e.Graphics.FillRectangle(b, e.Bounds)
        End Using
        ' ContentAlignment is one bit per place: columns Left/Center/Right, rows Top/Middle/Bottom.
        Dim flags As TextFormatFlags = TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
        ' Only centre and right need a flag, because left and top are the TextFormatFlags
        ' defaults. For example, MiddleRight passes the Right and Middle tests and gives Right
        ' plus VerticalCenter, while TopLeft adds no placement flag.
        If (_HeaderAlignment And (ContentAlignment.TopCenter Or ContentAlignment.MiddleCenter Or ContentAlignment.BottomCenter)) <> 0 Then flags = flags Or TextFormatFlags.HorizontalCenter
        If (_HeaderAlignment And (ContentAlignment.TopRight Or ContentAlignment.MiddleRight Or ContentAlignment.BottomRight)) <> 0 Then flags = flags Or TextFormatFlags.Right
        If (_HeaderAlignment And (ContentAlignment.MiddleLeft Or ContentAlignment.MiddleCenter Or ContentAlignment.MiddleRight)) <> 0 Then flags = flags Or TextFormatFlags.VerticalCenter
        If (_HeaderAlignment And (ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight)) <> 0 Then flags = flags Or TextFormatFlags.Bottom
        ' The 2-pixel inset keeps text off the left and right edges. Text that is too long ends in
        ' an ellipsis, and NoPrefix shows "&" as itself.
        TextRenderer.DrawText(e.Graphics, Me.TabPages(e.Index).Text, _HeaderFont, Rectangle.Inflate(e.Bounds, -2, 0), fore, flags)
        ' The base call comes after the custom drawing, so any DrawItem handlers run last and can
        ' paint on top.
        MyBase.OnDrawItem(e)
    End Sub

End Class
