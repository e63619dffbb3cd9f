' Imports a theme folder's themeinfo.txt into the sample controls on this form and saves the
' sample back out as a theme folder. The import reads key=value lines and sets colours on
' TestMenuAppearance, TestMenu, the tab control, both list views, the form and the status strip.
' It also loads images named relative to the theme folder and records their paths in the FileName
' of ofd1, ofd2, ofd3 and ofd5. Saving reads those same FileName values back through Theme_Image,
' which copies each image beside the new themeinfo.txt, and writes each colour through
' Theme_Color. The dialogs' FileName fields are thus the state the two handlers share: whatever
' they hold at save time is what gets copied.
Partial Public Class CustomThemeCreator
    Inherits System.Windows.Forms.Form

    Private Sub ImportExistingThemeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportExistingThemeToolStripMenuItem.Click
        ofd4.InitialDirectory = Handle_Backslash(Application.StartupPath, 1) & "themes"
        ofd4.FileName = Nothing
        ofd4.Filter = "Theme Files|themeinfo.txt"
        ' Cancelling clears the file name so no stale path stays in the dialog, then leaves
        ' without touching the sample.
        If ofd4.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then ofd4.FileName = Nothing : Exit Sub
        ' The filter can be bypassed by typing another name in the dialog, so the chosen file's
        ' own name is checked before anything is read.
        If (ofd4.SafeFileName.ToLower <> "themeinfo.txt") Then
            MsgBox(language.langconst87, MsgBoxStyle.Critical, language.langConst02)
            ofd4.FileName = Nothing : Exit Sub
        End If
        ' Image values in the file are relative to this folder, so it is joined onto each of them
        ' below.
        Dim dir As String = GetDirFromPath(ofd4.FileName)
        Dim parent As String = Handle_Backslash(GetDirFromPath(ofd4.FileName), 0)
        ' Do runs the body at least once, and each pass drops everything up to and including the
        ' first backslash, leaving the last path segment; for "C:\app\themes\Dark" the passes give
        ' "app\themes\Dark", "themes\Dark", then "Dark". With no backslash, InStr is 0 and Right
        ' keeps the whole string.
        Do
            parent = Strings.Right(parent, Len(parent) - InStr(parent, "\"))
        Loop Until InStr(parent, "\") < 1
        Dim x As New System.IO.StreamReader(ofd4.FileName)
        While x.Peek <> -1
            ' The CrLf appended here is taken off again by Remove_CrLf once the line is known to
            ' hold a key.
            Dim line As String = x.ReadLine() & vbCrLf
            Dim t As Integer = InStr(line, "=")
            ' t > 1 needs at least one character before the first "=", so blank lines,
            ' comment-like text and lines starting with "=" are skipped.
            If t > 1 Then
                line = Remove_CrLf(line)
                ' The whole line, value included, is lowercased, so keys match case-insensitively
                ' and image file names arrive in lower case. Only split(1) is used, so any text
                ' after a second "=" is dropped.
                Dim split As Array = line.ToLower.Split("=")
                ' Unknown keys are ignored. If a key repeats, the later line wins because each
                ' case simply overwrites the property.
                ' A line that fails (an image missing or not an image, say) is skipped, and the
                ' rest still apply.
                Try
                    Select Case split(0)
                        Case "btnchkborder"
                            TestMenuAppearance.ButtonAppearance.SelectedAppearance.Border = Check_Trans2(split(1))
                        Case "btnchkbackground"
                            TestMenuAppearance.ButtonAppearance.CheckedAppearance.Background = Check_Trans2(split(1))
                        Case "btnchkprsbackground"
                            TestMenuAppearance.ButtonAppearance.CheckedAppearance.PressedBackground = Check_Trans2(split(1))
                        Case "btnchkselbackground"
                            TestMenuAppearance.ButtonAppearance.CheckedAppearance.SelectedBackground = Check_Trans2(split(1))
                        Case "chkgradbegin"
                            TestMenuAppearance.ImageMarginAppearance.Normal.GradientBegin = Check_Trans2(split(1))
                        Case "chkgradend"
                            TestMenuAppearance.ImageMarginAppearance.Normal.GradientEnd = Check_Trans2(split(1))
                        Case "chkgradmid"
                            TestMenuAppearance.ImageMarginAppearance.Normal.GradientMiddle = Check_Trans2(split(1))
                        Case "mnubackground"
                            TestMenu.BackColor = Check_Trans2(split(1))
                        Case "mnuforeground"
                            TestMenu.ForeColor = Check_Trans2(split(1))
                            ' The same colour is passed to search for every top-level item of
                            ' TestMenu as well as to the menu itself.
                            For Each i As Object In TestMenu.Items
                                search(i, Check_Trans2(split(1)))
                            Next
                        Case "mnuitemborder"
                            TestMenuAppearance.MenuItemAppearance.Border = Check_Trans2(split(1))
                        Case "mnuitemselborder"
                            TestMenuAppearance.MenuStripAppearance.Border = Check_Trans2(split(1))
                        Case "mnuitemprsgradbegin"
                            TestMenuAppearance.MenuItemAppearance.PressedGradientBegin = Check_Trans2(split(1))
                        Case "mnuitemprsgradend"
                            TestMenuAppearance.MenuItemAppearance.PressedGradientEnd = Check_Trans2(split(1))
                        Case "mnuitemselgradbegin"
                            TestMenuAppearance.MenuItemAppearance.SelectedGradientBegin = Check_Trans2(split(1))
                        Case "mnuitemselgradend"
                            TestMenuAppearance.MenuItemAppearance.SelectedGradientEnd = Check_Trans2(split(1))
                        Case "drdownbackground"
                            TestMenuAppearance.ToolStripAppearance.DropDownBackground = Check_Trans2(split(1))
                        Case "drdownseperator"
                            TestMenuAppearance.SeparatorAppearance.Dark = Check_Trans2(split(1))
                        Case "drdownhighlight"
                            TestMenuAppearance.MenuItemAppearance.Selected = Check_Trans2(split(1))
                        Case "tabselbackground"
                            MyTabControl1.HeaderSelectedBackColor = Check_Trans2(split(1))
                        Case "tabunselbackground"
                            MyTabControl1.HeaderBackColor = Check_Trans2(split(1))
                        Case "tabselforeground"
                            MyTabControl1.HeaderSelectedForeColor = Check_Trans2(split(1))
                        Case "tabunselforeground"
                            MyTabControl1.HeaderForeColor = Check_Trans2(split(1))
                        ' One key sets both list views alike; saving reads the values back from
                        ' MyListView1 only.
                        Case "lvbackground"
                            MyListView1.BackColor = Check_Trans2(split(1))
                            MyListView2.BackColor = Check_Trans2(split(1))
                        Case "lvforeground"
                            MyListView1.ForeColor = Check_Trans2(split(1))
                            MyListView2.ForeColor = Check_Trans2(split(1))
                        Case "lvgridlines"
                            MyListView1.GridLineColor = Check_Trans2(split(1))
                            MyListView2.GridLineColor = Check_Trans2(split(1))
                        Case "lvhighlight"
                            MyListView1.ItemHighlightColor = Check_Trans2(split(1))
                            MyListView2.ItemHighlightColor = Check_Trans2(split(1))
                        Case "frmbackground"
                            BackColor = Check_Trans2(split(1))
                        Case "frmimage"
                            ' "false" marks no image, in which case the form keeps whatever
                            ' background and ofd1 path it already had.
                            If Not split(1) = "false" Then
                                ' ImageFromFile throws if the file is missing or not an image.
                                BackgroundImage = ImageFromFile(Handle_Backslash(dir, 1) & split(1))
                                ' The path is recorded only after the image has loaded, so a
                                ' failing image leaves ofd1 as it was and a later save copies that
                                ' instead.
                                ofd1.FileName = Handle_Backslash(dir, 1) & split(1)
                            End If
                        Case "ssbackground"
                            StatusStrip1.BackColor = Check_Trans2(split(1))
                        Case "ssforeground"
                            StatusStrip1.ForeColor = Check_Trans2(split(1))
                        Case "sslocation"
                            ' Same pattern as frmimage, with the path kept in ofd2 for saving.
                            If Not split(1) = "false" Then
                                ToolStripStatusLabel1.Image = ImageFromFile(Handle_Backslash(dir, 1) & split(1))
                                ofd2.FileName = Handle_Backslash(dir, 1) & split(1)
                            End If
                        Case "sstotalgames"
                            ' Same pattern again, with the path kept in ofd3.
                            If Not split(1) = "false" Then
                                ToolStripStatusLabel2.Image = ImageFromFile(Handle_Backslash(dir, 1) & split(1))
                                ofd3.FileName = Handle_Backslash(dir, 1) & split(1)
                            End If
                    End Select
                Catch
                End Try
            End If
        End While
        x.Close()
        Dim vformat3 As String = ".png"
        Dim vformat2 As String = ".jpg"
        Dim vformat1 As String = ".jpeg"
        Dim vformat0 As String = ".gif"
        ' The menu icon is not listed in themeinfo.txt. It is found by convention as <folder
        ' name>_mnu, trying .png, .jpg, .jpeg and .gif in that order, and the first file found
        ' wins.
        Dim iconpath As String = dir & parent & "_mnu"
        If System.IO.File.Exists(iconpath & vformat3) Then
            ThemeIconToolStripMenuItem1.Image = ImageFromFile(iconpath & vformat3)
            ofd5.FileName = iconpath & vformat3
        ElseIf System.IO.File.Exists(iconpath & vformat2) Then
            ThemeIconToolStripMenuItem1.Image = ImageFromFile(iconpath & vformat2)
            ofd5.FileName = iconpath & vformat2
        ElseIf System.IO.File.Exists(iconpath & vformat1) Then
            ThemeIconToolStripMenuItem1.Image = ImageFromFile(iconpath & vformat1)
            ofd5.FileName = iconpath & vformat1
        ElseIf System.IO.File.Exists(iconpath & vformat0) Then
            ThemeIconToolStripMenuItem1.Image = ImageFromFile(iconpath & vformat0)
            ofd5.FileName = iconpath & vformat0
        Else
            ' Clearing the path means a theme without an icon does not carry the previous theme's
            ' icon into a later save.
            ofd5.FileName = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Saves the sample as themes\<name>: themeinfo.txt with every key the import above and
    ''' Read_Theme_Info read, the chosen images and the <name>_mnu menu icon copied beside it.
    ''' </summary>
    Private Sub SaveCurrentAsThemeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveCurrentAsThemeToolStripMenuItem.Click
        ' InputBox gives an empty string on Cancel, so cancelling and entering only spaces both
        ' end here.
        Dim thmName As String = Trim(InputBox("Theme name:", SaveCurrentAsThemeToolStripMenuItem.Text))
        If thmName = "" Then Exit Sub
        Dim thmDir As String = Handle_Backslash(Application.StartupPath, 1) & "themes\" & thmName & "\"
        ' An existing folder is reused and its themeinfo.txt and images are overwritten; no second
        ' menu item is added for it.
        If Not System.IO.Directory.Exists(thmDir) Then
            ' A new theme gets its Theme menu item now, as Get_Custom_Themes gives it at start.
            Dim mnu As New ToolStripMenuItem(thmName)
            mnu.Tag = thmName
            ' The lambda captures this thmName, so the item applies the theme saved now.
            AddHandler mnu.Click, Sub() Set_Theme(thmName)
            frmMain.ThemeToolStripMenuItem.DropDownItems.Add(mnu)
            System.IO.Directory.CreateDirectory(thmDir)
        End If
        ' The menu colours are taken as the sample paints them (a colour never set paints the standard one).
        Dim t As ProfessionalColorTable = TestMenuAppearance.Renderer.ColorTable
        Dim w As New System.IO.StreamWriter(thmDir & "themeinfo.txt")
        w.WriteLine("btnchkborder=" & Theme_Color(t.ButtonSelectedBorder))
        w.WriteLine("btnchkbackground=" & Theme_Color(t.CheckBackground))
        w.WriteLine("btnchkprsbackground=" & Theme_Color(t.CheckPressedBackground))
        w.WriteLine("btnchkselbackground=" & Theme_Color(t.CheckSelectedBackground))
        w.WriteLine("chkgradbegin=" & Theme_Color(t.ImageMarginGradientBegin))
        w.WriteLine("chkgradend=" & Theme_Color(t.ImageMarginGradientEnd))
        w.WriteLine("chkgradmid=" & Theme_Color(t.ImageMarginGradientMiddle))
        w.WriteLine("mnubackground=" & Theme_Color(TestMenu.BackColor))
        w.WriteLine("mnuforeground=" & Theme_Color(TestMenu.ForeColor))
        w.WriteLine("mnuitemborder=" & Theme_Color(t.MenuItemBorder))
        w.WriteLine("mnuitemselborder=" & Theme_Color(t.MenuBorder))
        w.WriteLine("mnuitemprsgradbegin=" & Theme_Color(t.MenuItemPressedGradientBegin))
        w.WriteLine("mnuitemprsgradend=" & Theme_Color(t.MenuItemPressedGradientEnd))
        ' There is no case for this key in the import above, so that reader passes over it like
        ' any unknown key.
        w.WriteLine("mnuitemprsgradmiddle=" & Theme_Color(t.MenuItemPressedGradientMiddle))
        w.WriteLine("mnuitemselgradbegin=" & Theme_Color(t.MenuItemSelectedGradientBegin))
        w.WriteLine("mnuitemselgradend=" & Theme_Color(t.MenuItemSelectedGradientEnd))
        w.WriteLine("drdownbackground=" & Theme_Color(t.ToolStripDropDownBackground))
        w.WriteLine("drdownseperator=" & Theme_Color(t.SeparatorDark))
        w.WriteLine("drdownhighlight=" & Theme_Color(t.MenuItemSelected))
        w.WriteLine("tabselbackground=" & Theme_Color(MyTabControl1.HeaderSelectedBackColor))
        w.WriteLine("tabunselbackground=" & Theme_Color(MyTabControl1.HeaderBackColor))
        w.WriteLine("tabselforeground=" & Theme_Color(MyTabControl1.HeaderSelectedForeColor))
        w.WriteLine("tabunselforeground=" & Theme_Color(MyTabControl1.HeaderForeColor))
        w.WriteLine("lvbackground=" & Theme_Color(MyListView1.BackColor))
        w.WriteLine("lvforeground=" & Theme_Color(MyListView1.ForeColor))
        w.WriteLine("lvgridlines=" & Theme_Color(MyListView1.GridLineColor))
        w.WriteLine("lvhighlight=" & Theme_Color(MyListView1.ItemHighlightColor))
        w.WriteLine("frmbackground=" & Theme_Color(BackColor))
        w.WriteLine("ssbackground=" & Theme_Color(StatusStrip1.BackColor))
        w.WriteLine("ssforeground=" & Theme_Color(StatusStrip1.ForeColor))
        ' The reader lowercases each line, so these file names are written in lower case.
        w.WriteLine("frmimage=" & Theme_Image(ofd1.FileName, thmDir, LCase(thmName) & "_bg"))
        w.WriteLine("sslocation=" & Theme_Image(ofd2.FileName, thmDir, LCase(thmName) & "_loc"))
        w.WriteLine("sstotalgames=" & Theme_Image(ofd3.FileName, thmDir, LCase(thmName) & "_tot"))
        w.Close()
        ' The return value is not written anywhere, because the import finds the icon by file name
        ' rather than through themeinfo.txt; for the same reason the name is not lowercased.
        Theme_Image(ofd5.FileName, thmDir, thmName & "_mnu")
    End Sub

    ''' <summary>
    ''' Copies a chosen image into the theme folder as baseName plus its extension and returns that
    ''' file name; "false" (no image) when none was chosen.
    ''' </summary>
    Private Function Theme_Image(ByVal src As String, ByVal thmDir As String, ByVal baseName As String) As String
        ' In Visual Basic an empty string also equals Nothing here, so a cleared or never-set path
        ' gives "false".
        If src = Nothing Then Return "false"
        ' For src "C:\pics\Sky.PNG" and baseName "dark_bg" this gives "dark_bg.png". A source
        ' without an extension gives baseName alone.
        Dim fName As String = baseName & LCase(System.IO.Path.GetExtension(src))
        ' Read whole before writing, so saving an imported theme over itself keeps its files.
        System.IO.File.WriteAllBytes(thmDir & fName, System.IO.File.ReadAllBytes(src))
        Return fName
    End Function

    'a colour in the form Check_Trans2 reads: its name, or ARGB as eight hex digits
    Private Function Theme_Color(ByVal c As Color) As String
        ' Named colours, including system colours, are saved by name so they keep their identity
        ' when read back.
        If c.IsNamedColor Then Return c.Name
        ' For an opaque colour with RGB 18, 52, 86, ToArgb gives hex FF123456, which is written as
        ' "ff123456"; x8 pads to eight lower-case digits, alpha first.
        Return c.ToArgb.ToString("x8")
    End Function


End Class
