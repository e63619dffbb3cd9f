Imports Wii_Game_Manager.Settings

''' <summary>
''' cover downloads and the missing covers report are run against files put under WIITDB_ROOT and
''' four temp cover folders.
''' </summary>
Public Class J17_CoversTests

    <Fact>
    Public Sub Download_all_missing_flat_covers_gets_found_ones_and_logs_the_rest()
        Ui.Run(Sub() WithCoverFolders(AddressOf AllFlat))
    End Sub

    <Fact>
    Public Sub Selected_all_kinds_once_each_with_region_disc_fallback_and_full_hq()
        Ui.Run(Sub() WithCoverFolders(AddressOf SelectedAllKinds))
    End Sub

    <Fact>
    Public Sub Missing_covers_report_of_all_and_selected_to_csv()
        Ui.Run(Sub() WithCoverFolders(AddressOf Report))
    End Sub

    Private Shared Sub AllFlat(ByVal dir As String)
        ' only RXXE01 is served; RZZE01 already has a local flat cover and RNNE01 has none
        ' anywhere.
        Serve("cover", "US", "RXXE01")
        File.WriteAllText(dir & "/flat/RZZE01.png", "mine")
        DialogSteps.Game(Main.lv1, "RXXE01", "Game One")
        DialogSteps.Game(Main.lv1, "RNNE01", "Game None")
        DialogSteps.Game(Main.lv1, "RZZE01", "Game Here")
        Main.DownloadAllMissingFlatCoversToolStripMenuItem.PerformClick()
        ' downloads go through the queue, so the test waits for lv2 to empty.
        Assert.True(WaitFor(Function() Main.lv2.Items.Count = 0, 60), "queue done")
        Assert.Equal("cover RXXE01", File.ReadAllText(dir & "/flat/RXXE01.png"))
        ' an existing cover is kept, not replaced by a download.
        Assert.Equal("mine", File.ReadAllText(dir & "/flat/RZZE01.png"))
        Assert.False(File.Exists(dir & "/flat/RNNE01.png"))
        Assert.EndsWith("Download Flat Cover=Success", Logged("RXXE01"))
        Assert.EndsWith("Download Flat Cover=Not Found", Logged("RNNE01"))
        Assert.EndsWith("Download Flat Cover=Already Exists", Logged("RZZE01"))

        ' a download that cannot be saved (its folder is gone) is not logged as a success
        Serve("cover3D", "US", "RXXE01")
        Directory.Delete(dir & "/3d")
        ' row 0 of lv1 is RXXE01, the first game added.
        Main.lv1.Items(0).Selected = True
        Main.DownloadSelectedMissing3dCoversToolStripMenuItem.PerformClick()
        Assert.True(WaitFor(Function() Main.lv2.Items.Count = 0, 60), "queue done")
        ' the last log entry is checked, as RXXE01's flat download was logged first.
        Assert.StartsWith("Download 3d Cover=Error - ", Logged("RXXE01").Split(";"c).Last())
    End Sub

    Private Shared Sub SelectedAllKinds(ByVal dir As String)
        For Each kind As String In {"cover", "cover3D", "disccustom", "coverfull", "coverfullHQ"}
            ' every kind is served for RYYP01 under EN, and none for RXXE01.
            Serve(kind, "EN", "RYYP01")
        Next
        DialogSteps.Game(Main.lv1, "RXXE01", "Game One")
        DialogSteps.Game(Main.lv1, "RYYP01", "Game Two")
        ' only RYYP01 is selected, so RXXE01 queues nothing.
        Main.lv1.Items(1).Selected = True
        ' these two menus are clicked before the downloads are asked for; WithCoverFolders puts
        ' myset_disc_download and myset_full_download back afterwards.
        Main.DownloadNormalCustomToolStripMenuItem1.PerformClick()
        Main.DownloadHighQualityToolStripMenuItem.PerformClick()
        Main.DownloadSelectedMissingCoversToolStripMenuItem.PerformClick()
        Main.DownloadSelectedMissingDiscCoversToolStripMenuItem.PerformClick()
        ' four rows, all RYYP01, although two menus ask for disc covers.
        Assert.Equal(4, Main.lv2.Items.Cast(Of ListViewItem).Where(Function(i) i.Text = "RYYP01").Count())
        Assert.Equal(4, Main.lv2.Items.Count)
        Assert.True(WaitFor(Function() Main.lv2.Items.Count = 0, 60), "queue done")
        Main.DownloadNormalQualityToolStripMenuItem.PerformClick()
        Assert.Equal("cover RYYP01", File.ReadAllText(dir & "/flat/RYYP01.png"))
        Assert.Equal("cover3D RYYP01", File.ReadAllText(dir & "/3d/RYYP01.png"))
        Assert.Equal("disccustom RYYP01", File.ReadAllText(dir & "/disc/RYYP01.png"))
        ' the full folder holds the coverfullHQ file, not coverfull.
        Assert.Equal("coverfullHQ RYYP01", File.ReadAllText(dir & "/full/RYYP01.png"))
        Assert.EndsWith("Download Full Cover=Success", Logged("RYYP01"))
    End Sub

    Private Shared Sub Report(ByVal dir As String)
        File.WriteAllText(dir & "/flat/RXXE01.png", "x")
        File.WriteAllText(dir & "/disc/RYYP01.png", "x")
        DialogSteps.Game(Main.lv1, "RXXE01", "Game One")
        DialogSteps.Game(Main.lv1, "RYYP01", "Game Two")
        ' RXXE01 is listed twice but reported once.
        DialogSteps.Game(Main.lv1, "RXXE01", "Game One")
        Main.ShowMissingCoversReportToolStripMenuItem.PerformClick()
        Assert.Equal(4, Main.MyTabControl1.SelectedIndex)
        ' columns are ID, title, flat, 3D, disc and full; a found cover leaves its cell empty and
        ' a missing one shows XXXX.
        Assert.Equal({"RXXE01|Game One||XXXX|XXXX|XXXX", "RYYP01|Game Two|XXXX|XXXX||XXXX"}, Main.lv5.Items.Cast(Of ListViewItem).Select(AddressOf DialogSteps.Row))
        ' the last log row records the report under the ID 000000.
        Assert.StartsWith("000000|Missing Covers|Generate Report|Success|", DialogSteps.Row(Main.lv4.Items(Main.lv4.Items.Count - 1)))
        Main.MyTabControl1.SelectedIndex = 0
        ' the report tab goes away once another tab is chosen: four tabs are left where the report
        ' was at index 4.
        Assert.Equal(4, Main.MyTabControl1.TabCount)
        Main.lv1.Items(1).Selected = True
        ' OnModal gives the save dialog the file name and presses OK.
        DialogSteps.OnModal(DialogSteps.FileAs(dir & "/report.csv"), DialogSteps.Press("OK"))
        Main.SelectedMissingCoversToCsvToolStripMenuItem.PerformClick()
        ' a header, then only the selected game, every field in double quotes, the empty one too.
        Assert.Equal({"ID,Title,Flat,3D,Disc,Full", """RYYP01"",""Game Two"",""XXXX"",""XXXX"","""",""XXXX"""}, File.ReadAllLines(dir & "/report.csv"))
    End Sub

    ''' <summary>Puts a file on the wiitdb.com stand-in, as wiitdb/artwork/kind/region/ID.png.</summary>
    Private Shared Sub Serve(ByVal kind As String, ByVal region As String, ByVal id As String)
        ' the file's text is "kind ID", so a test reading a cover back sees which kind was saved,
        ' e.g. "cover3D RYYP01".
        Dim f As String = Path.Combine(Environment.GetEnvironmentVariable("WIITDB_ROOT"), "wiitdb", "artwork", kind, region, id & ".png")
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        File.WriteAllText(f, kind & " " & id)
    End Sub

    ''' <summary>Runs body with the four cover folders in a temp folder, then puts the settings back.</summary>
    Private Shared Sub WithCoverFolders(ByVal body As Action(Of String))
        DialogSteps.Shown()
        ' the six settings are kept here, written back in the Finally and saved with
        ' Save_Settings.
        Dim saved() As Object = {myset_flat_location, myset_3d_location, myset_disc_location, myset_full_location, myset_disc_download, myset_full_download}
        Dim dir As String = DialogSteps.Temp()
        For Each k As String In {"flat", "3d", "disc", "full"}
            Directory.CreateDirectory(Path.Combine(dir, k))
        Next
        ' each location ends in "/", matching paths the tests build such as dir &
        ' "/flat/RXXE01.png".
        myset_flat_location = dir & "/flat/" : myset_3d_location = dir & "/3d/" : myset_disc_location = dir & "/disc/" : myset_full_location = dir & "/full/"
        Try
            body(dir)
        Finally
            myset_flat_location = saved(0) : myset_3d_location = saved(1) : myset_disc_location = saved(2) : myset_full_location = saved(3)
            myset_disc_download = saved(4) : myset_full_download = saved(5)
            Save_Settings()
            Main.lv1.Items.Clear()
            Main.MyTabControl1.SelectedIndex = 0
        End Try
    End Sub

    Private Shared Function Logged(ByVal id As String) As String
        ' one "action=result" string per lv4 row whose first column is the ID, joined by ";", e.g.
        ' "Download Flat Cover=Success".
        Return String.Join(";", Main.lv4.Items.Cast(Of ListViewItem).Where(Function(i) i.Text = id).Select(Function(i) i.SubItems(2).Text & "=" & i.SubItems(3).Text))
    End Function

End Class
