' Lets the user restyle a set of preview controls (the form background, MyTabControl1 headers, the
' two list views, TestMenu through TestMenuAppearance, and StatusStrip1 with its two labels) and
' see each change at once, since the controls themselves hold the current theme. Colour items open
' a modal ColorChooser1 seeded with the current value and write the result back only on OK. "Set
' transparent" items assign Color.Transparent directly. Image items share one pick-and-validate
' flow, each on its own dialog from ofd1–ofd3. Two shared helpers turn saved theme text back into
' colours: one strips line breaks, the other parses a name or ARGB hex.
Imports System.IO

Partial Public Class CustomThemeCreator
    Inherits System.Windows.Forms.Form

#Region " Initialisation and termination "

    '================================================================================
    ' when the form closing, it will attempt to terminate everything
    '================================================================================
    Private Sub CustomThemeCreator_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing inside FormClosing releases the form and every control and dialog it owns as
        ' soon as it closes. The same instance cannot be shown again, so each editing session
        ' needs a new CustomThemeCreator.
        Me.Dispose()
    End Sub

    '================================================================================
    'basic initialisation 
    '================================================================================
    Private Sub CustomThemeCreator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'center our form
        Me.CenterToParent()
        'change the filename to make sure that the user will navigate to the right file
        ofd1.FileName = Nothing
        ' Clearing all three picker dialogs here only sets their starting state. Each image
        ' handler clears its own dialog again before showing it and after a cancel or rejection.
        ofd2.FileName = Nothing
        ofd3.FileName = Nothing
    End Sub

#End Region

#Region " theme creator tab "

