Imports System.IO
Imports System.Reflection

Module Theme_Options

    ''' <summary>
    ''' Name must be the full manifest resource name including the root namespace, as in
    ''' "Wii_Game_Manager.goomba.png". GetManifestResourceStream returns Nothing for an unknown
    ''' name, and constructing the Bitmap then throws.
    ''' </summary>
    Public Function EmbeddedImage(ByVal Name As String) As Bitmap
        Return New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Name))
    End Function

    ''' <summary>
    ''' thmDir must hold a themeinfo.txt of key=value lines. Each recognised key recolours controls
    ''' across frmMain, the About box, Progress, select_drive and Custom_Titles.
    ''' </summary>
    Private Sub Read_Theme_Info(ByVal thmDir As String)
        Dim strLine As String
        Dim sr As StreamReader
        Dim i As Integer
        Dim tmparray As Array
        Dim prop As String
        Dim tsmi, tsmi2 As Object

        ' Images are cleared first, so a theme that omits frmimage, sslocation or sstotalgames, or
        ' sets them to false, does not keep the previous theme's pictures.
        frmMain.BackgroundImage = Nothing
        frmMain.ToolStripStatusLabel3.Image = Nothing
        frmMain.ToolStripStatusLabel4.Image = Nothing
        'This makes sure that the default check marks are not checked
        For Each tsmi In frmMain.ThemeToolStripMenuItem.DropDownItems
            ' tsmi is declared As Object, so Checked is late-bound. ToolStripSeparator has no
            ' Checked property, and setting it would throw at run time.
            If tsmi.GetType.ToString <> "System.Windows.Forms.ToolStripSeparator" Then
                tsmi.Checked = False
            End If
        Next
        sr = New StreamReader(thmDir + "\themeinfo.txt")
        Do While sr.Peek <> -1
            strLine = sr.ReadLine + vbCrLf
            i = InStr(strLine, "=")
            ' InStr is 1-based and returns 0 when "=" is absent. Lines with no "=" or with "=" as
            ' the first character are skipped. For example, "frmimage=bg.png" gives i = 9 and is
            ' processed.
            If i > 1 Then
                strLine = CustomThemeCreator.Remove_CrLf(strLine)
                ' The whole line is lowercased before splitting, so keys match case-insensitively
                ' and image file names reach ImageFromFile in lower case. For example,
                ' "FrmImage=My_BG.png" gives key "frmimage" and value "my_bg.png". Anything after
                ' a second "=" is dropped.
                tmparray = strLine.ToLower.Split("="c)
                prop = Nothing
                ' Unknown keys fall through and are ignored. Keys are applied in file order, so a
                ' repeated key ends with its last value.
                ' A line that fails (an image missing or not an image, say) is skipped, and the
                ' rest still apply.
                Try
                    Select Case tmparray(0)
                        Case Is = "btnchkborder"
                            ' Each main-menu colour is written twice, once to the live menu and once
                            ' to CustomThemeCreator's copy. Both must stay in step when keys are
                            ' added.
                            frmMain.mainMenu.ButtonAppearance.SelectedAppearance.Border = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.ButtonAppearance.SelectedAppearance.Border = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "btnchkbackground"
                            frmMain.mainMenu.ButtonAppearance.CheckedAppearance.Background = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.ButtonAppearance.CheckedAppearance.Background = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "btnchkprsbackground"
                            frmMain.mainMenu.ButtonAppearance.CheckedAppearance.PressedBackground = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.ButtonAppearance.CheckedAppearance.PressedBackground = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "btnchkselbackground"
                            frmMain.mainMenu.ButtonAppearance.CheckedAppearance.SelectedBackground = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.ButtonAppearance.CheckedAppearance.SelectedBackground = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "chkgradbegin"
                            frmMain.mainMenu.ImageMarginAppearance.Normal.GradientBegin = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.ImageMarginAppearance.Normal.GradientBegin = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "chkgradend"
                            frmMain.mainMenu.ImageMarginAppearance.Normal.GradientEnd = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.ImageMarginAppearance.Normal.GradientEnd = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "chkgradmid"
                            frmMain.mainMenu.ImageMarginAppearance.Normal.GradientMiddle = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.ImageMarginAppearance.Normal.GradientMiddle = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "mnubackground"
                            frmMain.MenuStrip1.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenu.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "mnuforeground"
                            frmMain.MenuStrip1.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenu.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "mnuitemborder"
                            frmMain.mainMenu.MenuItemAppearance.Border = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.Border = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "mnuitemselborder"
                            frmMain.mainMenu.MenuStripAppearance.Border = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.MenuStripAppearance.Border = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "mnuitemprsgradbegin"
                            frmMain.mainMenu.MenuItemAppearance.PressedGradientBegin = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.PressedGradientBegin = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "mnuitemprsgradend"
                            frmMain.mainMenu.MenuItemAppearance.PressedGradientEnd = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.PressedGradientEnd = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "mnuitemprsgradmiddle"
                            frmMain.mainMenu.MenuItemAppearance.PressedGradientMiddle = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.PressedGradientMiddle = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "mnuitemselgradbegin"
                            frmMain.mainMenu.MenuItemAppearance.SelectedGradientBegin = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.SelectedGradientBegin = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "mnuitemselgradend"
                            frmMain.mainMenu.MenuItemAppearance.SelectedGradientEnd = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.SelectedGradientEnd = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "drdownbackground"
                            frmMain.mainMenu.ToolStripAppearance.DropDownBackground = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.ToolStripAppearance.DropDownBackground = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "drdownseperator"
                            frmMain.mainMenu.SeparatorAppearance.Dark = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.SeparatorAppearance.Dark = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "drdownhighlight"
                            frmMain.mainMenu.MenuItemAppearance.Selected = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            CustomThemeCreator.MainMenuAppearance.MenuItemAppearance.Selected = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "tabselbackground"
                            frmMain.MyTabControl1.HeaderSelectedBackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            ' The selected-tab colour also drives the About box OK button and the
                            ' Progress form background.
                            AboutBox1.OKButton.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Progress.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "tabunselbackground"
                            frmMain.MyTabControl1.HeaderBackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "tabselforeground"
                            frmMain.MyTabControl1.HeaderSelectedForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "tabunselforeground"
                            frmMain.MyTabControl1.HeaderForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "lvbackground"
                            frmMain.lv1.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv2.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv4.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv5.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv6.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            ' The list background colour is shared by the panel, the rich text box,
                            ' both status strips, the drive picker and the Custom_Titles form.
                            frmMain.Panel1.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            select_drive.lv1.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            AboutBox1.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            AboutBox1.TextBoxDescription.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.ListView1.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.TextBox1.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.TextBox2.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.rtb1.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.StatusStrip1.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.StatusStrip2.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "lvforeground"
                            frmMain.lv1.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv2.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv4.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv5.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv6.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.rtb1.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.Label2.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.Label5.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.Label6.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.Label1.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.Label7.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            select_drive.lv1.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            AboutBox1.LabelCopyright.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            AboutBox1.LabelProductName.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            AboutBox1.LabelVersion.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            AboutBox1.TextBoxDescription.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            AboutBox1.OKButton.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Progress.Label1.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.ListView1.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.TextBox1.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.TextBox2.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.Label1.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.Label2.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.Label3.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.Label4.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.Label5.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.Button1.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.Button2.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.Button3.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.ToolStripStatusLabel7.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.ToolStripStatusLabel8.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.ToolStripStatusLabel9.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.ToolStripStatusLabel10.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.ToolStripStatusLabel12.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.ToolStripStatusLabel13.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.ToolStripStatusLabel14.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.ToolStripStatusLabel15.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.ToolStripStatusLabel16.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.ToolStripStatusLabel17.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "lvgridlines"
                            frmMain.lv1.GridLineColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv2.GridLineColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv4.GridLineColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv5.GridLineColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv6.GridLineColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            select_drive.lv1.GridLineColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.ListView1.GridLineColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "lvhighlight"
                            frmMain.lv1.ItemHighlightColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            ' Only lv1 and lv6 get an unfocused highlight colour; the other lists keep
                            ' their own.
                            frmMain.lv1.ItemNotFocusedHighlighColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv2.ItemHighlightColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv4.ItemHighlightColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv5.ItemHighlightColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv6.ItemHighlightColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            frmMain.lv6.ItemNotFocusedHighlighColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            select_drive.lv1.ItemHighlightColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            ' The list highlight colour doubles as the back colour of the three
                            ' Custom_Titles buttons.
                            Custom_Titles.Button1.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.Button2.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.Button3.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.ListView1.ItemHighlightColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "frmbackground"
                            frmMain.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                            Custom_Titles.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "frmimage"
                            ' The literal "false" means no image. The value is already lowercased, so
                            ' "False" matches as well.
                            If Not tmparray(1) = "false" Then frmMain.BackgroundImage = ImageFromFile(Common_Functions.Handle_Backslash(thmDir, 1) & tmparray(1))
                        Case Is = "ssbackground"
                            frmMain.ss1.BackColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "ssforeground"
                            frmMain.ss1.ForeColor = CType(CustomThemeCreator.Check_Trans2(tmparray(1)), Color)
                        Case Is = "sslocation"
                            If Not tmparray(1) = "false" Then frmMain.ToolStripStatusLabel3.Image = ImageFromFile(Common_Functions.Handle_Backslash(thmDir, 1) & tmparray(1))
                        Case Is = "sstotalgames"
                            If Not tmparray(1) = "false" Then frmMain.ToolStripStatusLabel4.Image = ImageFromFile(Common_Functions.Handle_Backslash(thmDir, 1) & tmparray(1))
                    End Select
                Catch
                End Try
            End If
        Loop
        sr.Close()

        ' This pushes the strip's fore colour down to every nested menu item so drop-down entries
        ' follow mnuforeground. If the theme file has no mnuforeground line, the strip's current
        ' colour is reused.
        For Each tsmi In frmMain.MenuStrip1.Items
            search(CType(tsmi, ToolStripItem), frmMain.MenuStrip1.ForeColor)
        Next

        ' The preview menu in CustomThemeCreator gets the same recolouring so it matches the live
        ' menu.
        For Each tsmi2 In CustomThemeCreator.MainMenu.Items
            search(CType(tsmi2, ToolStripItem), CustomThemeCreator.MainMenu.ForeColor)
        Next
        ' The About box picture always comes from the embedded resource, whatever theme is active.
        AboutBox1.PictureBox1.BackgroundImage = EmbeddedImage("Wii_Game_Manager.goomba.png")
        frmMain.Refresh()
    End Sub


    ''' <summary>
    ''' The requested name is saved before it is checked. If a fallback occurs, the name is
    ''' overwritten with "Default" and saved again.
    ''' </summary>
    Public Sub Set_Theme(ByVal Theme_Name As String)
        Dim default_dir As String

        Settings.myset_theme = Theme_Name
        Settings.Save_Settings()
        default_dir = Handle_Backslash(Application.StartupPath, 1) & "themes\Default"
        ' The Default theme is rebuilt from embedded resources when its folder is missing, because
        ' every fallback below points at it.
        If Not Directory.Exists(default_dir) Then
            Try
                Directory.CreateDirectory(default_dir)
                If (Extract_Default_Theme() = False) Then
                    MsgBox("The default theme directory does not exist and there was an error creating its replacement, please make sure the themes directory exists and has write permissions", MsgBoxStyle.Critical, "Error")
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
        ' A missing theme folder falls back to Default and persists that choice, so the next start
        ' does not hit the same error.
        If Not Directory.Exists(thdir) Then
            MsgBox("Missing Theme Directory """ & Theme_Name & """ Switching to Default", MsgBoxStyle.Critical, "Error")
            Settings.myset_theme = "Default"
            Theme_Name = "Default"
            thdir = default_dir

            Settings.Save_Settings()
        End If

        ' This runs after the folder check, so a theme folder that exists but lacks themeinfo.txt
        ' also falls back to Default.
        If Not File.Exists(thdir & "\themeinfo.txt") Then
            MsgBox("Missing Theme File " & Theme_Name, MsgBoxStyle.Critical, "Error")
            Settings.myset_theme = "Default"
            Theme_Name = "Default"
            thdir = default_dir

            Settings.Save_Settings()
        End If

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


        ' Any of the four images already being present makes the whole extraction report failure.
        ' Set_Theme only calls this right after creating the folder, so the files are normally
        ' absent.
        If File.Exists(path) Then
            Return False
        End If


        asm = Assembly.GetExecutingAssembly()

        Try
            For Each resourceName As String In asm.GetManifestResourceNames()

                ' A resource matches by a case-insensitive substring of its manifest name. Only
                ' the first match is written. If nothing matches, no file is written and
                ' extraction still goes on and can return True.
                If (resourceName.ToLower.IndexOf(name.ToLower) <> -1) Then
                    Using resourceStream As Stream = asm.GetManifestResourceStream(resourceName)
                        If (Not (resourceStream) Is Nothing) Then
                            Using reader As BinaryReader = New BinaryReader(resourceStream)
                                ' The resource length is cast to Integer. A resource must stay
                                ' under 2 GB or the cast overflows.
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

            name = "Default_loc.png"
            path = Handle_Backslash(Application.StartupPath, 1) & "themes\Default\Default_loc.png"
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

            ' Unlike the images, themeinfo.txt has no existence check, so FileMode.Create
            ' overwrites any copy already there.
            name = "themeinfo.txt"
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
        Return True
    End Function

    Public Sub Apply_Theme(ByVal lvBackColor As Color, ByVal lvForeColor As Color, ByVal lvGridColor As Color, ByVal lvHighlightColor As Color, ByVal tbSelectedColor As Color, ByVal tbUnSelectedColor As Color, ByVal themeImage As String, ByVal frmBackColor As Color, ByVal mnubackcolor As Color, ByVal mnuforecolor As Color, ByVal hasImage As Integer)

        ' hasImage selects the source. 1 loads the embedded resource
        ' "Wii_Game_Manager.<themeImage>.png", 0 or 2 clears the background, and 4 loads
        ' themeImage as a file path. Any other value changes nothing. Every branch touches only
        ' the form background image.
        If hasImage = 1 Then frmMain.BackgroundImage = EmbeddedImage("Wii_Game_Manager." & themeImage & ".png") : Exit Sub
        If hasImage = 0 Or hasImage = 2 Then frmMain.BackgroundImage = Nothing : Exit Sub
        If hasImage = 4 Then
            ' For mode 4 a missing file is ignored and the current background stays as it is.
            If themeImage <> Nothing AndAlso File.Exists(themeImage) Then
                frmMain.BackgroundImage = ImageFromFile(themeImage)
            End If
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' This walks a menu item and all nested drop-down items and sets each one's ForeColor to
    ''' mnuForecolor.
    ''' </summary>
    Private Sub search(ByVal tsi As ToolStripItem, ByVal mnuForecolor As Color)
        ' The type must be exactly ToolStripMenuItem. Subclasses, separators and other item types
        ' are neither recoloured nor searched for children.
        If tsi.GetType.Equals(GetType(ToolStripMenuItem)) Then
            Dim leafTsmi As ToolStripItem
            For Each leafTsmi In CType(tsi, ToolStripMenuItem).DropDownItems
                search(leafTsmi, mnuForecolor)
            Next
            tsi.ForeColor = mnuForecolor
        End If
    End Sub

End Module
