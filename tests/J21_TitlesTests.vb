''' <summary>
''' Drives the titles features of the main window through its menus and checks the files left in the
''' program folder and the rows of lv3. Each body runs inside Keeping, which calls
''' DialogSteps.Shown, copies the named program-folder files, and afterwards writes them back or
''' deletes them and reloads the titles. Files written under the WIITDB_ROOT folder hold the content
''' each download is expected to deliver, as the asserts compare against them. A download counts as
''' finished once lv2 is empty.
''' </summary>
Public Class J21_TitlesTests

    <Fact>
    Public Sub Download_titles_in_the_chosen_language()
        Ui.Run(Sub() Keeping({"titles.txt", "custom_titles.txt"}, AddressOf TitlesDownload))
    End Sub

    <Fact>
    Public Sub Custom_titles_listed_added_changed_deleted_and_saved()
        Ui.Run(Sub() Keeping({"titles.txt", "custom_titles.txt"}, AddressOf CustomTitles))
    End Sub

    <Fact>
    Public Sub Download_wiitdb_zip_and_unpack_it()
        Ui.Run(Sub() Keeping({"wiitdb.xml"}, AddressOf Wiitdb))
    End Sub

    Private Shared Sub TitlesDownload()
        ' Without custom_titles.txt, Titles() can only show entries from the downloaded file, so
        ' the single expected entry at 226 holds.
        File.Delete(Path.Combine(AppDir, "custom_titles.txt"))
        Dim root As String = Environment.GetEnvironmentVariable("WIITDB_ROOT")
        ' The two files differ only in RXXE01's title, so the result tells which language was
        ' fetched: French gives "Jeu Un", English "Game One".
        File.WriteAllText(Path.Combine(root, "titles.txt"), "TITLES = wiitdb" & vbLf & "RXXE01 = Game One" & vbLf)
        File.WriteAllText(Path.Combine(root, "titles_FR.txt"), "TITLES = wiitdb" & vbLf & "RXXE01 = Jeu Un" & vbLf)
        Main.FrenchToolStripMenuItem1.PerformClick()
        ' Choosing French must also clear the English check mark.
        Assert.True(Main.FrenchToolStripMenuItem1.Checked And Not Main.EnglishToolStripMenuItem1.Checked)
        ' Queued before the click, because the click does not return while the download's dialog
        ' is open.
        DialogSteps.OnModal(DialogSteps.Press("Yes"))
        Main.DownloadUpdatedTitlestxtToolStripMenuItem.PerformClick()
        Assert.True(WaitFor(Function() Main.lv2.Items.Count = 0, 30), "queue done")
        ' Switching back after the download leaves the fetched file French, as 225 asserts, and
        ' puts the language back for later tests.
        Main.EnglishToolStripMenuItem1.PerformClick()
        ' Index 1 is the first title line after the "TITLES = wiitdb" header.
        Assert.Equal("RXXE01 = Jeu Un", File.ReadAllLines(Path.Combine(AppDir, "titles.txt"))(1))
        Assert.Equal("RXXE01=Jeu Un", Titles())
        ' The last lv4 row is the newest log entry; Row joins its cells with "|", so only the time
        ' at the end is left unchecked.
        Assert.StartsWith("000000|Titles.txt|Update|Complete|", DialogSteps.Row(Main.lv4.Items(Main.lv4.Items.Count - 1)))
    End Sub

    Private Shared Sub CustomTitles()
        File.Delete(Path.Combine(AppDir, "titles.txt"))
        ' The dialog must skip the header and the line without "=", leaving only "RAAE01=Old
        ' Title" as 254 expects.
        File.WriteAllText(Path.Combine(AppDir, "custom_titles.txt"), "TITLES = custom" & vbCrLf & "no separator" & vbCrLf & "RAAE01 = Old Title" & vbCrLf)
        Dim listed As String = Nothing
        DialogSteps.OnModal(Sub(f)
                         Dim ct As Wii_Game_Manager.Custom_Titles = f
                         listed = String.Join(";", ct.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text.Trim()))
                         ' A lower-case new ID, a new title for an existing ID and one entry to
                         ' delete; 255 expects "RBBE01" upper-cased and RAAE01 changed in place,
                         ' not added twice.
                         For Each t() As String In {({"rbbe01", "New Game"}), ({"RAAE01", "Changed"}), ({"RCCE01", "Gone"})}
                             ct.TextBox1.Text = t(0)
                             ct.TextBox2.Text = t(1)
                             ct.Button1.PerformClick()
                         Next
                         ' Rows are then RAAE01, RBBE01, RCCE01, so index 2 deletes "Gone".
                         ct.ListView1.Items(2).Selected = True
                         ct.DeleteThisValueToolStripMenuItem.PerformClick()
                         ct.Button3.PerformClick()
                     End Sub)
        ' started from another folder (as by a shortcut), the dialog still lists the program's file
        Dim cwd As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = DialogSteps.Temp()
        Try
            Main.EdToolStripMenuItem.PerformClick()
        Finally
            ' In Finally, so the working folder is restored even if the click throws.
            Environment.CurrentDirectory = cwd
        End Try
        Assert.Equal("RAAE01=Old Title", listed)
        Assert.Equal({"RAAE01 = Changed", "RBBE01 = New Game"}, File.ReadAllLines(Path.Combine(AppDir, "custom_titles.txt")).Select(Function(l) l.Trim()))
        Assert.Equal("RAAE01=Changed;RBBE01=New Game", Titles())
        Assert.True(Main.Timer1.Enabled)
    End Sub

    Private Shared Sub Wiitdb()
        Dim dir As String = DialogSteps.Temp(), zip As String = Path.Combine(Environment.GetEnvironmentVariable("WIITDB_ROOT"), "wiitdb.zip")
        File.WriteAllText(Path.Combine(dir, "wiitdb.xml"), "<datafile><game><id>RXXE01</id></game></datafile>")
        File.Delete(zip)
        ' The zip is deleted first because CreateFromDirectory throws if the target file already
        ' exists.
        IO.Compression.ZipFile.CreateFromDirectory(dir, zip)
        ' With the old copy gone, 268 can only pass if the download unpacked a new one.
        File.Delete(Path.Combine(AppDir, "wiitdb.xml"))
        Main.DownloadUpdatedWiitdbxmlToolStripMenuItem.PerformClick()
        Assert.True(WaitFor(Function() Main.lv2.Items.Count = 0, 30), "queue done")
        Assert.Equal(File.ReadAllText(Path.Combine(dir, "wiitdb.xml")), File.ReadAllText(Path.Combine(AppDir, "wiitdb.xml")))
        Assert.False(File.Exists(Path.Combine(AppDir, "wiitdb.zip")))
    End Sub

    ''' <summary>Runs body, then puts back the program-folder files it may change.</summary>
    Private Shared Sub Keeping(ByVal files() As String, ByVal body As Action)
        DialogSteps.Shown()
        Dim saved As New Dictionary(Of String, Byte())
        ' Only files that exist are copied; a missing file is deleted afterwards, including one
        ' the body created.
        For Each f As String In files.Where(Function(x) File.Exists(Path.Combine(AppDir, x)))
            saved(f) = File.ReadAllBytes(Path.Combine(AppDir, f))
        Next
        Try
            body()
        Finally
            For Each f As String In files
                If saved.ContainsKey(f) Then File.WriteAllBytes(Path.Combine(AppDir, f), saved(f)) Else File.Delete(Path.Combine(AppDir, f))
            Next
            ' Reloads the titles from the restored files so lv3 drops the test's entries.
            Wii_Game_Manager.Refresh_Titles()
        End Try
    End Sub

    ''' <summary>
    ''' E.g. rows RAAE01/" Changed" and RBBE01/"New Game" give "RAAE01=Changed;RBBE01=New Game".
    ''' </summary>
    Private Shared Function Titles() As String
        Return String.Join(";", Main.lv3.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text.Trim()))
    End Function

End Class