#Region "MyListView1"

    '================================================================================
    'Background Color handler
    '================================================================================
    Private Sub BackgroundToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackgroundToolStripMenuItem2.Click
        ' Every colour handler in this file has this shape: create a fresh chooser, seed it with
        ' the value now in use so it opens on that colour, and show it modally with this form as
        ' owner. The value is written back only when the result is OK, and the chooser is disposed
        ' on either outcome, so cancelling leaves the theme as it was.
        Dim col As New ColorChooser1
        col.Color = Me.BackColor
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' This changes the form's own BackColor, the colour behind the preview controls. Child
            ' controls that have no BackColor of their own take it up through WinForms' ambient
            ' colour.
            Me.BackColor = col.Color
        End If
        col.Dispose()
    End Sub

    '================================================================================
    'Background Color handler
    '================================================================================
    Private Sub SelectedToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedToolStripMenuItem2.Click
        Dim col As New ColorChooser1
        ' Only the selected tab's header is changed here. The unselected headers have their own
        ' handler, UnselectedToolStripMenuItem_Click, so the two can be given contrasting colours.
        col.Color = Me.MyTabControl1.HeaderSelectedBackColor
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.MyTabControl1.HeaderSelectedBackColor = col.Color
        End If
        col.Dispose()
    End Sub

    '================================================================================
    'Background Color handler
    '================================================================================
    Private Sub UnselectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnselectedToolStripMenuItem.Click
        Dim col As New ColorChooser1
        col.Color = Me.MyTabControl1.HeaderBackColor
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.MyTabControl1.HeaderBackColor = col.Color
        End If
        col.Dispose()
    End Sub

    '================================================================================
    'Foreground Color handler
    '================================================================================
    Private Sub ForegroundColorToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForegroundColorToolStripMenuItem1.Click
        Dim col As New ColorChooser1
        col.Color = Me.MyTabControl1.HeaderSelectedForeColor
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.MyTabControl1.HeaderSelectedForeColor = col.Color
        End If
        col.Dispose()
        ' This is the one colour handler that repaints explicitly after the dialog is disposed, so
        ' the selected header is redrawn with its new text colour right away.
        MyTabControl1.Refresh()
    End Sub

    '================================================================================
    'Foreground Color handler
    '================================================================================
    Private Sub UnselectedForegroundColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnselectedForegroundColorToolStripMenuItem.Click
        Dim col As New ColorChooser1
        col.Color = Me.MyTabControl1.HeaderForeColor
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' This is the counterpart to the selected-header text colour, and the two are
            ' independent. Changing one never alters the other.
            Me.MyTabControl1.HeaderForeColor = col.Color
        End If
        col.Dispose()
    End Sub


    '================================================================================
    'Background Color handler
    '================================================================================
    Private Sub BackgroundToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackgroundToolStripMenuItem1.Click
        Dim col As New ColorChooser1
        ' The starting colour is read from MyListView1 only, but the choice is written to both
        ' list views. If the two ever differed, the chooser would open on MyListView1's value and
        ' the OK would bring them back in step.
        col.Color = Me.MyListView1.BackColor
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.MyListView1.BackColor = col.Color
            MyListView2.BackColor = col.Color
        End If
        col.Dispose()
    End Sub

    '================================================================================
    'Foreground Color handler
    '================================================================================
    Private Sub ForegroundToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForegroundToolStripMenuItem.Click
        Dim col As New ColorChooser1
        col.Color = Me.MyListView1.ForeColor
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.MyListView1.ForeColor = col.Color
            ' As with the background, the text colour goes to both list views so the second stays
            ' a copy of the first.
            MyListView2.ForeColor = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub SelectColorToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectColorToolStripMenuItem9.Click
        Dim col As New ColorChooser1
        ' Grid lines follow the same both-views rule. The Transparent item beside this one gives a
        ' way to hide the lines without a dialog.
        col.Color = MyListView1.GridLineColor
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            MyListView1.GridLineColor = col.Color
            MyListView2.GridLineColor = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub SetTransparentToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTransparentToolStripMenuItem9.Click
        ' This assigns directly with no dialog, and again to both list views, so the lines vanish
        ' in each preview at once.
        MyListView1.GridLineColor = Color.Transparent
        MyListView2.GridLineColor = Color.Transparent
    End Sub

    Private Sub SelectColorToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectColorToolStripMenuItem10.Click
        Dim col As New ColorChooser1
        ' The highlight colour is seeded from MyListView1 and written to both views, like every
        ' list view setting in this region.
        col.Color = MyListView1.ItemHighlightColor
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            MyListView1.ItemHighlightColor = col.Color
            MyListView2.ItemHighlightColor = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub SetTransparentToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTransparentToolStripMenuItem10.Click
        ' A transparent highlight makes a highlighted item look the same as the rest, in both list
        ' views.
        MyListView1.ItemHighlightColor = Color.Transparent
        MyListView2.ItemHighlightColor = Color.Transparent
    End Sub

    '================================================================================
    'set the background image to the listview
    '================================================================================
    Private Sub BackgroundImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackgroundImageToolStripMenuItem.Click
        ' ofd1 is reused on every click, so each property is set again each time rather than
        ' trusted from the last use. The filter lists one combined entry for all four formats,
        ' then one entry per format.
        ofd1.Multiselect = False
        ofd1.Filter = "All Supported Formats (*.JPG, *.JPEG, *.GIF, *.PNG)|*.jpg;*.jpeg;*.gif;*.png|JPEG (*.JPG, *.JPEG)|*.jpg;*.JPEG|GIF (*.GIF)|*.gif|PNG (*.PNG)|*.png"
        ofd1.FileName = Nothing
        ofd1.Title = language.langconst75
        ofd1.AddExtension = True
        ' A cancel clears FileName so the next opening does not offer the name the user backed out
        ' of.
        If ofd1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
            ofd1.FileName = Nothing
            Exit Sub
        Else
            ' Path.GetExtension returns the extension with its leading dot, for example ".JPEG"
            ' for "photo.JPEG", which is why the comparisons below include the dot.
            Dim extension As String = Path.GetExtension(ofd1.FileName)
            ' A name typed into the dialog is not bound by the filter, so the extension is checked
            ' again here. Each comparison lowercases first: "Photo.PNG" gives ".png" and passes,
            ' while "photo.bmp" matches none of the four and is turned away with an error box. The
            ' non-short-circuit And evaluates all four tests, but the result is the same as
            ' AndAlso.
            If Not extension.ToLower() = ".jpg" And Not extension.ToLower() = ".jpeg" And Not extension.ToLower() = ".gif" And Not extension.ToLower() = ".png" Then
                MsgBox(language.langconst76, MsgBoxStyle.Critical, language.langConst02)
                ofd1.FileName = Nothing
                Exit Sub
            End If
            ' A file that has an accepted extension but no valid image data makes this call throw.
            Me.BackgroundImage = ImageFromFile(ofd1.FileName)
        End If
    End Sub

