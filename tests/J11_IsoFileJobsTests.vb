Imports Wii_Game_Manager

''' <summary>J11, J12: .iso games copied, moved, deleted and made into .wbfs files through the queue.</summary>
Public Class J11_IsoFileJobsTests

    ''' <summary>
    ''' the copies are queued ahead of the moves and nothing touches the disk before RunQueue, so
    ''' both copies still find both games in src before the moves empty it.
    ''' </summary>
    <Fact>
    Public Sub Iso_games_copy_move_with_and_without_game_folders_and_delete()
        Ui.Run(Sub()
                   QueueJobSteps.ShowMain()
                   Dim src As String = QueueJobSteps.NewDir(), cp1 As String = QueueJobSteps.NewDir(), cp2 As String = QueueJobSteps.NewDir(), mv As String = QueueJobSteps.NewDir()
                   QueueJobSteps.MakeIso(src, "TBAE01", "Alpha")
                   QueueJobSteps.MakeIso(src, "TBBE01", "Beta")
                   QueueJobSteps.Load(".iso", Main.lv1, 0, src)
                   ' with no ID, Pick selects every row, here both games.
                   QueueJobSteps.Pick(Main.lv1)
                   QueueJobSteps.Click(Main.CopyToToolStripMenuItem, cp1)
                   QueueJobSteps.Click(Main.CopyToWithSubdirectoriesToolStripMenuItem, cp2)
                   ' with an ID only that row stays picked, so each move menu gets one game:
                   ' TBAE01 into a game folder, TBBE01 loose.
                   QueueJobSteps.Pick(Main.lv1, "TBAE01")
                   QueueJobSteps.Click(Main.MoveToCreateSubdirectoriesToolStripMenuItem1, mv)
                   QueueJobSteps.Pick(Main.lv1, "TBBE01")
                   QueueJobSteps.Click(Main.MoveToToolStripMenuItem, mv)
                   Assert.True(QueueJobSteps.RunQueue())
                   ' Files lists the folder's files relative to it, joined by "|", with "/" below
                   ' a game folder; an empty folder gives "".
                   Assert.Equal("TBAE01.iso|TBBE01.iso", QueueJobSteps.Files(cp1))
                   ' the subdirectory copy puts each game in a folder named ID_title, e.g.
                   ' TBAE01_Alpha, and keeps the file name TBAE01.iso.
                   Assert.Equal("TBAE01_Alpha/TBAE01.iso|TBBE01_Beta/TBBE01.iso", QueueJobSteps.Files(cp2))
                   Assert.Equal("TBAE01_Alpha/TBAE01.iso|TBBE01.iso", QueueJobSteps.Files(mv))
                   Assert.Equal("", QueueJobSteps.Files(src))
                   ' moved rows leave List A, and here every row was moved.
                   Assert.Equal(0, Main.lv1.Items.Count)

                   QueueJobSteps.Load(".iso", Main.lv1, 0, cp1)
                   QueueJobSteps.Pick(Main.lv1)
                   ' n marks how many dialogs were seen so far; Asked(n) counts the questions
                   ' after it, so 1 means the one "Yes to all" covered both games.
                   Dim n As Integer = Ui.Seen.Count
                   ' Nothing, because a delete has no target folder.
                   QueueJobSteps.Click(Main.DeleteToolStripMenuItem, Nothing, "Yes to all")
                   Assert.Equal(1, QueueJobSteps.Asked(n))
                   Assert.True(QueueJobSteps.RunQueue())
                   Assert.Equal("", QueueJobSteps.Files(cp1))
                   Assert.Equal(0, Main.lv1.Items.Count)
                   QueueJobSteps.CleanUp()
               End Sub)
    End Sub

    <Fact>
    Public Sub Iso_to_wbfs_in_the_folder_and_in_game_folders_lists_again_and_overwrites()
        Ui.Run(Sub()
                   QueueJobSteps.ShowMain()
                   Dim src As String = QueueJobSteps.NewDir(), out1 As String = QueueJobSteps.NewDir(), out2 As String = QueueJobSteps.NewDir()
                   QueueJobSteps.MakeIso(src, "TBAE01", "Alpha")
                   QueueJobSteps.Load(".iso", Main.lv1, 0, src)
                   QueueJobSteps.Pick(Main.lv1)
                   ' the same pick is queued twice: loose into out1 and in a game folder into
                   ' out2.
                   QueueJobSteps.Click(Main.NoSplitToolStripMenuItem, out1)
                   QueueJobSteps.Click(Main.NoSplitToolStripMenuItem1, out2)
                   Assert.True(QueueJobSteps.RunQueue())
                   ' each .wbfs gets a text file named ID_title.txt next to it.
                   Assert.Equal("TBAE01.wbfs|TBAE01_Alpha.txt", QueueJobSteps.Files(out1))
                   Assert.Equal("TBAE01_Alpha/TBAE01.wbfs|TBAE01_Alpha/TBAE01_Alpha.txt", QueueJobSteps.Files(out2))
                   QueueJobSteps.Load(".wbfs", Main.lv6, 1, out1)
                   ' the title cell reads "Alpha " with a trailing space, so the joined text ends
                   ' in a space.
                   Assert.Equal("TBAE01 Alpha ", Main.lv6.Items(0).Text & " " & Main.lv6.Items(0).SubItems(1).Text)

                   ' after "Yes" the old game files (here a stray part) go before the new .wbfs is made
                   File.WriteAllText(Path.Combine(out1, "TBAE01.wbf1"), "old")
                   ' back on the first tab for the List A menu; the game picked in lv1 is still
                   ' picked.
                   Main.MyTabControl1.SelectedIndex = 0
                   ' "Yes" answers the question about the game files already in out1.
                   QueueJobSteps.Click(Main.NoSplitToolStripMenuItem, out1, "Yes")
                   Assert.True(QueueJobSteps.RunQueue())
                   ' TBAE01.wbf1 is gone and the listing matches the first run.
                   Assert.Equal("TBAE01.wbfs|TBAE01_Alpha.txt", QueueJobSteps.Files(out1))
                   QueueJobSteps.CleanUp()
               End Sub)
    End Sub

End Class
