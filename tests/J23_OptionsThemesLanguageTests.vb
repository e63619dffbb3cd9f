Imports System.Drawing
Imports Wii_Game_Manager
Imports Wii_Game_Manager.Settings

Public Class J23_OptionsThemesLanguageTests

    ''' <summary>
    ''' Read as raw lines so the asserts can check exact key=value entries.
    ''' </summary>
    Private Shared ReadOnly Ini As String = Path.Combine(AppDir, "settings.ini")

    <Fact>
    Public Sub Options_are_saved_to_settings_and_shown_as_check_marks()
        Ui.Run(Sub() KeepingSettings(AddressOf Options))
    End Sub

    <Fact>
    Public Sub Settings_round_trip_and_version_notice()
        Ui.Run(Sub() KeepingSettings(AddressOf RoundTrip))
    End Sub

    <Fact>
    Public Sub Theme_folders_are_menu_items_that_apply_their_colours()
        Ui.Run(AddressOf Themes)
    End Sub

    <Fact>
    Public Sub Theme_creator_imports_changes_a_colour_and_saves_a_theme_that_applies()
        Ui.Run(AddressOf Creator)
    End Sub

    <Fact>
    Public Sub Language_files_are_menu_items_that_switch_the_texts()
        Ui.Run(AddressOf Languages)
    End Sub

    Private Shared Sub Options()
        ' Saved before the clicks so the expected file values can be derived: force False
        ' beforehand expects "force_wbfs=True", since Not False concatenates as "True".
        Dim force As Boolean = myset_force_wbfs, recurse As Boolean = myset_recurse, size As Boolean = myset_savesize
        Dim open As String = DialogSteps.Temp(), covers As String = DialogSteps.Temp()
        ' Each item's check mark follows its own click.
        For Each item As ToolStripMenuItem In {Main.CopyAllPartitionsToolStripMenuItem, Main.DownloadCustomToolStripMenuItem, Main.DownloadHighQualityToolStripMenuItem, Main.ShowDiscCoverToolStripMenuItem}
            ' Each of these is one half of a choice; 357 expects its other half unchecked
            ' afterwards.
            item.PerformClick()
            Assert.True(item.Checked, item.Name)
        Next
        For Each item As ToolStripMenuItem In {Main.ForceWBFSModeToolStripMenuItem, Main.SubdirectoriesToolStripMenuItem, Main.SaveWindowSizeAndPositionOnExitToolStripMenuItem}
            Dim was As Boolean = item.Checked
            ' These three are toggles, so only a flip is asserted, whatever the starting state.
            item.PerformClick()
            Assert.NotEqual(was, item.Checked)
        Next
        ' Set_Flat_Covers_Location clears the dialog's path before it shows it: the folder is chosen while it shows.
        DialogSteps.OnModal(Sub(f)
                         ' The steps follow the click order below: this one answers the
                         ' default-open-path click, the next the flat-covers folder dialog.
                         Main.fbdTmp.SelectedPath = open
                         DialogSteps.Press("OK")(f)
                     End Sub,
                     Sub(f)
                         Main.fbd2.SelectedPath = covers
                         DialogSteps.Press("OK")(f)
                     End Sub, DialogSteps.Press("Yes"))
        Main.SetDefaultOpenPathToolStripMenuItem.PerformClick()
        ' After this click's folder dialog and the Yes, 360 expects 3d, disc and full folders
        ' under the chosen one.
        Main.FlatCoversToolStripMenuItem.PerformClick()
        Dim lines() As String = File.ReadAllLines(Ini)
        ' The 3d and full locations are derived from the flat one: covers "/tmp/tcX" gives
        ' "flat_location=/tmp/tcX\" and "3d_location=/tmp/tcX\3d\".
        For Each kv As String In {"copy_option=1", "force_wbfs=" & Not force, "recurse=" & Not recurse, "savesize=" & Not size, "disc_download=1", "full_download=1",
                                  "cover_display=disc", "default_path=" & open, "flat_location=" & covers & "\", "3d_location=" & covers & "\3d\", "full_location=" & covers & "\full\"}
            Assert.Contains(kv, lines)
        Next
        Assert.Equal({False, False, False, False, False}, {Main.CopyGamePartitionOnlyToolStripMenuItem.Checked, Main.Copy11ToolStripMenuItem.Checked, Main.DownloadNormalCustomToolStripMenuItem1.Checked, Main.DownloadNormalQualityToolStripMenuItem.Checked, Main.HideCoversToolStripMenuItem.Checked})
        ' Choosing the disc cover display must show PictureBox1 at 150 by 150.
        Assert.True(Main.PictureBox1.Visible And Main.PictureBox1.Size = New Size(150, 150))
        Assert.EndsWith(" - " & covers & "\", Main.FlatCoversToolStripMenuItem.Text)
        Assert.True(Directory.Exists(covers & "/3d") And Directory.Exists(covers & "/disc") And Directory.Exists(covers & "/full"))
    End Sub

    Private Shared Sub RoundTrip()
        ' Each value is saved, overwritten in memory and reloaded, so the joined string at 368 can
        ' only match values read back from the file.
        myset_recurse = True : myset_copy_option = 2 : myset_sizex = 1234 : myset_titles_language = "DE" : myset_3d_location = "/tmp/tc3d/"
        Save_Settings()
        myset_recurse = False : myset_copy_option = 0 : myset_sizex = 1 : myset_titles_language = "EN" : myset_3d_location = ""
        Get_Settings()
        Assert.Equal("True 2 1234 DE /tmp/tc3d/", String.Join(" ", myset_recurse, myset_copy_option, myset_sizex, myset_titles_language, myset_3d_location))
        Dim ver As String = File.ReadAllLines(Ini)(1)
        ' An older version in the file sends Get_Settings into conversion, which shows a notice
        ' answered OK.
        File.WriteAllText(Ini, File.ReadAllText(Ini).Replace(ver, "ver=0.9.0.0"))
        ' Reset so 376 shows the converted file still yields copy_option 2.
        myset_copy_option = 0
        DialogSteps.OnModal(DialogSteps.Press("OK"))
        Get_Settings()
        Assert.Contains("Settings File is version 0.9.0.0" & vbCrLf & "It will be converted to version " & ver.Substring(4), DialogSteps.Texts.Last())
        Assert.Equal(ver, File.ReadAllLines(Ini)(1))
        Assert.Equal(2, myset_copy_option)
    End Sub

    Private Shared Sub Themes()
        ' lvbackground is given as ARGB hex and mnubackground as a colour name; 385 expects both,
        ' &HFF102030 matching ff102030.
        Dim dir As String = Theme("TcBlue", "sslocation=missing.png", "lvbackground=ff102030", "mnubackground=Red", "frmimage=TcBlue_bg.png")
        Try
            ' The theme folder exists before the new main window starts, so its menu item can be
            ' found next.
            DialogSteps.Restart()
            Dim item As ToolStripMenuItem = Main.ThemeToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "TcBlue")
            item.PerformClick()
            Assert.Equal({&HFF102030, Color.Red.ToArgb()}, {Main.lv1.BackColor.ToArgb(), Main.MenuStrip1.BackColor.ToArgb()})
            Assert.True(Main.BackgroundImage IsNot Nothing And item.Image IsNot Nothing)
            Assert.Contains("theme=TcBlue", File.ReadAllLines(Ini))
        Finally
            ' In Finally, so the default theme is back and the folder removed even if an assert
            ' fails; 392 then expects the default white list.
            Main.DefaultToolStripMenuItem.PerformClick()
            Directory.Delete(dir, True)
        End Try
        Assert.Equal(Color.White.ToArgb(), Main.lv1.BackColor.ToArgb())
    End Sub

    Private Shared Sub Creator()
        Dim imp As String = Theme("TcImp", "sslocation=missing.png", "lvbackground=ff405060", "frmimage=tcimp_bg.png"), saved As String = Path.Combine(AppDir, "themes", "TcSaved")
        ' Set inside the dialog steps and asserted once the whole chain has run and the menu click
        ' has returned.
        Dim imported As Integer, icon As Boolean, ct As CustomThemeCreator = Nothing
        Try
            DialogSteps.Shown()
            DialogSteps.OnModal(Sub(f)
                             ct = f
                             ' Importing opens a file dialog, answered by the FileAs step that
                             ' follows.
                             ct.ImportExistingThemeToolStripMenuItem.PerformClick()
                         End Sub,
                         DialogSteps.FileAs(Path.Combine(imp, "themeinfo.txt")),
                         Sub(f)
                             imported = ct.MyListView1.BackColor.ToArgb()
                             icon = ct.ThemeIconToolStripMenuItem1.Image IsNot Nothing
                             ' Opens ColorChooser1, answered by the next step.
                             ct.BackgroundToolStripMenuItem1.PerformClick()
                         End Sub,
                         Sub(f)
                             Dim c As ColorChooser1 = f
                             ' 10, 20, 30 are hex 0a, 14, 1e, hence "lvbackground=ff0a141e" at
                             ' 422.
                             c.nudRed.Value = 10 : c.nudGreen.Value = 20 : c.nudBlue.Value = 30
                             c.btnOK.PerformClick()
                         End Sub,
                         Sub(f) ct.SaveCurrentAsThemeToolStripMenuItem.PerformClick(),
                         DialogSteps.Enter("TcSaved"),
                         Sub(f) f.Close())
            Main.ThemeCreatorToolStripMenuItem.PerformClick()
            Assert.Equal(&HFF405060, imported)
            Assert.True(icon, "imported icon")
            Dim info() As String = File.ReadAllLines(Path.Combine(saved, "themeinfo.txt"))
            Assert.Contains("lvbackground=ff0a141e", info)
            ' The saved background name is lower-cased while the menu icon keeps the case, as 424
            ' checks.
            Assert.Contains("frmimage=tcsaved_bg.png", info)
            Assert.True(File.Exists(Path.Combine(saved, "tcsaved_bg.png")) And File.Exists(Path.Combine(saved, "TcSaved_mnu.png")))
            Dim item As ToolStripMenuItem = Main.ThemeToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "TcSaved")
            item.PerformClick()
            Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb(), Main.lv1.BackColor.ToArgb())
            Assert.NotNull(item.Image)
        Finally
            Main.DefaultToolStripMenuItem.PerformClick()
            Directory.Delete(imp, True)
            ' Checked first because the folder exists only if the save succeeded.
            If Directory.Exists(saved) Then Directory.Delete(saved, True)
        End Try
    End Sub

    Private Shared Sub Languages()
        ' A language file with two keys; 443 and 444 expect both texts applied.
        Dim lang As String = Path.Combine(AppDir, "language", "Tcl.ini")
        DialogSteps.Shown()
        File.WriteAllLines(lang, {"[Language]", "langConst02=Gestionnaire", "langCoverConst00=Couvertures"})
        Try
            ' Restarted after the file is written so the language menu can list "Tcl".
            DialogSteps.Restart()
            Main.ProgramLanguageToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "Tcl").PerformClick()
            Assert.Equal("Gestionnaire", language.langConst02)
            Assert.StartsWith("Couvertures - ", Main.FlatCoversToolStripMenuItem.Text)
            Assert.Contains("program_language=Tcl", File.ReadAllLines(Ini))
        Finally
            ' English restores the built-in texts that 450 and 451 check.
            Main.EnglishToolStripMenuItem.PerformClick()
            File.Delete(lang)
        End Try
        Assert.Equal("Wii Game Manager", language.langConst02)
        Assert.StartsWith("Flat Covers - ", Main.FlatCoversToolStripMenuItem.Text)
    End Sub

    ''' <summary>Writes themes\name\themeinfo.txt with these lines, a name_bg image and the name_mnu icon.</summary>
    Private Shared Function Theme(ByVal name As String, ByVal ParamArray lines() As String) As String
        Dim dir As String = Directory.CreateDirectory(Path.Combine(AppDir, "themes", name)).FullName
        File.WriteAllLines(Path.Combine(dir, "themeinfo.txt"), lines)
        Using b As New Bitmap(4, 4)
            ' Lower-cased background and unchanged-case icon, the same names the creator writes at
            ' 423 and 424.
            b.Save(Path.Combine(dir, name.ToLower() & "_bg.png"))
            b.Save(Path.Combine(dir, name & "_mnu.png"))
        End Using
        Return dir
    End Function

    ''' <summary>Runs body, then puts settings.ini and the settings back as they were.</summary>
    Private Shared Sub KeepingSettings(ByVal body As Action)
        DialogSteps.Shown()
        ' Taken after Shown, so the file restored is the one the test started from.
        Dim before As String = File.ReadAllText(Ini)
        Try
            body()
        Finally
            File.WriteAllText(Ini, before)
            ' Reloading alone does not refresh the window; the next two calls bring the picture
            ' box and check marks in line with the restored file.
            Get_Settings()
            Set_Picturebox_Dimensions(myset_cover_display)
            Select_Checked_Menus()
        End Try
    End Sub

End Class