#End Region

#Region "TestMenu"


    '================================================================================
    'select the "PressedGradientBegin" color of the customizable menu strip
    '================================================================================
    Private Sub PressedGradientBeginToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PressedGradientBeginToolStripMenuItem.Click
        Dim col As New ColorChooser1
        ' Apart from TestMenu's text colour, the menu's colours in this file are edited through
        ' TestMenuAppearance and not on TestMenu itself. Each handler here reads one nested colour
        ' and writes it back.
        col.Color = TestMenuAppearance.MenuItemAppearance.PressedGradientBegin
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.MenuItemAppearance.PressedGradientBegin = col.Color
        End If
        col.Dispose()
    End Sub

    '================================================================================
    'select the "PressedGradientEnd" color of the customizable menu strip
    '================================================================================
    Private Sub PressedGradientEndToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PressedGradientEndToolStripMenuItem.Click
        Dim col As New ColorChooser1
        ' Each gradient end is stored on its own. Choosing only the end leaves the begin colour as
        ' it was, and the other way round.
        col.Color = TestMenuAppearance.MenuItemAppearance.PressedGradientEnd
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.MenuItemAppearance.PressedGradientEnd = col.Color
        End If
        col.Dispose()
    End Sub
    '================================================================================
    'select the "SelectedGradientBegin" color of the customizable menu strip
    '================================================================================
    Private Sub SelectedGradientBeginToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedGradientBeginToolStripMenuItem.Click
        Dim col As New ColorChooser1
        ' The selected gradient is a separate pair from the pressed one, so an item can look
        ' different when hovered and when pressed.
        col.Color = TestMenuAppearance.MenuItemAppearance.SelectedGradientBegin
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.MenuItemAppearance.SelectedGradientBegin = col.Color
        End If
        col.Dispose()
    End Sub

    '================================================================================
    'select the "SelectedGradientEnd" color of the customizable menu strip
    '================================================================================
    Private Sub SelectedGradientEndToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedGradientEndToolStripMenuItem.Click
        Dim col As New ColorChooser1
        ' This is the other end of the selected gradient, with the same seed-then-write-on-OK
        ' flow.
        col.Color = TestMenuAppearance.MenuItemAppearance.SelectedGradientEnd
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.MenuItemAppearance.SelectedGradientEnd = col.Color
        End If
        col.Dispose()
    End Sub

#End Region

