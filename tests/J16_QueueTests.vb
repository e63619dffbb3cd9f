Imports System.Reflection
Imports Wii_Game_Manager

''' <summary>J16: the queue's progress, ETA and cancel menu; Get_Copy_Options by the copy menus.</summary>
Public Class J16_QueueTests

    ''' <summary>
    ''' selects only the given row, then calls the Protected OnMouseClick through reflection with
    ''' the right button at (5,5), so lv2 reacts as to a real right click; a ListView has no public
    ''' way to raise MouseClick.
    ''' </summary>
    Private Shared Sub RightClick(ByVal row As Integer)
        Main.lv2.SelectedItems.Clear()
        Main.lv2.Items(row).Selected = True
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.lv2, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
    End Sub

    <Fact>
    Public Sub Running_job_shows_progress_and_eta_and_cancel_all_keeps_it()
        Ui.Run(Sub()
                   QueueJobSteps.ShowMain()
                   Dim src As String = QueueJobSteps.NewDir(), out As String = QueueJobSteps.NewDir()
                   For Each id As String In {"TBAE01", "TBBE01", "TBCE01"}
                       QueueJobSteps.MakeIso(src, id, "Game " & id)
                   Next
                   QueueJobSteps.Load(".iso", Main.lv1, 0, src)
                   QueueJobSteps.Pick(Main.lv1)
                   QueueJobSteps.Click(Main.NoSplitToolStripMenuItem, out)
                   ' one queue row per picked game.
                   Assert.Equal(3, Main.lv2.Items.Count)
                   Dim shown As New List(Of String)
                   Dim menu As Boolean
                   ' runs on every change of the status label during the run; while all three rows
                   ' are queued it right-clicks row 1, records whether cmsProc opened and cancels
                   ' all, after which the row count is below 3 and it only records.
                   Dim h As EventHandler = Sub()
                                               ' each entry is the label text, a space, then the
                                               ' progress bar value.
                                               shown.Add(Main.ToolStripStatusLabel10.Text & " " & Main.tspb1.Value)
                                               If Main.lv2.Items.Count = 3 Then
                                                   RightClick(1)
                                                   menu = Main.cmsProc.Visible
                                                   Main.cmsProc.Close()
                                                   Main.CancelAllToolStripMenuItem.PerformClick()
                                               End If
                                           End Sub
                   ' cleared before the handler is added, so the first status text of the run is a
                   ' change and the final wait can see it emptied again.
                   Main.ToolStripStatusLabel10.Text = Nothing
                   AddHandler Main.ToolStripStatusLabel10.TextChanged, h
                   Assert.True(QueueJobSteps.RunQueue())
                   RemoveHandler Main.ToolStripStatusLabel10.TextChanged, h
                   Assert.True(menu)
                   ' only TBAE01, the running job, was made; Cancel All dropped the two waiting
                   ' rows.
                   Assert.Equal("TBAE01.wbfs|TBAE01_Game TBAE01.txt", QueueJobSteps.Files(out))
                   ' the ETA from the tool's progress lines, with the bar moved
                   Assert.Contains(shown, Function(s) s.StartsWith("ETA: ") And CInt(s.Split(" "c)(2)) > 0)
                   ' the label is emptied once the queue is over.
                   Assert.True(WaitFor(Function() Main.ToolStripStatusLabel10.Text = "", 5))
                   QueueJobSteps.CleanUp()
               End Sub)
    End Sub

    <Fact>
    Public Sub Cancel_menu_is_not_offered_on_row_zero_and_keeps_a_running_row()
        Ui.Run(Sub()
                   QueueJobSteps.ShowMain()
                   Dim src As String = QueueJobSteps.NewDir()
                   For Each id As String In {"TBAE01", "TBBE01", "TBCE01", "TBDE01"}
                       QueueJobSteps.MakeWbfs(src, id, "Game " & id)
                   Next
                   QueueJobSteps.Load(".wbfs", Main.lv1, 0, src)
                   QueueJobSteps.Pick(Main.lv1)
                   ' four rows, one per game; Nothing passes no target folder.
                   QueueJobSteps.Click(Main.NoSplitToolStripMenuItem4, Nothing)
                   Dim queue As Func(Of String) = Function() String.Join("|", Main.lv2.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                   Assert.Equal("TBAE01|TBBE01|TBCE01|TBDE01", queue())

                   RightClick(0)
                   ' row 0 gets no menu.
                   Assert.False(Main.cmsProc.Visible)
                   RightClick(2)
                   Assert.True(Main.cmsProc.Visible)
                   Main.cmsProc.Close()
                   ' row 2, TBCE01, was selected by the right click, so it leaves the queue.
                   Main.CancelThisProcessToolStripMenuItem.PerformClick()
                   Assert.Equal("TBAE01|TBBE01|TBDE01", queue())
                   ' row 1 is made to look running by its status cell; Cancel This Process then
                   ' leaves it in place.
                   Main.lv2.Items(1).SubItems(2).Text = "Processing - 40%"
                   Main.lv2.Items(1).Selected = True
                   Main.CancelThisProcessToolStripMenuItem.PerformClick()
                   Assert.Equal("TBAE01|TBBE01|TBDE01", queue())
                   ' the rows are cleared because the queue was never run.
                   Main.lv2.Items.Clear()
                   Main.Timer1.Start()
                   QueueJobSteps.CleanUp()
               End Sub)
    End Sub

    <Fact>
    Public Sub Copy_options_follow_the_copy_and_force_wbfs_menus()
        Ui.Run(Sub()
                   QueueJobSteps.ShowMain()
                   ' both settings are kept here and written back with Save_Settings at the end.
                   Dim opt As Integer = Settings.myset_copy_option, force As Boolean = Settings.myset_force_wbfs
                   Dim seen As New List(Of String)
                   For Each m As ToolStripMenuItem In {Main.CopyGamePartitionOnlyToolStripMenuItem, Main.CopyAllPartitionsToolStripMenuItem, Main.Copy11ToolStripMenuItem}
                       ' each ForceWBFS click flips the setting, so it is switched off before each
                       ' copy menu and every pair starts without -f.
                       If Settings.myset_force_wbfs Then Main.ForceWBFSModeToolStripMenuItem.PerformClick()
                       m.PerformClick()
                       seen.Add(Get_Copy_Options())
                       Main.ForceWBFSModeToolStripMenuItem.PerformClick()
                       seen.Add(Get_Copy_Options())
                   Next
                   ' partition only gives -g, all partitions -a and 1:1 -1, and forcing adds -f to
                   ' each.
                   Assert.Equal("-g|-g -f|-a|-a -f|-1|-1 -f", String.Join("|", seen))
                   Settings.myset_copy_option = opt
                   Settings.myset_force_wbfs = force
                   Save_Settings()
                   Main.Timer1.Start()
               End Sub)
    End Sub

End Class
