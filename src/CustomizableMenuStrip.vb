''' <summary>
''' A MenuStrip painted with the colours of an AppearanceControl. Its drop-downs take the same
''' renderer.
''' </summary>
Public Class CustomizableMenuStrip
    Inherits MenuStrip

    ''' <summary>
    ''' Backing field for Appearance; setting it through the property also swaps the strip's
    ''' renderer.
    ''' </summary>
    Private _Appearance As AppearanceControl

    ''' <summary>
    ''' The value must not be Nothing, because its Renderer is read at once; the strip then paints
    ''' with that control's colours.
    ''' </summary>
    Public Property Appearance() As AppearanceControl
        Get
            Return _Appearance
        End Get
        Set(ByVal value As AppearanceControl)
            _Appearance = value
            ' The renderer reads the colour groups each time it paints, so later changes to the
            ' AppearanceControl's colours show without assigning the property again.
            Me.Renderer = value.Renderer
        End Set
    End Property

    ''' <summary>
    ''' The base handling runs first, then each drop-down item added straight to the strip gets a
    ''' DropDownOpening handler; items deeper in its sub-menus are reached by SetDropDownRenderer
    ''' when it opens.
    ''' </summary>
    Protected Overrides Sub OnItemAdded(ByVal e As ToolStripItemEventArgs)
        MyBase.OnItemAdded(e)
        ' Only drop-down items own a drop-down, so separators and plain items added to the strip
        ' are left alone.
        If TypeOf e.Item Is ToolStripDropDownItem Then
            AddHandler CType(e.Item, ToolStripDropDownItem).DropDownOpening, AddressOf Item_DropDownOpening
        End If
    End Sub

    ' A drop-down and those below it take the strip's renderer as it opens (Mono does not pass
    ' the renderer on by itself).
    Private Sub Item_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs)
        ' The sender is the item whose handler was attached in OnItemAdded, so the cast always
        ' holds.
        SetDropDownRenderer(CType(sender, ToolStripDropDownItem))
    End Sub

    ''' <summary>
    ''' Recursive: gives this item's drop-down the strip's current renderer, then does the same for
    ''' each child that has entries. For example, opening File with a Recent sub-menu sets both
    ''' drop-downs in one pass. Me.Renderer is read on every call, so a renderer set later through
    ''' Appearance reaches the sub-menus at their next opening.
    ''' </summary>
    Private Sub SetDropDownRenderer(ByVal item As ToolStripDropDownItem)
        item.DropDown.Renderer = Me.Renderer
        For Each child As ToolStripItem In item.DropDownItems
            ' Children with no entries are skipped, so only sub-menus that have items are touched.
            If TypeOf child Is ToolStripDropDownItem AndAlso CType(child, ToolStripDropDownItem).HasDropDownItems Then
                SetDropDownRenderer(CType(child, ToolStripDropDownItem))
            End If
        Next
    End Sub

End Class

''' <summary>
''' The colours of a CustomizableMenuStrip, in groups as the themes name them. Renderer paints
''' with a colour table that reads these values each time it paints, so colours set after the
''' form is built show at the next repaint. A colour never set keeps the standard one.
''' </summary>
Public Class AppearanceControl
    Inherits System.ComponentModel.Component

    Public Enum enumPresetStyles
        Custom
    End Enum

    Public Property Preset As enumPresetStyles = enumPresetStyles.Custom
    ''' <summary>
    ''' Each group is created once per instance, and the colour table reads these same objects, so
    ''' setting a property on a group changes what is painted.
    ''' </summary>
    Public ReadOnly Property ButtonAppearance As New ButtonColors
    Public ReadOnly Property GripAppearance As New GripColors
    Public ReadOnly Property ImageMarginAppearance As New ImageMarginColors
    Public ReadOnly Property MenuItemAppearance As New MenuItemColors
    Public ReadOnly Property MenuStripAppearance As New MenuStripColors
    Public ReadOnly Property SeparatorAppearance As New SeparatorColors
    Public ReadOnly Property ToolStripAppearance As New ToolStripColors
    ''' <summary>
    ''' Assigned only in the constructor, so the renderer and its colour table stay tied to this
    ''' instance.
    ''' </summary>
    Public ReadOnly Property Renderer As ToolStripProfessionalRenderer

    ''' <summary>
    ''' The colour table gets Me so that every colour it returns comes from this control's groups.
    ''' </summary>
    Public Sub New()
        Renderer = New AppearanceRenderer(New AppearanceColorTable(Me))
    End Sub

    Public Class ButtonColors
        Public ReadOnly Property SelectedAppearance As New ButtonStateColors
        Public ReadOnly Property CheckedAppearance As New ButtonStateColors
        Public ReadOnly Property PressedAppearance As New ButtonStateColors
    End Class

    Public Class ButtonStateColors
        ''' <summary>
        ''' Each colour starts as Color.Empty, which the colour table treats as "use the standard
        ''' colour".
        ''' </summary>
        Public Property Border As Color
        Public Property BorderHighlight As Color
        Public Property Background As Color
        Public Property PressedBackground As Color
        Public Property SelectedBackground As Color
        Public Property Highlight As Color
    End Class

    Public Class GripColors
        Public Property Light As Color
    End Class

    Public Class ImageMarginColors
        ''' <summary>
        ''' The three colours of the image margin gradient, which runs left to right from begin
        ''' through middle to end.
        ''' </summary>
        Public ReadOnly Property Normal As New GradientColors
    End Class

    Public Class GradientColors
        Public Property GradientBegin As Color
        Public Property GradientMiddle As Color
        Public Property GradientEnd As Color
    End Class

    Public Class MenuItemColors
        ''' <summary>
        ''' Border outlines highlighted items, Selected fills the highlight on drop-downs, the
        ''' pressed gradient has three stops and the selected gradient two.
        ''' </summary>
        Public Property Border As Color
        Public Property Selected As Color
        Public Property PressedGradientBegin As Color
        Public Property PressedGradientMiddle As Color
        Public Property PressedGradientEnd As Color
        Public Property SelectedGradientBegin As Color
        Public Property SelectedGradientEnd As Color
    End Class

    Public Class MenuStripColors
        ''' <summary>
        ''' Feeds MenuBorder, which outlines each drop-down and a pressed top-level item.
        ''' </summary>
        Public Property Border As Color
    End Class

    Public Class SeparatorColors
        ''' <summary>
        ''' Colour of the separator line drawn on drop-downs.
        ''' </summary>
        Public Property Dark As Color
    End Class

    Public Class ToolStripColors
        ''' <summary>
        ''' Fill colour behind every drop-down.
        ''' </summary>
        Public Property DropDownBackground As Color
    End Class

    ' Paints the menu parts with the colour table in the same way on every platform: the strip
    ' with its BackColor, which the themes set, and its drop-downs, items, checks, separators and
    ' image margin with the table's colours.
    Private Class AppearanceRenderer
        Inherits ToolStripProfessionalRenderer

        ''' <summary>
        ''' The table is handed to the base, so ColorTable returns it and every lookup goes through
        ''' its overrides.
        ''' </summary>
        Public Sub New(ByVal table As ProfessionalColorTable)
            MyBase.New(table)
        End Sub

        Private Shared Sub FillGradient(ByVal g As Graphics, ByVal r As Rectangle, ByVal mode As Drawing2D.LinearGradientMode, ByVal ParamArray colors() As Color)
            ' An empty rectangle returns at once, since a gradient brush cannot be built over zero
            ' width or height.
            If r.Width < 1 Or r.Height < 1 Then Return
            ' The brush gets the first and last colours; the blend set below then adds any middle
            ' stops.
            Using b As New Drawing2D.LinearGradientBrush(r, colors(0), colors(colors.Length - 1), mode)
                Dim blend As New Drawing2D.ColorBlend(colors.Length)
                blend.Colors = colors
                For i As Integer = 0 To colors.Length - 1
                    ' Stops are spread evenly with floating division: three colours give positions
                    ' 0, 0.5 and 1; two give 0 and 1.
                    blend.Positions(i) = CSng(i / (colors.Length - 1))
                Next
                b.InterpolationColors = blend
                g.FillRectangle(b, r)
            End Using
        End Sub

        Private Shared Sub Fill(ByVal g As Graphics, ByVal c As Color, ByVal r As Rectangle)
            Using b As New SolidBrush(c)
                g.FillRectangle(b, r)
            End Using
        End Sub

        ''' <summary>
        ''' DrawRectangle covers one pixel more than the rectangle's width and height, which is why
        ''' callers pass Width - 1 and Height - 1 to stay inside the item.
        ''' </summary>
        Private Shared Sub DrawBorder(ByVal g As Graphics, ByVal c As Color, ByVal r As Rectangle)
            Using p As New Pen(c)
                g.DrawRectangle(p, r)
            End Using
        End Sub

        ''' <summary>
        ''' Drop-downs fill with the table's drop-down colour; the menu strip fills with its own
        ''' BackColor, so the themes' menu background shows; other tool strips paint as the base
        ''' does.
        ''' </summary>
        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As ToolStripRenderEventArgs)
            If TypeOf e.ToolStrip Is ToolStripDropDown Then
                Fill(e.Graphics, ColorTable.ToolStripDropDownBackground, e.AffectedBounds)
            ElseIf TypeOf e.ToolStrip Is MenuStrip Then
                Fill(e.Graphics, e.BackColor, e.AffectedBounds)
            Else
                MyBase.OnRenderToolStripBackground(e)
            End If
        End Sub

        Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
            If TypeOf e.ToolStrip Is ToolStripDropDown Then
                ' The outline spans the whole drop-down, shrunk by one pixel so its right and
                ' bottom edges stay visible.
                DrawBorder(e.Graphics, ColorTable.MenuBorder, New Rectangle(0, 0, e.ToolStrip.Width - 1, e.ToolStrip.Height - 1))
            ElseIf Not TypeOf e.ToolStrip Is MenuStrip Then
                MyBase.OnRenderToolStripBorder(e)
            End If
        End Sub

        ''' <summary>
        ''' Always uses the three-stop gradient, so a middle colour never set falls back to the
        ''' standard one.
        ''' </summary>
        Protected Overrides Sub OnRenderImageMargin(ByVal e As ToolStripRenderEventArgs)
            FillGradient(e.Graphics, e.AffectedBounds, Drawing2D.LinearGradientMode.Horizontal, ColorTable.ImageMarginGradientBegin, ColorTable.ImageMarginGradientMiddle, ColorTable.ImageMarginGradientEnd)
        End Sub

        Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As ToolStripItemRenderEventArgs)
            ' Idle items draw nothing, leaving the strip or drop-down background showing through.
            If Not (e.Item.Selected Or e.Item.Pressed) Then Return
            If e.Item.IsOnDropDown Then
                ' Inset 2 pixels on the left and 1 on the right: an item 100 pixels wide gets a
                ' box from x 2 to x 98.
                Dim r As New Rectangle(2, 0, e.Item.Width - 4, e.Item.Height - 1)
                Fill(e.Graphics, ColorTable.MenuItemSelected, r)
                DrawBorder(e.Graphics, ColorTable.MenuItemBorder, r)
            ElseIf e.Item.Pressed Then
                Dim r As New Rectangle(0, 0, e.Item.Width - 1, e.Item.Height - 1)
                FillGradient(e.Graphics, r, Drawing2D.LinearGradientMode.Vertical, ColorTable.MenuItemPressedGradientBegin, ColorTable.MenuItemPressedGradientMiddle, ColorTable.MenuItemPressedGradientEnd)
                DrawBorder(e.Graphics, ColorTable.MenuBorder, r)
            Else
                Dim r As New Rectangle(0, 0, e.Item.Width - 1, e.Item.Height - 1)
                FillGradient(e.Graphics, r, Drawing2D.LinearGradientMode.Vertical, ColorTable.MenuItemSelectedGradientBegin, ColorTable.MenuItemSelectedGradientEnd)
                DrawBorder(e.Graphics, ColorTable.MenuItemBorder, r)
            End If
        End Sub

        Protected Overrides Sub OnRenderItemCheck(ByVal e As ToolStripItemImageRenderEventArgs)
            ' The check box is one pixel larger on each side than the image area.
            Dim r As Rectangle = Rectangle.Inflate(e.ImageRectangle, 1, 1)
            Dim back As Color = ColorTable.CheckBackground
            ' Pressed wins over selected; otherwise the normal check background is used.
            If e.Item.Pressed Then
                back = ColorTable.CheckPressedBackground
            ElseIf e.Item.Selected Then
                back = ColorTable.CheckSelectedBackground
            End If
            Fill(e.Graphics, back, r)
            DrawBorder(e.Graphics, ColorTable.ButtonSelectedBorder, r)
            ' The tick is drawn in the item's ForeColor, so it follows the menu foreground colour
            ' a theme sets.
            ControlPaint.DrawMenuGlyph(e.Graphics, e.ImageRectangle, MenuGlyph.Checkmark, e.Item.ForeColor, Color.Transparent)
        End Sub

        Protected Overrides Sub OnRenderSeparator(ByVal e As ToolStripSeparatorRenderEventArgs)
            If e.Item.IsOnDropDown Then
                ' Integer division puts the line mid-item: a separator 7 pixels high is drawn at y
                ' 3.
                Dim y As Integer = e.Item.Height \ 2
                Using p As New Pen(ColorTable.SeparatorDark)
                    ' The line runs from the content's left edge to two pixels short of the item's
                    ' right side.
                    e.Graphics.DrawLine(p, e.Item.ContentRectangle.Left, y, e.Item.Width - 2, y)
                End Using
            Else
                MyBase.OnRenderSeparator(e)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Answers the renderer's colour questions from the owning AppearanceControl at each read, so
    ''' nothing is cached here.
    ''' </summary>
    Private Class AppearanceColorTable
        Inherits ProfessionalColorTable

        Private a As AppearanceControl

        Public Sub New(ByVal owner As AppearanceControl)
            a = owner
        End Sub

        ''' <summary>
        ''' Only Color.Empty, a colour never set, falls back to the standard value;
        ''' Color.Transparent is not empty, so a transparent theme colour passes through and is
        ''' painted as transparent.
        ''' </summary>
        Private Shared Function Pick(ByVal c As Color, ByVal standard As Color) As Color
            If c.IsEmpty Then Return standard
            Return c
        End Function

        ''' <summary>
        ''' Read both by OnRenderItemCheck for the check box outline and when a theme is saved.
        ''' </summary>
        Public Overrides ReadOnly Property ButtonSelectedBorder() As Color
            Get
                Return Pick(a.ButtonAppearance.SelectedAppearance.Border, MyBase.ButtonSelectedBorder)
            End Get
        End Property

        Public Overrides ReadOnly Property CheckBackground() As Color
            Get
                Return Pick(a.ButtonAppearance.CheckedAppearance.Background, MyBase.CheckBackground)
            End Get
        End Property

        Public Overrides ReadOnly Property CheckPressedBackground() As Color
            Get
                Return Pick(a.ButtonAppearance.CheckedAppearance.PressedBackground, MyBase.CheckPressedBackground)
            End Get
        End Property

        Public Overrides ReadOnly Property CheckSelectedBackground() As Color
            Get
                Return Pick(a.ButtonAppearance.CheckedAppearance.SelectedBackground, MyBase.CheckSelectedBackground)
            End Get
        End Property

        Public Overrides ReadOnly Property ImageMarginGradientBegin() As Color
            Get
                Return Pick(a.ImageMarginAppearance.Normal.GradientBegin, MyBase.ImageMarginGradientBegin)
            End Get
        End Property

        Public Overrides ReadOnly Property ImageMarginGradientMiddle() As Color
            Get
                Return Pick(a.ImageMarginAppearance.Normal.GradientMiddle, MyBase.ImageMarginGradientMiddle)
            End Get
        End Property

        Public Overrides ReadOnly Property ImageMarginGradientEnd() As Color
            Get
                Return Pick(a.ImageMarginAppearance.Normal.GradientEnd, MyBase.ImageMarginGradientEnd)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemBorder() As Color
            Get
                Return Pick(a.MenuItemAppearance.Border, MyBase.MenuItemBorder)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemSelected() As Color
            Get
                Return Pick(a.MenuItemAppearance.Selected, MyBase.MenuItemSelected)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemPressedGradientBegin() As Color
            Get
                Return Pick(a.MenuItemAppearance.PressedGradientBegin, MyBase.MenuItemPressedGradientBegin)
            End Get
        End Property

        ''' <summary>
        ''' The pressed gradient's middle stop, read by OnRenderMenuItemBackground for a pressed
        ''' top-level item.
        ''' </summary>
        Public Overrides ReadOnly Property MenuItemPressedGradientMiddle() As Color
            Get
                Return Pick(a.MenuItemAppearance.PressedGradientMiddle, MyBase.MenuItemPressedGradientMiddle)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemPressedGradientEnd() As Color
            Get
                Return Pick(a.MenuItemAppearance.PressedGradientEnd, MyBase.MenuItemPressedGradientEnd)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemSelectedGradientBegin() As Color
            Get
                Return Pick(a.MenuItemAppearance.SelectedGradientBegin, MyBase.MenuItemSelectedGradientBegin)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemSelectedGradientEnd() As Color
            Get
                Return Pick(a.MenuItemAppearance.SelectedGradientEnd, MyBase.MenuItemSelectedGradientEnd)
            End Get
        End Property

        ''' <summary>
        ''' Outlines each drop-down and a pressed top-level item.
        ''' </summary>
        Public Overrides ReadOnly Property MenuBorder() As Color
            Get
                Return Pick(a.MenuStripAppearance.Border, MyBase.MenuBorder)
            End Get
        End Property

        Public Overrides ReadOnly Property SeparatorDark() As Color
            Get
                Return Pick(a.SeparatorAppearance.Dark, MyBase.SeparatorDark)
            End Get
        End Property

        ''' <summary>
        ''' Read by OnRenderToolStripBackground to fill every drop-down.
        ''' </summary>
        Public Overrides ReadOnly Property ToolStripDropDownBackground() As Color
            Get
                Return Pick(a.ToolStripAppearance.DropDownBackground, MyBase.ToolStripDropDownBackground)
            End Get
        End Property
    End Class

End Class