#Region "StatusStrip1"

    '================================================================================
    ' Foreground Color handler
    '================================================================================
    Private Sub ForegroundColorToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForegroundColorToolStripMenuItem2.Click
        Dim col As New ColorChooser1
        ' Only StatusStrip1's text colour is set in this region. Its background is handled by
        ' SelectColorToolStripMenuItem8 and SetTransparentToolStripMenuItem8 further down.
        col.Color = Me.StatusStrip1.ForeColor
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.StatusStrip1.ForeColor = col.Color
        End If
        col.Dispose()
    End Sub

    '================================================================================
    ' set the Location image
    '================================================================================
    Private Sub LocationImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocationImageToolStripMenuItem.Click
        ' ofd2 is a different dialog from ofd1, so setting it up here does not touch the
        ' background-image picker. The flow is the same: reset, show, check the extension, then
        ' load.
        ofd2.Multiselect = False
        ofd2.Filter = "All Supported Formats (*.JPG, *.JPEG, *.GIF, *.PNG)|*.jpg;*.jpeg;*.gif;*.png|JPEG (*.JPG, *.JPEG)|*.jpg;*.JPEG|GIF (*.GIF)|*.gif|PNG (*.PNG)|*.png"
        ofd2.FileName = Nothing
        ' Only the title differs from the background-image picker. The rejection message and its
        ' caption are the same shared language strings.
        ofd2.Title = language.langconst77
        ofd2.AddExtension = True
        If ofd2.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
            ofd2.FileName = Nothing
            Exit Sub
        Else
            Dim extension As String = Path.GetExtension(ofd2.FileName)
            ' The same four-extension check as the background picker. A rejected file leaves
            ' ToolStripStatusLabel1's current image in place.
            If Not extension.ToLower() = ".jpg" And Not extension.ToLower() = ".jpeg" And Not extension.ToLower() = ".gif" And Not extension.ToLower() = ".png" Then
                MsgBox(language.langconst76, MsgBoxStyle.Critical, language.langConst02)
                ofd2.FileName = Nothing
                Exit Sub
            End If
            ' The picture is used as the status label's icon.
            ToolStripStatusLabel1.Image = ImageFromFile(ofd2.FileName)
        End If
    End Sub

    '================================================================================
    ' set the toalgames image
    '================================================================================
    Private Sub TotalGamesImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TotalGamesImageToolStripMenuItem.Click
        ' This is the third copy of the pick-and-validate flow, on its own dialog ofd3 with title
        ' langconst78. Its result goes to the second status label.
        ofd3.Multiselect = False
        ofd3.Filter = "All Supported Formats (*.JPG, *.JPEG, *.GIF, *.PNG)|*.jpg;*.jpeg;*.gif;*.png|JPEG (*.JPG, *.JPEG)|*.jpg;*.JPEG|GIF (*.GIF)|*.gif|PNG (*.PNG)|*.png"
        ofd3.FileName = Nothing
        ofd3.Title = language.langconst78
        ofd3.AddExtension = True
        If ofd3.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
            ofd3.FileName = Nothing
            Exit Sub
        Else
            Dim extension As String = Path.GetExtension(ofd3.FileName)
            If Not extension.ToLower() = ".jpg" And Not extension.ToLower() = ".jpeg" And Not extension.ToLower() = ".gif" And Not extension.ToLower() = ".png" Then
                MsgBox(language.langconst76, MsgBoxStyle.Critical, language.langConst02)
                ofd3.FileName = Nothing
                Exit Sub
            End If
            ' The new image is assigned only after the extension check passes. A cancel or a
            ' rejected file keeps the label's previous image.
            ToolStripStatusLabel2.Image = ImageFromFile(ofd3.FileName)
        End If
    End Sub

#End Region

