' Handles three menu commands on the theme creator form: picking an image file for the theme icon
' menu item, choosing the preview menu's background colour in a colour dialog, and setting four
' button appearance colours of the preview menu to transparent.
Partial Class CustomThemeCreator
    Inherits System.Windows.Forms.Form

    Private Sub ThemeIconToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThemeIconToolStripMenuItem.Click
        ofd5.Multiselect = False
        ofd5.Filter = "All Supported Formats (*.JPG, *.JPEG, *.GIF, *.PNG)|*.jpg;*.jpeg;*.gif;*.png|JPEG (*.JPG, *.JPEG)|*.jpg;*.JPEG|GIF (*.GIF)|*.gif|PNG (*.PNG)|*.png"
        ofd5.FileName = Nothing
        ofd5.Title = language.langconst75
        ofd5.AddExtension = True
        If ofd5.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
            ofd5.FileName = Nothing
            Return
        End If
        ' The filter can be bypassed by typing a name into the dialog, so the extension is checked
        ' again without regard to case. For example, "Icon.PNG" passes as ".png", but "icon.bmp"
        ' shows the error and leaves the icon unchanged.
        Dim str_ext As String = System.IO.Path.GetExtension(ofd5.FileName)
        If Not str_ext.ToLower = ".jpg" And Not str_ext.ToLower = ".jpeg" And Not str_ext.ToLower = ".gif" And Not str_ext.ToLower = ".png" Then
            MsgBox(language.langconst76, MsgBoxStyle.Critical, language.langConst02)
            ofd5.FileName = Nothing
            Return
        End If
        ThemeIconToolStripMenuItem1.Image = ImageFromFile(ofd5.FileName)
    End Sub

    Private Sub BackgroundToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackgroundToolStripMenuItem.Click
        Dim cc As New ColorChooser1()
        cc.Color = TestMenu.BackColor
        If cc.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TestMenu.BackColor = cc.Color
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here
        ' whether or not OK was chosen.
        cc.Dispose()
    End Sub

    Private Sub SetAllToTransparentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetAllToTransparentToolStripMenuItem.Click
        TestMenuAppearance.ButtonAppearance.SelectedAppearance.Border = Color.Transparent
        TestMenuAppearance.ButtonAppearance.CheckedAppearance.Background = Color.Transparent
        TestMenuAppearance.ButtonAppearance.CheckedAppearance.PressedBackground = Color.Transparent
        TestMenuAppearance.ButtonAppearance.CheckedAppearance.SelectedBackground = Color.Transparent
    End Sub


End Class
