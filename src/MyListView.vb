''' <summary>
''' A ListView that draws its own rows: selected rows in ItemHighlightColor while the list has the
''' focus and in ItemNotFocusedHighlighColor when it has not, and grid lines in GridLineColor
''' unless UseDefaultGridLines leaves them to the list itself.
''' </summary>
Public Class MyListView
    Inherits ListView

    Private _GridLineColor As Color = SystemColors.ControlLight
    Private _ItemHighlightColor As Color = SystemColors.Highlight
    Private _ItemNotFocusedHighlighColor As Color = SystemColors.MenuBar
    Private _UseDefaultGridLines As Boolean = False
    Private _GridLines As Boolean = False

    Public Sub New()
        Me.OwnerDraw = True
        Me.DoubleBuffered = True
    End Sub

    Public Property GridLineColor() As Color
        Get
            Return _GridLineColor
        End Get
        Set(ByVal value As Color)
            _GridLineColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property ItemHighlightColor() As Color
        Get
            Return _ItemHighlightColor
        End Get
        Set(ByVal value As Color)
            _ItemHighlightColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property ItemNotFocusedHighlighColor() As Color
        Get
            Return _ItemNotFocusedHighlighColor
        End Get
        Set(ByVal value As Color)
            _ItemNotFocusedHighlighColor = value
            Me.Invalidate()
        End Set
    End Property

    ' The list's own grid lines are on only while UseDefaultGridLines is set; otherwise the rows
    ' draw them in GridLineColor.
    Public Shadows Property GridLines() As Boolean
        Get
            Return _GridLines
        End Get
        Set(ByVal value As Boolean)
            _GridLines = value
            MyBase.GridLines = value And _UseDefaultGridLines
            Me.Invalidate()
        End Set
    End Property

    Public Property UseDefaultGridLines() As Boolean
        Get
            Return _UseDefaultGridLines
        End Get
        Set(ByVal value As Boolean)
            _UseDefaultGridLines = value
            MyBase.GridLines = _GridLines And value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnDrawColumnHeader(ByVal e As DrawListViewColumnHeaderEventArgs)
        e.DrawDefault = True
        MyBase.OnDrawColumnHeader(e)
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawListViewItemEventArgs)
        ' Details rows are drawn cell by cell in OnDrawSubItem.
        If Me.View <> View.Details Then e.DrawDefault = True
        MyBase.OnDrawItem(e)
    End Sub

    Protected Overrides Sub OnDrawSubItem(ByVal e As DrawListViewSubItemEventArgs)
        Dim cell As Rectangle = e.Bounds
        ' The first cell's bounds can span the whole row.
        If e.ColumnIndex = 0 Then cell.Width = Me.Columns(0).Width
        Dim back As Color = e.Item.BackColor
        If e.Item.Selected And (Me.FullRowSelect Or e.ColumnIndex = 0) Then
            If Me.Focused Then back = _ItemHighlightColor Else back = _ItemNotFocusedHighlighColor
        End If
        Using b As New SolidBrush(back)
            e.Graphics.FillRectangle(b, cell)
        End Using
        Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine
        Select Case e.Header.TextAlign
            Case HorizontalAlignment.Right
                flags = flags Or TextFormatFlags.Right
            Case HorizontalAlignment.Center
                flags = flags Or TextFormatFlags.HorizontalCenter
        End Select
        TextRenderer.DrawText(e.Graphics, e.SubItem.Text, e.Item.Font, Rectangle.Inflate(cell, -2, 0), e.Item.ForeColor, flags)
        If _GridLines And Not _UseDefaultGridLines Then
            Using p As New Pen(_GridLineColor)
                e.Graphics.DrawLine(p, cell.Left, cell.Bottom - 1, cell.Right - 1, cell.Bottom - 1)
                e.Graphics.DrawLine(p, cell.Right - 1, cell.Top, cell.Right - 1, cell.Bottom - 1)
            End Using
        End If
        MyBase.OnDrawSubItem(e)
    End Sub

    ' Mono can leave the header under the rows of a list that was hidden; laying the list out
    ' again when it shows puts the header back on top.
    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            Me.BeginUpdate()
            Me.EndUpdate()
        End If
    End Sub

    ' The highlight colour depends on the focus, so the rows are redrawn when it changes.
    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        Me.Invalidate()
    End Sub

End Class
