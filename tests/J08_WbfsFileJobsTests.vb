Imports Wii_Game_Manager

''' <summary>J08 – J10: .wbfs games copied, moved, deleted, re-split and made into .iso files through the queue.</summary>
Public Class J08_WbfsFileJobsTests

    <Fact>
    Public Sub Wbfs_games_copy_into_game_folders_move_and_delete()
        Ui.Run(Sub()
                   QueueJobSteps.ShowMain()
                   Dim src As String = QueueJobSteps.NewDir(), dst As String = QueueJobSteps.NewDir(), mv As String = QueueJobSteps.NewDir()
                   QueueJobSteps.MakeWbfs(src, "TBAE01", "Big Race")
                   QueueJobSteps.MakeWbfs(src, "TBBE01", "")
                   QueueJobSteps.Load(".wbfs", Main.lv1, 0, src)
                   QueueJobSteps.Pick(Main.lv1)
                   QueueJobSteps.Click(Main.CopyToCToolStripMenuItem, dst)
                   Assert.True(QueueJobSteps.RunQueue())
                   ' a title ends in a space ("Big Race "), so one trailing "_" is trimmed; a blank title keeps one
                   Assert.Equal("TBAE01_Big_Race/TBAE01.wbfs|TBAE01_Big_Race/TBAE01_Big Race.txt|TBBE01_/TBBE01.wbfs|TBBE01_/TBBE01_.txt", QueueJobSteps.Files(dst))

                   QueueJobSteps.Pick(Main.lv1, "TBAE01")
                   QueueJobSteps.Click(Main.MoveToCreateSubdirectoriesToolStripMenuItem, mv)
                   QueueJobSteps.Pick(Main.lv1, "TBBE01")
                   QueueJobSteps.Click(Main.MoveToToolStripMenuItem1, mv)
                   Assert.True(QueueJobSteps.RunQueue())
                   Assert.Equal("TBAE01_Big_Race/TBAE01.wbfs|TBAE01_Big_Race/TBAE01_Big Race.txt|TBBE01.wbfs|TBBE01_.txt", QueueJobSteps.Files(mv))
                   Assert.Equal("", QueueJobSteps.Files(src))
                   Assert.Equal(0, Main.lv1.Items.Count)

                   ' delete asks for every file: yes for the .wbfs, no for the .txt
                   QueueJobSteps.Load(".wbfs", Main.lv1, 0, mv)
                   QueueJobSteps.Pick(Main.lv1, "TBBE01")
                   QueueJobSteps.Click(Main.DeleteToolStripMenuItem1, Nothing, "Yes", "No")
                   Assert.True(QueueJobSteps.RunQueue())
                   Assert.Equal("TBAE01_Big_Race/TBAE01.wbfs|TBAE01_Big_Race/TBAE01_Big Race.txt|TBBE01_.txt", QueueJobSteps.Files(mv))
                   Assert.Equal(0, Main.lv1.Items.Count)
                   QueueJobSteps.CleanUp()
               End Sub)
    End Sub

    <Fact>
    Public Sub Overwrite_answers_and_the_same_folder_error()
        Ui.Run(Sub()
                   QueueJobSteps.ShowMain()
                   Dim src As String = QueueJobSteps.NewDir(), dst As String = QueueJobSteps.NewDir()
                   QueueJobSteps.MakeWbfs(src, "TBAE01", "Alpha")
                   QueueJobSteps.MakeWbfs(src, "TBBE01", "Beta")
                   QueueJobSteps.MakeWbfs(src, "TBCE01", "Gamma")
                   For Each f As String In Directory.GetFiles(src)
                       File.WriteAllText(Path.Combine(dst, Path.GetFileName(f)), "old")
                   Next
                   QueueJobSteps.Load(".wbfs", Main.lv1, 0, src)
                   QueueJobSteps.Pick(Main.lv1)
                   Dim n As Integer = Ui.Seen.Count
                   QueueJobSteps.Click(Main.CopyToToolStripMenuItem1, dst, "Yes", "No", "Yes to all")
                   Assert.Equal(3, QueueJobSteps.Asked(n))
                   Assert.True(QueueJobSteps.RunQueue())
                   Dim fresh As Func(Of String) = Function() String.Join("|", Directory.GetFiles(dst).Where(Function(f) File.ReadAllText(f) <> "old").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
                   Assert.Equal("TBAE01.wbfs|TBBE01.wbfs|TBBE01_Beta.txt|TBCE01.wbfs|TBCE01_Gamma.txt", fresh())

                   ' "yes to all" ended with the command: the next one asks again, and "no to all" queues nothing
                   n = Ui.Seen.Count
                   QueueJobSteps.Click(Main.CopyToToolStripMenuItem1, dst, "No to all")
                   Assert.Equal(1, QueueJobSteps.Asked(n))
                   Assert.Equal(0, Main.lv2.Items.Count)

                   ' moving into the games' own folder: logged per game, one message, nothing queued
                   Dim logged As Integer = Main.lv4.Items.Count
                   QueueJobSteps.Click(Main.MoveToToolStripMenuItem1, src, "OK")
                   Assert.Equal(0, Main.lv2.Items.Count)
                   Assert.Equal(3, Main.lv4.Items.Cast(Of ListViewItem).Skip(logged).Count(Function(i) i.SubItems(3).Text.StartsWith("Error - Source and destination")))
                   Assert.Contains(language.langConst13, Ui.Seen.Last())
                   Assert.Equal(6, Directory.GetFiles(src).Length)

                   ' a move whose copy fails (its folder is gone when the queue gets to it), plain or
                   ' overwriting, keeps the games and their rows
                   Dim gone As String = QueueJobSteps.NewDir()
                   File.WriteAllText(Path.Combine(gone, "TBAE01.wbfs"), "old")
                   QueueJobSteps.Pick(Main.lv1, "TBAE01", "TBBE01")
                   QueueJobSteps.Click(Main.MoveToToolStripMenuItem1, gone, "Yes to all")
                   Assert.Contains("Move File - Overwrite", Main.lv2.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text))
                   Directory.Delete(gone, True)
                   Assert.True(QueueJobSteps.RunQueue())
                   Assert.Equal(6, Directory.GetFiles(src).Length)
                   Assert.Equal(3, Main.lv1.Items.Count)
                   Main.Timer1.Start()
                   QueueJobSteps.CleanUp()
               End Sub)
    End Sub

    <Fact>
    Public Sub Wbfs_resplit_to_no_split_joins_the_parts()
        Ui.Run(Sub()
                   QueueJobSteps.ShowMain()
                   Dim src As String = QueueJobSteps.NewDir()
                   QueueJobSteps.MakeWbfs(src, "TBAE01", "Split Game", False)
                   File.WriteAllBytes(Path.Combine(src, "TBAE01.wbf1"), Enumerable.Repeat(CByte(&H55), &H10000).ToArray())
                   QueueJobSteps.Load(".wbfs", Main.lv1, 0, src)
                   QueueJobSteps.Pick(Main.lv1)
                   QueueJobSteps.Click(Main.NoSplitToolStripMenuItem4, Nothing)
                   Assert.True(QueueJobSteps.RunQueue())
                   ' the tool rebuilt the game in TBAE01.tmp (and wrote its .txt); the parts were replaced
                   Assert.Equal("TBAE01.wbfs|TBAE01_Split Game.txt", QueueJobSteps.Files(src))
                   Assert.Equal(&H260000, New FileInfo(Path.Combine(src, "TBAE01.wbfs")).Length)

                   ' the tool makes no game of a damaged file: the old files stay
                   File.WriteAllText(Path.Combine(src, "TBAE01.wbfs"), "damaged")
                   QueueJobSteps.Pick(Main.lv1)
                   QueueJobSteps.Click(Main.NoSplitToolStripMenuItem4, Nothing)
                   Assert.True(QueueJobSteps.RunQueue())
                   Assert.Equal("TBAE01.wbfs|TBAE01_Split Game.txt", QueueJobSteps.Files(src))
                   Assert.Equal("damaged", File.ReadAllText(Path.Combine(src, "TBAE01.wbfs")))
                   QueueJobSteps.CleanUp()
               End Sub)
    End Sub

    <Fact>
    Public Sub Wbfs_to_iso_by_id_in_the_folder_and_by_title_in_game_folders()
        Ui.Run(Sub()
                   QueueJobSteps.ShowMain()
                   Dim src As String = QueueJobSteps.NewDir(), out1 As String = QueueJobSteps.NewDir(), out2 As String = QueueJobSteps.NewDir()
                   QueueJobSteps.MakeWbfs(src, "TBAE01", "Big Race")
                   QueueJobSteps.Load(".wbfs", Main.lv1, 0, src)
                   QueueJobSteps.Pick(Main.lv1)
                   QueueJobSteps.Click(Main.GameidisoToolStripMenuItem3, out1)
                   QueueJobSteps.Click(Main.GameidgametitleisoToolStripMenuItem5, out2)
                   Assert.True(QueueJobSteps.RunQueue())
                   Assert.Equal("TBAE01.iso", QueueJobSteps.Files(out1))
                   Assert.Equal("TBAE01_Big_Race/TBAE01_Big_Race.iso", QueueJobSteps.Files(out2))
                   Dim iso As String = Path.Combine(out1, "TBAE01.iso")
                   Assert.True(Check_Magic(iso, Nothing, "iso"))

                   ' an existing .iso is replaced after "Yes"
                   File.WriteAllText(iso, "old")
                   QueueJobSteps.Click(Main.GameidisoToolStripMenuItem3, out1, "Yes")
                   Assert.True(QueueJobSteps.RunQueue())
                   Assert.True(Check_Magic(iso, Nothing, "iso"))
                   QueueJobSteps.CleanUp()
               End Sub)
    End Sub

End Class

''' <summary>Test data and steps shared by the queue job tests (J08 – J16).</summary>
Module QueueJobSteps
    Private made As New List(Of String)

    Public Function NewDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "tb_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(d)
        made.Add(d)
        Return d
    End Function

    Public Sub CleanUp()
        For Each d As String In made
            If Directory.Exists(d) Then Directory.Delete(d, True)
        Next
        made.Clear()
    End Sub

    ''' <summary>A disc at offset in a file of size bytes: ID at 0, title at &amp;H20, the magic at &amp;H4FFFC.</summary>
    Public Function MakeDisc(ByVal file As String, ByVal offset As Integer, ByVal id As String, ByVal title As String, ByVal size As Long) As String
        Using fs As New FileStream(file, FileMode.Create)
            fs.SetLength(size)
            fs.Position = offset
            fs.Write(Text.Encoding.ASCII.GetBytes(id), 0, 6)
            fs.Position = offset + &H20
            fs.Write(Text.Encoding.ASCII.GetBytes(title), 0, title.Length)
            fs.Position = offset + &H4FFFC
            fs.Write({&HC3, &HF8, &H1A, &H8E}, 0, 4)
        End Using
        Return file
    End Function

    Public Function MakeIso(ByVal dir As String, ByVal id As String, ByVal title As String) As String
        Return MakeDisc(Path.Combine(dir, id & ".iso"), 0, id, title, &H50000)
    End Function

    ''' <summary>A .wbfs file (header copy at &amp;H200, the disc from &amp;H200000) and, when txt, its ID_Title.txt.</summary>
    Public Function MakeWbfs(ByVal dir As String, ByVal id As String, ByVal title As String, Optional ByVal txt As Boolean = True) As String
        Dim f As String = MakeDisc(Path.Combine(dir, id & ".wbfs"), &H200000, id, title, &H250000)
        Using fs As New FileStream(f, FileMode.Open)
            fs.Position = &H200
            fs.Write(Text.Encoding.ASCII.GetBytes(id), 0, 6)
            fs.Position = &H220
            fs.Write(Text.Encoding.ASCII.GetBytes(title), 0, title.Length)
        End Using
        If txt Then File.WriteAllText(Path.Combine(dir, id & "_" & title & ".txt"), title)
        Return f
    End Function

    ''' <summary>Shows the main window and holds the queue until RunQueue.</summary>
    Public Sub ShowMain()
        If Not Main.Visible Then
            If Not File.Exists(Path.Combine(AppDir, "settings.ini")) Then Ui.Answer("OK")
            Main.Show()
        End If
        Main.Timer1.Stop()
    End Sub

    ''' <summary>Lists the folder's games as F5 does (on its tab: the loader's own tab reference dates from the first frmMain).</summary>
    Public Sub Load(ByVal ext As String, ByVal lv As ListView, ByVal tabNum As Integer, ByVal dir As String)
        Main.MyTabControl1.SelectedIndex = tabNum
        Add_Wbfs_Iso_Files_To_Listview(ext, lv, tabNum, True, dir)
    End Sub

    ''' <summary>Selects the rows of these IDs only (all rows when none given).</summary>
    Public Sub Pick(ByVal lv As ListView, ByVal ParamArray ids() As String)
        For Each it As ListViewItem In lv.Items
            it.Selected = ids.Length = 0 OrElse ids.Contains(it.Text)
        Next
    End Sub

    ''' <summary>Clicks the menu item, answering its folder dialog with dir (if given), then the dialogs named.</summary>
    Public Sub Click(ByVal item As ToolStripMenuItem, ByVal dir As String, ByVal ParamArray answers() As String)
        If dir IsNot Nothing Then
            Main.fbd3.SelectedPath = dir
            Ui.Answer("OK")
        End If
        Ui.Answer(answers)
        item.PerformClick()
    End Sub

    ''' <summary>Overwrite and delete prompts shown since Seen held n texts.</summary>
    Public Function Asked(ByVal n As Integer) As Integer
        Return Ui.Seen.Skip(n).Count(Function(s) s.Contains(language.langConst00 & " "))
    End Function

    Public Function RunQueue() As Boolean
        Main.Timer1.Start()
        Return WaitFor(Function() Main.lv2.Items.Count = 0, 60)
    End Function

    ''' <summary>The files under dir, relative, sorted, joined by "|".</summary>
    Public Function Files(ByVal dir As String) As String
        Return String.Join("|", Directory.GetFiles(dir, "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(dir.Length + 1)).OrderBy(Function(f) f, StringComparer.Ordinal))
    End Function

    ''' <summary>Runs the stand-in tool and gives back its output.</summary>
    Public Function Tool(ByVal args As String) As String
        Dim p As New Process
        p.StartInfo = New ProcessStartInfo(Path.Combine(AppDir, "wbfs_file.exe"), args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        p.Start()
        Dim s As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return s
    End Function

    ''' <summary>
    ''' Populate_WBFS_Drives lists no WBFS drive here (every mount is ready), so the next select_drive
    ''' lists drive (a stand-in partition folder) as it would list a WBFS drive, selected for OK.
    ''' </summary>
    Public Sub ChooseDrive(ByVal drive As String)
        Dim sd As select_drive = Wii_Game_Manager.My.MyProject.Forms.select_drive
        Dim h As EventHandler = Nothing
        h = Sub()
                RemoveHandler sd.TextChanged, h
                sd.lv1.Items.Add(New ListViewItem(New String() {drive, "WBFS Disk", "WBFS", ""})).Selected = True
            End Sub
        sd.Text = ""
        AddHandler sd.TextChanged, h
    End Sub
End Module
