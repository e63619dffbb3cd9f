Imports Wii_Game_Manager

''' <summary>J11, J12: .iso games copied, moved, deleted and made into .wbfs files through the queue.</summary>
Public Class J11_IsoFileJobsTests

    <Fact>
    Public Sub Iso_games_copy_move_with_and_without_game_folders_and_delete()
        Ui.Run(Sub()
                   TbData.ShowMain()
                   Dim src As String = TbData.NewDir(), cp1 As String = TbData.NewDir(), cp2 As String = TbData.NewDir(), mv As String = TbData.NewDir()
                   TbData.MakeIso(src, "TBAE01", "Alpha")
                   TbData.MakeIso(src, "TBBE01", "Beta")
                   TbData.Load(".iso", Main.lv1, 0, src)
                   TbData.Pick(Main.lv1)
                   TbData.Click(Main.CopyToToolStripMenuItem, cp1)
                   TbData.Click(Main.CopyToWithSubdirectoriesToolStripMenuItem, cp2)
                   TbData.Pick(Main.lv1, "TBAE01")
                   TbData.Click(Main.MoveToCreateSubdirectoriesToolStripMenuItem1, mv)
                   TbData.Pick(Main.lv1, "TBBE01")
                   TbData.Click(Main.MoveToToolStripMenuItem, mv)
                   Assert.True(TbData.RunQueue())
                   Assert.Equal("TBAE01.iso|TBBE01.iso", TbData.Files(cp1))
                   Assert.Equal("TBAE01_Alpha/TBAE01.iso|TBBE01_Beta/TBBE01.iso", TbData.Files(cp2))
                   Assert.Equal("TBAE01_Alpha/TBAE01.iso|TBBE01.iso", TbData.Files(mv))
                   Assert.Equal("", TbData.Files(src))
                   Assert.Equal(0, Main.lv1.Items.Count)

                   TbData.Load(".iso", Main.lv1, 0, cp1)
                   TbData.Pick(Main.lv1)
                   Dim n As Integer = Ui.Seen.Count
                   TbData.Click(Main.DeleteToolStripMenuItem, Nothing, "Yes to all")
                   Assert.Equal(1, TbData.Asked(n))
                   Assert.True(TbData.RunQueue())
                   Assert.Equal("", TbData.Files(cp1))
                   Assert.Equal(0, Main.lv1.Items.Count)
                   TbData.CleanUp()
               End Sub)
    End Sub

    <Fact>
    Public Sub Iso_to_wbfs_in_the_folder_and_in_game_folders_lists_again_and_overwrites()
        Ui.Run(Sub()
                   TbData.ShowMain()
                   Dim src As String = TbData.NewDir(), out1 As String = TbData.NewDir(), out2 As String = TbData.NewDir()
                   TbData.MakeIso(src, "TBAE01", "Alpha")
                   TbData.Load(".iso", Main.lv1, 0, src)
                   TbData.Pick(Main.lv1)
                   TbData.Click(Main.NoSplitToolStripMenuItem, out1)
                   TbData.Click(Main.NoSplitToolStripMenuItem1, out2)
                   Assert.True(TbData.RunQueue())
                   Assert.Equal("TBAE01.wbfs|TBAE01_Alpha.txt", TbData.Files(out1))
                   Assert.Equal("TBAE01_Alpha/TBAE01.wbfs|TBAE01_Alpha/TBAE01_Alpha.txt", TbData.Files(out2))
                   TbData.Load(".wbfs", Main.lv6, 1, out1)
                   Assert.Equal("TBAE01 Alpha ", Main.lv6.Items(0).Text & " " & Main.lv6.Items(0).SubItems(1).Text)

                   ' after "Yes" the old game files (here a stray part) go before the new .wbfs is made
                   File.WriteAllText(Path.Combine(out1, "TBAE01.wbf1"), "old")
                   Main.MyTabControl1.SelectedIndex = 0
                   TbData.Click(Main.NoSplitToolStripMenuItem, out1, "Yes")
                   Assert.True(TbData.RunQueue())
                   Assert.Equal("TBAE01.wbfs|TBAE01_Alpha.txt", TbData.Files(out1))
                   TbData.CleanUp()
               End Sub)
    End Sub

End Class
