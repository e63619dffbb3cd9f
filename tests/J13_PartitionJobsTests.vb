Imports Wii_Game_Manager

''' <summary>
''' J13, J14: games added to, extracted from, deleted from and moved between WBFS partitions (stand-in
''' partition folders, chosen in select_drive through QueueJobSteps.ChooseDrive), and how the tool's
''' ls and iso_info output reaches the lists and the status bar.
''' </summary>
Public Class J13_PartitionJobsTests

    ''' <summary>
    ''' the .wbfs game goes to List A and the .iso game to List B, so each add menu is tried from
    ''' its own list.
    ''' </summary>
    <Fact>
    Public Sub Iso_and_wbfs_games_are_added_to_the_chosen_partition()
        Ui.Run(Sub()
                   QueueJobSteps.ShowMain()
                   Dim isos As String = QueueJobSteps.NewDir(), wbfs As String = QueueJobSteps.NewDir(), part As String = QueueJobSteps.NewDir()
                   ' Tool runs the partition tool with part as its first argument and returns its
                   ' output; init -f gives an empty partition to add to and to run ls on.
                   QueueJobSteps.Tool(part & " init -f")
                   QueueJobSteps.MakeIso(isos, "TBAE01", "Alpha")
                   QueueJobSteps.MakeWbfs(wbfs, "TBBE01", "Beta")
                   QueueJobSteps.Load(".wbfs", Main.lv1, 0, wbfs)
                   QueueJobSteps.Load(".iso", Main.lv6, 1, isos)
                   QueueJobSteps.Pick(Main.lv1)
                   ' Pick with no ID selects every row of the list.
                   QueueJobSteps.Pick(Main.lv6)

                   ' no WBFS drive found: a message, nothing queued
                   Ui.Answer("OK")
                   ' no ChooseDrive has been set up yet, so the drive search comes back empty.
                   Main.AddFilesToWBFSPartitionToolStripMenuItem.PerformClick()
                   Assert.Contains(language.langConst07, Ui.Seen.Last())
                   ' lv2 is the queue, so an empty lv2 means no job was added.
                   Assert.Equal(0, Main.lv2.Items.Count)

                   ' the .iso menu on List B queues List B's selection, not List A's
                   QueueJobSteps.ChooseDrive(part)
                   Ui.Answer("OK")
                   Main.AddFilesToWBFSPartitionToolStripMenuItem1.PerformClick()
                   ' row 0 of the queue is TBAE01, the game picked in lv6; lv1's TBBE01 is not
                   ' queued by this menu.
                   Assert.Equal("TBAE01", Main.lv2.Items(0).Text)
                   ' back on tab 0 so the List A menu works on lv1.
                   Main.MyTabControl1.SelectedIndex = 0
                   QueueJobSteps.ChooseDrive(part)
                   Ui.Answer("OK")
                   Main.AddFilesToWBFSPartitionToolStripMenuItem.PerformClick()
                   ' the chosen folder is kept in wbfsDrive after the click.
                   Assert.Equal(part, Main.wbfsDrive)
                   Assert.True(QueueJobSteps.RunQueue())
                   ' ls prints one "ID : title " line per game, so both games from the one queue
                   ' run must be there.
                   Dim ls As String = QueueJobSteps.Tool(part & " ls")
                   Assert.Contains("TBAE01 : Alpha ", ls)
                   Assert.Contains("TBBE01 : Beta ", ls)
                   QueueJobSteps.CleanUp()
               End Sub)
    End Sub

    <Fact>
    Public Sub Partition_game_extracted_to_iso_and_wbfs_transferred_and_deleted()
        Ui.Run(Sub()
                   QueueJobSteps.ShowMain()
                   Dim isos As String = QueueJobSteps.NewDir(), part As String = QueueJobSteps.NewDir(), part2 As String = QueueJobSteps.NewDir(), out As String = QueueJobSteps.NewDir()
                   ' two partitions: part holds the games, part2 is the transfer target.
                   QueueJobSteps.Tool(part & " init -f")
                   QueueJobSteps.Tool(part2 & " init -f")
                   ' MakeIso returns the path of the new .iso, which add_iso takes as its
                   ' argument.
                   QueueJobSteps.Tool(part & " add_iso " & QueueJobSteps.MakeIso(isos, "TBAE01", "Alpha"))
                   QueueJobSteps.Tool(part & " add_iso " & QueueJobSteps.MakeIso(isos, "TBBE01", "Beta"))
                   QueueJobSteps.ChooseDrive(part)
                   Ui.Answer("OK")
                   Main.MyTabControl1.SelectedIndex = 0
                   ' on tab 0 this menu lists part's games in lv1.
                   Main.WBFSPartitionToolStripMenuItem.PerformClick()
                   QueueJobSteps.Pick(Main.lv1, "TBAE01")
                   ' four extraction jobs for TBAE01 into out; together they give the six files
                   ' checked after the run: one .iso and one .wbfs loose, one of each in
                   ' TBAE01_Alpha, and an ID_title .txt with each .wbfs.
                   QueueJobSteps.Click(Main.NoSubdirectoriesToolStripMenuItem, out)
                   QueueJobSteps.Click(Main.GameidgametitleisoToolStripMenuItem, out)
                   QueueJobSteps.Click(Main.NoSplitToolStripMenuItem3, out)
                   QueueJobSteps.Click(Main.Gb32kSplitToolStripMenuItem4, out)

                   ' the transfer takes List B's selection (TBAE01) while List A's is TBBE01
                   QueueJobSteps.ChooseDrive(part)
                   Ui.Answer("OK")
                   Main.MyTabControl1.SelectedIndex = 1
                   ' with tab 1 the same partition is listed in lv6.
                   Main.OpenWBFSPartitionListBToolStripMenuItem.PerformClick()
                   QueueJobSteps.Pick(Main.lv6, "TBAE01")
                   ' the two lists now pick different games, so the result shows which list the
                   ' transfer took.
                   QueueJobSteps.Pick(Main.lv1, "TBBE01")
                   ' a transfer to the game's own partition is refused
                   QueueJobSteps.ChooseDrive(part)
                   ' two dialogs are answered with OK, and the last one seen carries langConst11.
                   Ui.Answer("OK", "OK")
                   Main.TransferToAnotherWBFSPartitionToolStripMenuItem.PerformClick()
                   Assert.Contains(language.langConst11, Ui.Seen.Last())
                   ' with part2 chosen the transfer is queued.
                   QueueJobSteps.ChooseDrive(part2)
                   Ui.Answer("OK")
                   Main.TransferToAnotherWBFSPartitionToolStripMenuItem.PerformClick()
                   Main.MyTabControl1.SelectedIndex = 0
                   QueueJobSteps.Pick(Main.lv1, "TBAE01")
                   ' the delete is queued after the transfer, so TBAE01 has reached part2 before
                   ' it leaves part.
                   QueueJobSteps.Click(Main.DeleteToolStripMenuItem2, Nothing, "Yes")
                   Assert.True(QueueJobSteps.RunQueue())

                   Assert.Equal("TBAE01.iso|TBAE01.wbfs|TBAE01_Alpha.txt|TBAE01_Alpha/TBAE01.wbfs|TBAE01_Alpha/TBAE01_Alpha.iso|TBAE01_Alpha/TBAE01_Alpha.txt", QueueJobSteps.Files(out))
                   ' Check_Magic with "iso" must accept the extracted file as an .iso, not just a
                   ' file of that name.
                   Assert.True(Check_Magic(Path.Combine(out, "TBAE01.iso"), Nothing, "iso"))
                   Dim ls2 As String = QueueJobSteps.Tool(part2 & " ls")
                   Assert.Contains("TBAE01 : Alpha", ls2)
                   ' only the List B pick went to part2.
                   Assert.DoesNotContain("TBBE01", ls2)
                   Dim ls As String = QueueJobSteps.Tool(part & " ls")
                   Assert.DoesNotContain("TBAE01", ls)
                   Assert.Contains("TBBE01", ls)
                   ' lv1 loses the deleted game's row and keeps TBBE01.
                   Assert.Equal("TBBE01", String.Join("|", Main.lv1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)))
                   QueueJobSteps.CleanUp()
               End Sub)
    End Sub

    <Fact>
    Public Sub Sizes_from_iso_info_and_ls_reach_the_lists_and_the_status_bar()
        Ui.Run(Sub()
                   QueueJobSteps.ShowMain()
                   Dim isos As String = QueueJobSteps.NewDir(), part As String = QueueJobSteps.NewDir()
                   ' 64 MB with 16 MB of data: size 0.06 GB, scrubbed 0.02 GB
                   Dim iso As String = QueueJobSteps.MakeDisc(Path.Combine(isos, "TBAE01.iso"), 0, "TBAE01", "Scrub Test", &H4000000)
                   ' the ones go from &H100000 (1 MiB) on, so a 16 MiB block counts as data; 16 /
                   ' 1024 = 0.015625, shown as 0.02 GB.
                   Using fs As New FileStream(iso, FileMode.Open)
                       fs.Position = &H100000
                       fs.Write(Enumerable.Repeat(CByte(1), &H1000000).ToArray(), 0, &H1000000)
                   End Using
                   QueueJobSteps.Load(".iso", Main.lv1, 0, isos)
                   ' SubItems(2) is the size and SubItems(3) the scrubbed size.
                   Assert.Equal("0.06 GB|0.02 GB", Main.lv1.Items(0).SubItems(2).Text & "|" & Main.lv1.Items(0).SubItems(3).Text)

                   QueueJobSteps.Tool(part & " init -f")
                   QueueJobSteps.Tool(part & " add_iso " & iso)
                   QueueJobSteps.ChooseDrive(part)
                   Ui.Answer("OK")
                   Main.MyTabControl1.SelectedIndex = 1
                   Main.OpenWBFSPartitionListBToolStripMenuItem.PerformClick()
                   Dim row As ListViewItem = Main.lv6.Items(0)
                   ' columns 0, 1, 2, 4 and 6 are the ID, the title with its trailing space, the
                   ' size, the WBFS format and the partition folder.
                   Assert.Equal("TBAE01|Scrub Test |0.06 GB|WBFS|" & part, String.Join("|", {row.Text, row.SubItems(1).Text, row.SubItems(2).Text, row.SubItems(4).Text, row.SubItems(6).Text}))
                   ' Label6 holds the game count; Label15 the used space, with no space before GB.
                   Assert.Equal("1", Main.ToolStripStatusLabel6.Text)
                   Assert.Equal("0.06GB", Main.ToolStripStatusLabel15.Text)
                   ' total = used + free (the free space of the disk the folder is on)
                   Dim total As Double = Val(Main.ToolStripStatusLabel13.Text), free As Double = Val(Main.ToolStripStatusLabel17.Text)
                   ' each label is rounded to two decimals, off by up to 0.005, so three rounded
                   ' values can differ by up to 0.015.
                   Assert.True(free > 0 And Math.Abs(total - 0.06 - free) < 0.015, Main.ToolStripStatusLabel13.Text & " " & Main.ToolStripStatusLabel17.Text)
                   Main.Timer1.Start()
                   QueueJobSteps.CleanUp()
               End Sub)
    End Sub

End Class