#Region "TestMenuAppearance"

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closing ends the dialog; Mono leaves the main window disabled when a dialog is disposed.
        Me.Close()
    End Sub

    Private Sub SetTrToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTrToolStripMenuItem.Click
        ' Border colours for buttons are stored per state. This clears only the selected state's
        ' border, leaving the checked state's colours untouched.
        TestMenuAppearance.ButtonAppearance.SelectedAppearance.Border = Color.Transparent
    End Sub

    Private Sub SelectColotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectColotToolStripMenuItem.Click
        Dim col As New ColorChooser1
        ' The border colour of a selected button is seeded and written back through the same
        ' nested path that the transparent item above clears.
        col.Color = TestMenuAppearance.ButtonAppearance.SelectedAppearance.Border
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.ButtonAppearance.SelectedAppearance.Border = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub SetTransparentToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTransparentToolStripMenuItem4.Click
        ' A checked button has three separate backgrounds (normal, pressed and selected), and each
        ' has its own pair of set-transparent and select-colour items.
        TestMenuAppearance.ButtonAppearance.CheckedAppearance.Background = Color.Transparent
    End Sub

    Private Sub SelectColorToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectColorToolStripMenuItem4.Click
        Dim col As New ColorChooser1
        ' This edits the plain background of a checked button. Pressed and selected checked
        ' buttons keep their own colours.
        col.Color = TestMenuAppearance.ButtonAppearance.CheckedAppearance.Background
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.ButtonAppearance.CheckedAppearance.Background = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub SetTransparentToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTransparentToolStripMenuItem5.Click
        ' This clears only the pressed background of a checked button.
        TestMenuAppearance.ButtonAppearance.CheckedAppearance.PressedBackground = Color.Transparent
    End Sub

    Private Sub SelectColorToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectColorToolStripMenuItem5.Click
        Dim col As New ColorChooser1
        ' The pressed background of a checked button is chosen separately from its plain and
        ' selected backgrounds.
        col.Color = TestMenuAppearance.ButtonAppearance.CheckedAppearance.PressedBackground
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.ButtonAppearance.CheckedAppearance.PressedBackground = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub SetTransparentToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTransparentToolStripMenuItem6.Click
        ' This clears only the selected background of a checked button.
        TestMenuAppearance.ButtonAppearance.CheckedAppearance.SelectedBackground = Color.Transparent
    End Sub

    Private Sub SelectColorToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectColorToolStripMenuItem6.Click
        Dim col As New ColorChooser1
        ' This is the third checked-button background, with the same seed-then-write-on-OK flow.
        col.Color = TestMenuAppearance.ButtonAppearance.CheckedAppearance.SelectedBackground
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.ButtonAppearance.CheckedAppearance.SelectedBackground = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub GradientBeginToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GradientBeginToolStripMenuItem.Click
        Dim col As New ColorChooser1
        ' The normal image margin has three gradient stops (begin, middle and end), each chosen on
        ' its own. Changing one keeps the other two.
        col.Color = TestMenuAppearance.ImageMarginAppearance.Normal.GradientBegin
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.ImageMarginAppearance.Normal.GradientBegin = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub GradientEndToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GradientEndToolStripMenuItem.Click
        Dim col As New ColorChooser1
        ' This sets the end stop of the image-margin gradient and leaves begin and middle as they
        ' are.
        col.Color = TestMenuAppearance.ImageMarginAppearance.Normal.GradientEnd
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.ImageMarginAppearance.Normal.GradientEnd = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub GradientMiddleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GradientMiddleToolStripMenuItem.Click
        Dim col As New ColorChooser1
        ' This sets the middle stop, the one the begin and end items leave alone.
        col.Color = TestMenuAppearance.ImageMarginAppearance.Normal.GradientMiddle
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.ImageMarginAppearance.Normal.GradientMiddle = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub ForegroundToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForegroundToolStripMenuItem1.Click
        Dim col As New ColorChooser1
        ' The chooser is seeded from TestMenu's own ForeColor. On OK the colour is pushed down to
        ' every menu item before it is set on TestMenu, so each item, including those in
        ' drop-downs, carries the colour on itself too.
        col.Color = TestMenu.ForeColor
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            For Each item As Object In TestMenu.Items
                ' Each top-level entry is converted to ToolStripItem before the recursive walk.
                ' The search only acts on plain ToolStripMenuItem objects.
                search(CType(item, ToolStripItem), col.Color)
            Next
            TestMenu.ForeColor = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub search(ByVal tsi As ToolStripItem, ByVal mnuForecolor As Color)
        ' The test is an exact type match. Separators, other item kinds and any class derived from
        ' ToolStripMenuItem keep their colour, and their drop-downs are not searched. Matching
        ' items are walked to any depth, children before parents. For File > Recent > Item1 the
        ' calls go search(File), then search(Recent), then search(Item1); Item1 is coloured first,
        ' then Recent, then File.
        If tsi.GetType().Equals(GetType(System.Windows.Forms.ToolStripMenuItem)) Then
            Dim item As ToolStripItem
            For Each item In CType(tsi, ToolStripMenuItem).DropDownItems
                search(item, mnuForecolor)
            Next
            ' The item is coloured only after all its drop-down items have been handled, so a
            ' failure deeper down leaves this item's colour unchanged.
            tsi.ForeColor = mnuForecolor
        End If
    End Sub

    Private Sub SelectColorToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectColorToolStripMenuItem1.Click
        Dim col As New ColorChooser1
        ' This is the border around the whole menu strip, separate from the per-item border set by
        ' SelectColorToolStripMenuItem2.
        col.Color = TestMenuAppearance.MenuStripAppearance.Border
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.MenuStripAppearance.Border = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub SetTransparentToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTransparentToolStripMenuItem1.Click
        ' A transparent strip border removes the outline around the menu without a dialog.
        TestMenuAppearance.MenuStripAppearance.Border = Color.Transparent
    End Sub

    Private Sub SelectColorToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectColorToolStripMenuItem2.Click
        Dim col As New ColorChooser1
        ' This is the border drawn around menu items, stored apart from the strip's own border.
        col.Color = TestMenuAppearance.MenuItemAppearance.Border
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.MenuItemAppearance.Border = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub SetTransparentToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTransparentToolStripMenuItem2.Click
        ' This clears only the item border. The strip border keeps its colour.
        TestMenuAppearance.MenuItemAppearance.Border = Color.Transparent
    End Sub

    Private Sub SelectColorToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectColorToolStripMenuItem3.Click
        Dim col As New ColorChooser1
        ' Only the dark line of the separator can be edited here. Any other separator colour in
        ' TestMenuAppearance stays as it is.
        col.Color = TestMenuAppearance.SeparatorAppearance.Dark
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.SeparatorAppearance.Dark = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub SetTransparentToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTransparentToolStripMenuItem3.Click
        ' A transparent dark line leaves only whatever else the separator draws.
        TestMenuAppearance.SeparatorAppearance.Dark = Color.Transparent
    End Sub

    Private Sub SelectColorToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectColorToolStripMenuItem7.Click
        Dim col As New ColorChooser1
        ' This is the plain colour for a selected menu item, stored apart from the selected
        ' gradient pair edited in the TestMenu region.
        col.Color = TestMenuAppearance.MenuItemAppearance.Selected
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.MenuItemAppearance.Selected = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub SetTransparentToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTransparentToolStripMenuItem7.Click
        ' This clears the selected item's plain colour and leaves its gradient colours alone.
        TestMenuAppearance.MenuItemAppearance.Selected = Color.Transparent
    End Sub

    Private Sub BackgroundToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackgroundToolStripMenuItem3.Click
        Dim col As New ColorChooser1
        ' This is the background behind the drop-down lists, set through ToolStripAppearance
        ' rather than the menu item settings.
        col.Color = TestMenuAppearance.ToolStripAppearance.DropDownBackground
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenuAppearance.ToolStripAppearance.DropDownBackground = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub SelectColorToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectColorToolStripMenuItem8.Click
        Dim col As New ColorChooser1
        ' StatusStrip1's background is edited directly on the control, even though it sits among
        ' the menu-appearance handlers.
        col.Color = StatusStrip1.BackColor
        If col.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            StatusStrip1.BackColor = col.Color
        End If
        col.Dispose()
    End Sub

    Private Sub SetTransparentToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetTransparentToolStripMenuItem8.Click
        ' This assigns directly with no dialog, like the other transparent items.
        StatusStrip1.BackColor = Color.Transparent
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Reads a colour as themeinfo.txt holds it, which is Color.Name (lowercased by the readers):
    ''' a colour's name such as "transparent" or "black", or eight hex digits of ARGB such as
    ''' "ff000080".
    ''' </summary>
    Public Shared Function Check_Trans2(ByVal colText As String) As Color
        ' The hex value is read into this Integer. Eight hex digits whose first digit is 8 or
        ' above come out negative, which is expected.
        Dim argb As Integer
        ' The length test comes first and is short-circuited, so text is read as ARGB only when it
        ' has exactly eight hex digits. "ff000080" parses to the bit pattern -16777088, and
        ' FromArgb splits that into alpha 255, red 0, green 0, blue 128. "lavender" is also eight
        ' characters but contains non-hex letters, so it falls through to the name lookup. colText
        ' must not be Nothing, because Length is read first.
        If colText.Length = 8 AndAlso Integer.TryParse(colText, Globalization.NumberStyles.HexNumber, Nothing, argb) Then
            Return Color.FromArgb(argb)
        End If
        ' Color.FromName matches known colour names regardless of case, so lowercased text such as
        ' "transparent" works. An unknown name does not throw: it returns a Color that carries
        ' that name but is not a known colour.
        Return Color.FromName(colText)
    End Function

    Public Shared Function Remove_CrLf(ByVal lineText As String) As String
        ' Every CR and LF is removed wherever it appears, not only at the end, while spaces and
        ' tabs are kept. For example, "ff000080" followed by vbCrLf becomes "ff000080", which
        ' passes Check_Trans2's exact eight-character test. Passing Nothing throws.
        Return lineText.Replace(vbCr, "").Replace(vbLf, "")
    End Function

End Class
