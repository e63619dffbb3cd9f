Public Class J21_TitlesTests

    ''' <summary>Runs body and then puts back the program-folder files it may change.</summary>
    Private Shared Sub Keeping(ByVal files() As String, ByVal body As Action)
        Dim saved As New Dictionary(Of String, Byte())
        For Each f As String In files
            If File.Exists(Path.Combine(AppDir, f)) Then saved(f) = File.ReadAllBytes(Path.Combine(AppDir, f))
        Next
        Try
            body()
        Finally
            For Each f As String In files
                If saved.ContainsKey(f) Then File.WriteAllBytes(Path.Combine(AppDir, f), saved(f)) Else File.Delete(Path.Combine(AppDir, f))
            Next
            Wii_Game_Manager.Refresh_Titles()
        End Try
    End Sub

    Private Shared Function Titles() As String
        Return String.Join(";", Main.lv3.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text.Trim()))
    End Function

    <Fact>
    Public Sub Download_titles_in_the_chosen_language()
        Ui.Run(Sub()
                   Keeping({"titles.txt", "custom_titles.txt"},
                           Sub()
                               File.Delete(Path.Combine(AppDir, "custom_titles.txt"))
                               Dim root As String = Environment.GetEnvironmentVariable("WIITDB_ROOT")
                               File.WriteAllText(Path.Combine(root, "titles.txt"), "TITLES = wiitdb" & vbLf & "RXXE01 = Game One" & vbLf)
                               File.WriteAllText(Path.Combine(root, "titles_FR.txt"), "TITLES = wiitdb" & vbLf & "RXXE01 = Jeu Un" & vbLf)
                               TcUi.Shown()
                               Main.FrenchToolStripMenuItem1.PerformClick()
                               Assert.True(Main.FrenchToolStripMenuItem1.Checked And Not Main.EnglishToolStripMenuItem1.Checked)
                               Main.Timer1.Start()
                               TcUi.OnModal(TcUi.Press("Yes"))
                               Main.DownloadUpdatedTitlestxtToolStripMenuItem.PerformClick()
                               Assert.True(WaitFor(Function() Main.lv2.Items.Count = 0, 30), "queue done")
                               Main.EnglishToolStripMenuItem1.PerformClick()
                               Assert.Equal("RXXE01 = Jeu Un", File.ReadAllLines(Path.Combine(AppDir, "titles.txt"))(1))
                               Assert.Equal("RXXE01=Jeu Un", Titles())
                               Assert.Equal("Titles.txt Update Complete", String.Join(" ", Main.lv4.Items(Main.lv4.Items.Count - 1).SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Take(3).Select(Function(s) s.Text)))
                           End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub Custom_titles_add_change_delete_and_save()
        Ui.Run(Sub()
                   Keeping({"titles.txt", "custom_titles.txt"},
                           Sub()
                               File.Delete(Path.Combine(AppDir, "titles.txt"))
                               File.WriteAllText(Path.Combine(AppDir, "custom_titles.txt"), "RAAE01 = Old Title" & vbCrLf)
                               Dim listed As String = Nothing
                               TcUi.Shown()
                               TcUi.OnModal(Sub(f)
                                                Dim ct As Wii_Game_Manager.Custom_Titles = f
                                                listed = ct.ListView1.Items(0).Text & "=" & ct.ListView1.Items(0).SubItems(1).Text.Trim()
                                                For Each t() As String In {({"rbbe01", "New Game"}), ({"RAAE01", "Changed"}), ({"RCCE01", "Gone"})}
                                                    ct.TextBox1.Text = t(0)
                                                    ct.TextBox2.Text = t(1)
                                                    ct.Button1.PerformClick()
                                                Next
                                                ct.ListView1.Items(2).Selected = True
                                                ct.DeleteThisValueToolStripMenuItem.PerformClick()
                                                ct.Button3.PerformClick()
                                            End Sub)
                               Main.EdToolStripMenuItem.PerformClick()
                               Assert.Equal("RAAE01=Old Title", listed)
                               Assert.Equal({"RAAE01 = Changed", "RBBE01 = New Game"}, File.ReadAllLines(Path.Combine(AppDir, "custom_titles.txt")).Select(Function(l) l.Trim()))
                               Assert.Equal("RAAE01=Changed;RBBE01=New Game", Titles())
                               Assert.True(Main.Timer1.Enabled)
                           End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub Titles_parse_custom_first_and_skip_header_and_odd_lines()
        Ui.Run(Sub()
                   Keeping({"titles.txt", "custom_titles.txt"},
                           Sub()
                               File.WriteAllText(Path.Combine(AppDir, "custom_titles.txt"), "TITLES = custom" & vbCrLf & "no separator here" & vbCrLf & "RDDE01 = Mario?s Party!" & vbCrLf)
                               File.WriteAllText(Path.Combine(AppDir, "titles.txt"), "titles = wiitdb.com" & vbLf & "RDDE01 = Mario Party" & vbLf & "RSPE01 = Wii  Sports (tm)" & vbLf)
                               TcUi.Shown()
                               Wii_Game_Manager.Refresh_Titles()
                               Assert.Equal("RDDE01=Mario s Party;RDDE01=Mario Party;RSPE01=Wii Sports tm", Titles())
                           End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub Download_wiitdb_zip_and_unpack_it()
        Ui.Run(Sub()
                   Keeping({"wiitdb.xml"},
                           Sub()
                               Dim dir As String = TcUi.Temp()
                               File.WriteAllText(Path.Combine(dir, "wiitdb.xml"), "<datafile><game><id>RXXE01</id></game></datafile>")
                               Dim zip As String = Path.Combine(Environment.GetEnvironmentVariable("WIITDB_ROOT"), "wiitdb.zip")
                               File.Delete(zip)
                               Type.GetType("System.IO.Compression.ZipFile, System.IO.Compression.FileSystem, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089").GetMethod("CreateFromDirectory", {GetType(String), GetType(String)}).Invoke(Nothing, {dir, zip})
                               File.Delete(Path.Combine(AppDir, "wiitdb.xml"))
                               TcUi.Shown()
                               Main.Timer1.Start()
                               Main.DownloadUpdatedWiitdbxmlToolStripMenuItem.PerformClick()
                               Assert.True(WaitFor(Function() Main.lv2.Items.Count = 0, 30), "queue done")
                               Assert.Equal(File.ReadAllText(Path.Combine(dir, "wiitdb.xml")), File.ReadAllText(Path.Combine(AppDir, "wiitdb.xml")))
                               Assert.False(File.Exists(Path.Combine(AppDir, "wiitdb.zip")))
                           End Sub)
               End Sub)
    End Sub

End Class
