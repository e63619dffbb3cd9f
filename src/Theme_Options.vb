' Loads a named theme from a folder under the application's startup path and applies its colors
' and images to the main form, to the theme creator's menu copies and to several other forms.
' Set_Theme is the entry point. It saves the choice and rebuilds the Default theme folder from
' embedded resources when that folder is absent. It falls back to Default when the requested
' folder or its themeinfo.txt is missing, then passes the folder to Read_Theme_Info.
' Read_Theme_Info maps each known key=value line onto control properties, then walks both menu
' strips with search so that nested menu items take the strip's fore color. Apply_Theme and
' EmbeddedImage only set the main form's background image, from an embedded resource or from a
' file.
Imports System.IO
Imports System.Reflection

Module Theme_Options

    ''' <summary>
    ''' Name must be the full manifest resource name, including the root namespace prefix, as in
    ''' "Wii_Game_Manager.goomba.png". It is looked up exactly as given, unlike the case-insensitive
    ''' substring search in Extract_Default_Theme.
    ''' </summary>
    Public Function EmbeddedImage(ByVal Name As String) As Bitmap
        Return New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Name))
    End Function

    ''' <summary>
    ''' Rebuilds the current look from thmDir\themeinfo.txt. If the file is missing, the
    ''' StreamReader constructor throws to the caller, which is why Set_Theme checks for the file
    ''' before calling here. Only the three images are reset beforehand. A color key absent from the
    ''' new file keeps whatever value the previous theme gave it.
    ''' </summary>
    Private Sub Read_Theme_Info(ByVal thmDir As String)
        Dim strLine As String
        Dim sr As StreamReader
        Dim i As Integer
        Dim tmparray As Array
        Dim tsmi, tsmi2 As Object

        ' Clearing the images first means a theme whose file has no frmimage, sslocation or
        ' sstotalgames line, or sets one to "false", ends with no image rather than the previous
        ' theme's image.
        frmMain.BackgroundImage = Nothing
        frmMain.ToolStripStatusLabel3.Image = Nothing
        frmMain.ToolStripStatusLabel4.Image = Nothing
        'This makes sure that the default check marks are not checked
        For Each tsmi In frmMain.ThemeToolStripMenuItem.DropDownItems
            ' Separators are skipped because ToolStripSeparator has no Checked property, and the
            ' late-bound assignment through the Object variable would fail on them. Every other
            ' item in the Theme menu is unchecked, so Set_Theme must mark the current choice
            ' afterwards.
            If tsmi.GetType.ToString <> "System.Windows.Forms.ToolStripSeparator" Then
                tsmi.Checked = False
            End If
        Next
        ' The path is joined with a literal backslash, so thmDir is expected without a trailing
        ' one, as both paths Set_Theme builds are.
        sr = New StreamReader(thmDir + "\themeinfo.txt")
        ' Peek returns -1 only at end of stream, so every line is read, including a last line with
        ' no line break.
        Do While sr.Peek <> -1
            strLine = sr.ReadLine + vbCrLf
            ' InStr is 1-based and returns 0 when "=" is absent. Requiring i > 1 skips blank
            ' lines, lines with no "=", and lines that start with "=". For example, "=red" gives i
            ' = 1 and is ignored, while "a=red" gives i = 2 and is processed.
            i = InStr(strLine, "=")
            If i > 1 Then
                strLine = CustomThemeCreator.Remove_CrLf(strLine)
                ' The whole line is lowercased before splitting, so keys match case-insensitively
                ' and image file names reach ImageFromFile in lower case. For example,
                ' "FrmImage=My_BG.png" gives key "frmimage" and value "my_bg.png". Anything after
                ' a second "=" is dropped.
                tmparray = strLine.ToLower.Split("="c)
                ' Unknown keys fall through and are ignored. Keys are applied in file order, so a
                ' repeated key ends with its last value.
                ' A line that fails (an image missing or not an image, say) is skipped, and the
                ' rest still apply.
                Try
                    ' Each color value goes through CustomThemeCreator.Check_Trans2 once per
                    ' target property, not once per key, so a key that colors twenty controls
                    ' calls it twenty times with the same text.
                    Select Case tmparray(0)
                        Case Is = "btnchkborder"
                            ' Most menu keys write the same value twice: once to frmMain.mainMenu,
                            ' which styles the live menu, and once to
                            ' CustomThemeCreator.MainMenuAppearance, so the theme creator's copy
                            ' matches what is shown.
                            frmMain.mainMenu.ButtonAppearance.SelectedAppearance.Border = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.ButtonAppearance.SelectedAppearance.Border = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "btnchkbackground"
                            frmMain.mainMenu.ButtonAppearance.CheckedAppearance.Background = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.ButtonAppearance.CheckedAppearance.Background = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "btnchkprsbackground"
                            frmMain.mainMenu.ButtonAppearance.CheckedAppearance.PressedBackground = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.ButtonAppearance.CheckedAppearance.PressedBackground = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "btnchkselbackground"
                            frmMain.mainMenu.ButtonAppearance.CheckedAppearance.SelectedBackground = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.ButtonAppearance.CheckedAppearance.SelectedBackground = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "chkgradbegin"
                            frmMain.mainMenu.ImageMarginAppearance.Normal.GradientBegin = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.ImageMarginAppearance.Normal.GradientBegin = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "chkgradend"
                            frmMain.mainMenu.ImageMarginAppearance.Normal.GradientEnd = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.ImageMarginAppearance.Normal.GradientEnd = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "chkgradmid"
                            frmMain.mainMenu.ImageMarginAppearance.Normal.GradientMiddle = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.ImageMarginAppearance.Normal.GradientMiddle = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "mnubackground"
                            ' mnubackground and mnuforeground set the strip colors directly rather
                            ' than through mainMenu. The fore color reaches nested items only
                            ' through the search pass after the loop.
                            frmMain.MenuStrip1.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenu.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "mnuforeground"
                            frmMain.MenuStrip1.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenu.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "mnuitemborder"
                            frmMain.mainMenu.MenuItemAppearance.Border = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.Border = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "mnuitemselborder"
                            frmMain.mainMenu.MenuStripAppearance.Border = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.MenuStripAppearance.Border = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "mnuitemprsgradbegin"
                            frmMain.mainMenu.MenuItemAppearance.PressedGradientBegin = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.PressedGradientBegin = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "mnuitemprsgradend"
                            frmMain.mainMenu.MenuItemAppearance.PressedGradientEnd = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.PressedGradientEnd = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "mnuitemprsgradmiddle"
                            frmMain.mainMenu.MenuItemAppearance.PressedGradientMiddle = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.PressedGradientMiddle = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "mnuitemselgradbegin"
                            frmMain.mainMenu.MenuItemAppearance.SelectedGradientBegin = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.SelectedGradientBegin = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "mnuitemselgradend"
                            frmMain.mainMenu.MenuItemAppearance.SelectedGradientEnd = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.SelectedGradientEnd = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "drdownbackground"
                            frmMain.mainMenu.ToolStripAppearance.DropDownBackground = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.ToolStripAppearance.DropDownBackground = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "drdownseperator"
                            frmMain.mainMenu.SeparatorAppearance.Dark = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.SeparatorAppearance.Dark = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "drdownhighlight"
                            frmMain.mainMenu.MenuItemAppearance.Selected = CustomThemeCreator.Check_Trans2(tmparray(1))
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.Selected = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "tabselbackground"
                            ' The selected-tab color also becomes the About box's OK button back
                            ' color and the Progress form's back color, so both follow this key
                            ' rather than lvbackground.
                            frmMain.MyTabControl1.HeaderSelectedBackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            AboutBox1.OKButton.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Progress.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "tabunselbackground"
                            frmMain.MyTabControl1.HeaderBackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "tabselforeground"
                            frmMain.MyTabControl1.HeaderSelectedForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "tabunselforeground"
                            frmMain.MyTabControl1.HeaderForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "lvbackground"
                            ' lvbackground acts as the general background key. Besides the five
                            ' list views on frmMain, it colors the panel, rich text box, both
                            ' status strips, and controls on select_drive, AboutBox1 and
                            ' Custom_Titles. These forms are reached through their default
                            ' instances, so they are colored even if not yet shown.
                            frmMain.lv1.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv2.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv4.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv5.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv6.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.Panel1.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            select_drive.lv1.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            AboutBox1.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            AboutBox1.TextBoxDescription.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.ListView1.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.TextBox1.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.TextBox2.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.rtb1.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.StatusStrip1.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.StatusStrip2.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "lvforeground"
                            ' lvforeground is the general text color key, applied to list views,
                            ' labels, buttons and numbered status labels across the same forms
                            ' that lvbackground colors.
                            frmMain.lv1.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv2.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv4.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv5.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv6.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.rtb1.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.Label2.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.Label5.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.Label6.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.Label1.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.Label7.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            select_drive.lv1.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            AboutBox1.LabelCopyright.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            AboutBox1.LabelProductName.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            AboutBox1.LabelVersion.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            AboutBox1.TextBoxDescription.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            AboutBox1.OKButton.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Progress.Label1.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.ListView1.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.TextBox1.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.TextBox2.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.Label1.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.Label2.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.Label3.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.Label4.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.Label5.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.Button1.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.Button2.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.Button3.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.ToolStripStatusLabel7.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.ToolStripStatusLabel8.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.ToolStripStatusLabel9.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.ToolStripStatusLabel10.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.ToolStripStatusLabel12.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.ToolStripStatusLabel13.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.ToolStripStatusLabel14.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.ToolStripStatusLabel15.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.ToolStripStatusLabel16.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.ToolStripStatusLabel17.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "lvgridlines"
                            frmMain.lv1.GridLineColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv2.GridLineColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv4.GridLineColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv5.GridLineColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv6.GridLineColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            select_drive.lv1.GridLineColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.ListView1.GridLineColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "lvhighlight"
                            ' Only lv1, lv6 and Custom_Titles.ListView1's neighbours differ here.
                            ' The unfocused highlight is set only on lv1 and lv6, and
                            ' Custom_Titles' three buttons take the highlight color as their back
                            ' color.
                            frmMain.lv1.ItemHighlightColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv1.ItemNotFocusedHighlighColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv2.ItemHighlightColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv4.ItemHighlightColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv5.ItemHighlightColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv6.ItemHighlightColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            frmMain.lv6.ItemNotFocusedHighlighColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            select_drive.lv1.ItemHighlightColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.Button1.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.Button2.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.Button3.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.ListView1.ItemHighlightColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "frmbackground"
                            ' The form background color is shared by the main form and
                            ' Custom_Titles. A frmimage line, if present and not "false", draws
                            ' over it on the main form.
                            frmMain.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                            Custom_Titles.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "frmimage"
                            ' The literal "false" means no image. The value is already lowercased, so
                            ' "False" matches as well.
                            If Not tmparray(1) = "false" Then frmMain.BackgroundImage = ImageFromFile(Common_Functions.Handle_Backslash(thmDir, 1) & tmparray(1))
                        Case Is = "ssbackground"
                            ' ss1 has its own pair of keys. StatusStrip1 and StatusStrip2 follow
                            ' lvbackground instead.
                            frmMain.ss1.BackColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "ssforeground"
                            frmMain.ss1.ForeColor = CustomThemeCreator.Check_Trans2(tmparray(1))
                        Case Is = "sslocation"
                            ' The status label images follow the same "false" rule and
                            ' relative-path rule as frmimage, and they stay cleared from the top
                            ' of this method when the key is absent.
                            If Not tmparray(1) = "false" Then frmMain.ToolStripStatusLabel3.Image = ImageFromFile(Common_Functions.Handle_Backslash(thmDir, 1) & tmparray(1))
                        Case Is = "sstotalgames"
                            If Not tmparray(1) = "false" Then frmMain.ToolStripStatusLabel4.Image = ImageFromFile(Common_Functions.Handle_Backslash(thmDir, 1) & tmparray(1))
                    End Select
                Catch
                End Try
            End If
        Loop
        ' The reader is closed only after the loop finishes, since each line is read from it in
        ' turn.
        sr.Close()

        ' This pass runs after the whole file is applied, so it uses the strip's final ForeColor.
        ' That is the last mnuforeground value, or the unchanged existing color if the theme has
        ' no such key. Menu items inside dropdowns are not colored by the strip itself, hence the
        ' recursive walk.
        For Each tsmi In frmMain.MenuStrip1.Items
            search(CType(tsmi, ToolStripItem), frmMain.MenuStrip1.ForeColor)
        Next

        ' The same pass runs over the theme creator's menu copy so its nested items match its own
        ' ForeColor.
        For Each tsmi2 In CustomThemeCreator.MainMenu.Items
            search(CType(tsmi2, ToolStripItem), CustomThemeCreator.MainMenu.ForeColor)
        Next
        ' The About box picture is always reloaded from the embedded resource, whatever the theme
        ' says.
        AboutBox1.PictureBox1.BackgroundImage = EmbeddedImage("Wii_Game_Manager.goomba.png")
        ' Refresh forces an immediate repaint so the new colors and background appear without
        ' waiting for the next paint.
        frmMain.Refresh()
    End Sub


    ''' <summary>
    ''' Applies a theme by folder name under themes. The name is saved to settings before it is
    ''' checked, and is replaced by "Default" (and saved again) if the folder or its themeinfo.txt
    ''' is missing.
    ''' </summary>
    Public Sub Set_Theme(ByVal Theme_Name As String)
        Dim default_dir As String

        Settings.myset_theme = Theme_Name
        Settings.Save_Settings()
        ' The Default folder is checked and rebuilt on every call, even when another theme is
        ' requested, so it is available as the fallback below.
        default_dir = Handle_Backslash(Application.StartupPath, 1) & "themes\Default"
        If Not Directory.Exists(default_dir) Then
            Try
                Directory.CreateDirectory(default_dir)
                ' Extract_Default_Theme declares no return type, so it returns an Object holding a
                ' Boolean, which compares with False here.
                If (Extract_Default_Theme() = False) Then
                    MsgBox("The default theme directory does not exist and there was an error creating its replacement, please make sure the themes directory exists and has write permissions", MsgBoxStyle.Critical, "Error")
                    ' Application.Exit does not stop this method, so Exit Sub is needed to avoid
                    ' going on to read a theme that could not be set up.
                    Application.Exit()
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox("The default theme directory does not exist and there was an error creating its replacement, please make sure the themes directory exists and has write permissions", MsgBoxStyle.Critical, "Error")
                Application.Exit()
                Exit Sub
            End Try
        End If
        Dim thdir As String = Handle_Backslash(Application.StartupPath, 1) & "\themes\" & Theme_Name
        ' A missing folder switches everything to Default: the saved setting, the name used in
        ' later messages, and the folder passed to Read_Theme_Info.
        If Not Directory.Exists(thdir) Then
            MsgBox("Missing Theme Directory """ & Theme_Name & """ Switching to Default", MsgBoxStyle.Critical, "Error")
            Settings.myset_theme = "Default"
            Theme_Name = "Default"
            thdir = default_dir

            Settings.Save_Settings()
        End If

        ' This check runs after the folder check. It also covers a theme whose folder exists but
        ' has no themeinfo.txt. If the first fallback already ran, Theme_Name is "Default" in the
        ' message. Either way, thdir ends as default_dir.
        If Not File.Exists(thdir & "\themeinfo.txt") Then
            MsgBox("Missing Theme File " & Theme_Name, MsgBoxStyle.Critical, "Error")
            Settings.myset_theme = "Default"
            Theme_Name = "Default"
            thdir = default_dir

            Settings.Save_Settings()
        End If

        ' Read_Theme_Info unchecks every Theme menu item, so Select_Checked_Menus runs after it.
        ' Any check marks it sets are therefore not cleared.
        Read_Theme_Info(thdir)
        Select_Checked_Menus()

    End Sub

    ''' <summary>
    ''' This writes the four Default images and themeinfo.txt from embedded resources into
    ''' themes\Default. Any exception inside the loops is caught and reported as False.
    ''' </summary>
    Private Function Extract_Default_Theme()
        Dim asm As [Assembly]
        Dim name As String = "Default_bg.png"
        Dim path As String = Handle_Backslash(Application.StartupPath, 1) & "themes\Default\Default_bg.png"


        ' Returns False before writing anything if Default_bg.png is already on disk. Set_Theme
        ' calls this only just after creating the folder, so this normally does not trigger there.
        If File.Exists(path) Then
            Return False
        End If


        asm = Assembly.GetExecutingAssembly()

        Try
            ' Resources are matched by case-insensitive substring, so "Default_bg.png" finds a
            ' resource named "Wii_Game_Manager.Default_bg.png". If no name contains it, nothing is
            ' written and extraction moves on to the next file.
            For Each resourceName As String In asm.GetManifestResourceNames()

                If (resourceName.ToLower.IndexOf(name.ToLower) <> -1) Then
                    Using resourceStream As Stream = asm.GetManifestResourceStream(resourceName)
                        If (Not (resourceStream) Is Nothing) Then
                            Using reader As BinaryReader = New BinaryReader(resourceStream)
                                ' The whole resource is read into memory in one call, with its
                                ' length converted to Integer for ReadBytes.
                                Dim resourceBytes As Byte() = reader.ReadBytes(CType(resourceStream.Length, Integer))

                                ' FileMode.Create creates the file, or truncates it if it already
                                ' exists, before the bytes are written.
                                Using writeStream As FileStream = New FileStream(path, FileMode.Create)
                                    Using writer As BinaryWriter = New BinaryWriter(writeStream)
                                        writer.Write(resourceBytes)
                                    End Using

                                End Using

                            End Using
                        End If
                    End Using
                    ' Only the first matching resource is written. Later resources whose names
                    ' also contain the file name are ignored.
                    Exit For
                End If
            Next

            name = "Default_loc.png"
            path = Handle_Backslash(Application.StartupPath, 1) & "themes\Default\Default_loc.png"
            If File.Exists(path) Then
                ' An early False here, or at the two similar checks below, leaves the files
                ' already written in place.
                Return False
            End If
            For Each resourceName As String In asm.GetManifestResourceNames()

                If (resourceName.ToLower.IndexOf(name.ToLower) <> -1) Then
                    Using resourceStream As Stream = asm.GetManifestResourceStream(resourceName)
                        If (Not (resourceStream) Is Nothing) Then
                            Using reader As BinaryReader = New BinaryReader(resourceStream)
                                Dim resourceBytes As Byte() = reader.ReadBytes(CType(resourceStream.Length, Integer))

                                Using writeStream As FileStream = New FileStream(path, FileMode.Create)
                                    Using writer As BinaryWriter = New BinaryWriter(writeStream)
                                        writer.Write(resourceBytes)
                                    End Using

                                End Using

                            End Using
                        End If
                    End Using
                    Exit For
                End If
            Next

            name = "Default_mnu.png"
            path = Handle_Backslash(Application.StartupPath, 1) & "themes\Default\Default_mnu.png"
            If File.Exists(path) Then
                Return False
            End If
            For Each resourceName As String In asm.GetManifestResourceNames()

                If (resourceName.ToLower.IndexOf(name.ToLower) <> -1) Then
                    Using resourceStream As Stream = asm.GetManifestResourceStream(resourceName)
                        If (Not (resourceStream) Is Nothing) Then
                            Using reader As BinaryReader = New BinaryReader(resourceStream)
                                Dim resourceBytes As Byte() = reader.ReadBytes(CType(resourceStream.Length, Integer))

                                Using writeStream As FileStream = New FileStream(path, FileMode.Create)
                                    Using writer As BinaryWriter = New BinaryWriter(writeStream)
                                        writer.Write(resourceBytes)
                                    End Using

                                End Using

                            End Using
                        End If
                    End Using
                    Exit For
                End If
            Next

            name = "Default_tot.png"
            path = Handle_Backslash(Application.StartupPath, 1) & "themes\Default\Default_tot.png"
            If File.Exists(path) Then
                Return False
            End If
            For Each resourceName As String In asm.GetManifestResourceNames()

                If (resourceName.ToLower.IndexOf(name.ToLower) <> -1) Then
                    Using resourceStream As Stream = asm.GetManifestResourceStream(resourceName)
                        If (Not (resourceStream) Is Nothing) Then
                            Using reader As BinaryReader = New BinaryReader(resourceStream)
                                Dim resourceBytes As Byte() = reader.ReadBytes(CType(resourceStream.Length, Integer))

                                Using writeStream As FileStream = New FileStream(path, FileMode.Create)
                                    Using writer As BinaryWriter = New BinaryWriter(writeStream)
                                        writer.Write(resourceBytes)
                                    End Using

                                End Using

                            End Using
                        End If
                    End Using
                    Exit For
                End If
            Next

            name = "themeinfo.txt"
            ' Unlike the four images, themeinfo.txt has no existence check, so it is always
            ' written, or overwritten, when a matching resource is found.
            path = Handle_Backslash(Application.StartupPath, 1) & "themes\Default\themeinfo.txt"
            For Each resourceName As String In asm.GetManifestResourceNames()

                If (resourceName.ToLower.IndexOf(name.ToLower) <> -1) Then
                    Using resourceStream As Stream = asm.GetManifestResourceStream(resourceName)
                        If (Not (resourceStream) Is Nothing) Then
                            Using reader As BinaryReader = New BinaryReader(resourceStream)
                                Dim resourceBytes As Byte() = reader.ReadBytes(CType(resourceStream.Length, Integer))

                                Using writeStream As FileStream = New FileStream(path, FileMode.Create)
                                    Using writer As BinaryWriter = New BinaryWriter(writeStream)
                                        writer.Write(resourceBytes)
                                    End Using

                                End Using

                            End Using
                        End If
                    End Using
                    Exit For
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
        ' True is returned even if some resource name was never matched, so success does not prove
        ' that all five files now exist.
        Return True
    End Function

    ''' <summary>
    ''' Sets only the main form's background image, chosen by hasImage. 1 loads an embedded
    ''' resource, 0 or 2 clears the image, and 4 loads from a file path. Any other value, such as 3,
    ''' leaves the background as it was. Each branch exits as soon as it has acted.
    ''' </summary>
    Public Sub Apply_Theme(ByVal lvBackColor As Color, ByVal lvForeColor As Color, ByVal lvGridColor As Color, ByVal lvHighlightColor As Color, ByVal tbSelectedColor As Color, ByVal tbUnSelectedColor As Color, ByVal themeImage As String, ByVal frmBackColor As Color, ByVal mnubackcolor As Color, ByVal mnuforecolor As Color, ByVal hasImage As Integer)

        ' themeImage is a bare resource stem here. With hasImage = 1 and themeImage "goomba", this
        ' loads "Wii_Game_Manager.goomba.png", the same resource the About box uses.
        If hasImage = 1 Then frmMain.BackgroundImage = EmbeddedImage("Wii_Game_Manager." & themeImage & ".png") : Exit Sub
        If hasImage = 0 Or hasImage = 2 Then frmMain.BackgroundImage = Nothing : Exit Sub
        If hasImage = 4 Then
            ' Comparing a string with Nothing in VB treats Nothing as empty, so both a Nothing and
            ' an empty path are skipped, as is a path to a file that does not exist. In those
            ' cases the image is left unchanged.
            If themeImage <> Nothing AndAlso File.Exists(themeImage) Then
                frmMain.BackgroundImage = ImageFromFile(themeImage)
            End If
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Colors a menu item and, depth first, everything in its dropdown. For File &gt; Recent &gt;
    ''' Item, the innermost item is colored first and File last. The exact type check means
    ''' separators, other item types and subclasses of ToolStripMenuItem are left unchanged, and the
    ''' walk does not descend into them.
    ''' </summary>
    Private Sub search(ByVal tsi As ToolStripItem, ByVal mnuForecolor As Color)
        If tsi.GetType.Equals(GetType(ToolStripMenuItem)) Then
            Dim leafTsmi As ToolStripItem
            For Each leafTsmi In CType(tsi, ToolStripMenuItem).DropDownItems
                search(leafTsmi, mnuForecolor)
            Next
            tsi.ForeColor = mnuForecolor
        End If
    End Sub

End Module
