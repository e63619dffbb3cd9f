Imports Wii_Game_Manager

Public Class J02_OpenListsTests

    ''' <summary>A new empty folder under the temp folder (no spaces, no backslashes).</summary>
    Friend Shared Function NewDir() As String
        ' The folder name is "ta" followed by the first 8 hex digits of a new GUID; the "N" format
        ' has no hyphens, so the path stays free of spaces.
        Dim d As String = Path.Combine(Path.GetTempPath(), "ta" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>A disc image: ID at 0, title at &H20, the magic at &H4FFFC, then data bytes of &HAB,
    ''' size bytes long; a .wbfs file has ID and title &H200 on and the disc from &H200000.</summary>
    Friend Shared Function MakeGame(ByVal file As String, ByVal id As String, ByVal title As String, _
    Optional ByVal magic As Boolean = True, Optional ByVal data As Integer = 0, Optional ByVal size As Long = 0) As String
        Dim head As Integer = If(file.EndsWith(".wbfs"), &H200000, 0), info As Integer = If(head > 0, &H200, 0)
        Using fs As FileStream = IO.File.Create(file)
            ' The length covers the magic at &H4FFFC plus the data bytes, and size only enlarges
            ' it. Example: an .iso with data 23068672 and size 50331648 gets Max(327680 +
            ' 23068672, 50331648) = 50331648 bytes.
            fs.SetLength(Math.Max(head + &H50000 + data, size))
            fs.Position = info
            ' The ID needs at least 6 characters, and only its first 6 are written.
            fs.Write(Text.Encoding.ASCII.GetBytes(id), 0, 6)
            fs.Position = info + &H20
            fs.Write(Text.Encoding.ASCII.GetBytes(title), 0, title.Length)
            If magic Then
                fs.Position = head + &H4FFFC
                fs.Write(New Byte() {&HC3, &HF8, &H1A, &H8E}, 0, 4)
            End If
            ' After the magic the position is head + &H50000, so the data follows it. Without the
            ' magic the position is still just after the title, and the data lands there instead.
            If data > 0 Then fs.Write(Enumerable.Repeat(CByte(&HAB), data).ToArray(), 0, data)
        End Using
        Return file
    End Function

    Friend Shared Sub StartMain()
        ' Only the first caller shows the form; later tests reuse the same Main, which is why each
        ' one clears the rows it adds.
        If Main.Visible Then Return
        ' Without settings.ini the start asks a question first, so an answer is queued before
        ' Show.
        If Not IO.File.Exists(Path.Combine(AppDir, "settings.ini")) Then Ui.Answer("OK")
        Main.Show()
    End Sub

    ''' <summary>The cells of the row with this ID, trimmed (titles keep a trailing space).</summary>
    Friend Shared Function Row(ByVal lv As ListView, ByVal id As String) As String()
        ' FindItemWithText matches the first item whose text starts with id, ignoring case. A
        ' missing ID gives Nothing, and reading SubItems then throws.
        Return lv.FindItemWithText(id).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text.Trim()).ToArray()
    End Function

    Friend Shared Function Ids(ByVal lv As ListView) As String()
        ' Only column 0, the ID, is taken, in list order, so the assertions compare sequences.
        Return lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    ''' <summary>Raises a protected On… event method of a control, as the user's action would.</summary>
    Friend Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        ' The method is looked up by name among the non-public instance methods of the control's
        ' runtime type. A name that is not found gives Nothing, and Invoke then throws.
        c.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    Private Shared Sub Tool(ByVal args As String)
        Dim p As Process = Process.Start(New ProcessStartInfo(Path.Combine(AppDir, "wbfs_file.exe"), args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        p.StandardOutput.ReadToEnd()
        p.WaitForExit()
    End Sub

    <Fact>
    Public Sub J02_Open_wbfs_folder_into_list_A_and_B()
        Ui.Run(Sub()
                   StartMain()
                   Dim d As String = NewDir()
                   Dim recurse As Boolean = myset_recurse
                   Try
                       ' The lowercase "rxxe01" in lv3 still supplies RXXE01's title below, so the
                       ' title lookup ignores case.
                       Main.lv3.Items.Add(New ListViewItem(New String() {"rxxe01", "Zed From Titles"}))
                       ' The game has two parts, 1610612736 bytes in .wbfs and 1073741824 in
                       ' .wbf1. The list shows their sum, 2684354560 bytes, which is 2.50 GB.
                       MakeGame(Path.Combine(d, "RXXE01.wbfs"), "RXXE01", "File Title", size:=1610612736)
                       Using part As FileStream = IO.File.Create(Path.Combine(d, "RXXE01.wbf1"))
                           part.SetLength(1073741824)
                       End Using
                       IO.File.WriteAllText(Path.Combine(d, "RXXE01_File Title.txt"), "x")
                       MakeGame(Path.Combine(d, "RYYP01.wbfs"), "RYYP01", "Another")
                       ' RBAD01 lacks the magic and is absent from both lists.
                       MakeGame(Path.Combine(d, "RBAD01.wbfs"), "RBAD01", "No magic", magic:=False)
                       ' RSUB01 is found only by the recursive open of list B, which then counts 3
                       ' games.
                       Directory.CreateDirectory(Path.Combine(d, "sub"))
                       MakeGame(Path.Combine(d, "sub", "RSUB01.wbfs"), "RSUB01", "Deeper")

                       myset_recurse = False
                       myset_lastpath = d
                       Ui.Answer("OK")
                       Main.WbfsIsoFilesToolStripMenuItem.PerformClick()
                       Assert.Equal(0, Main.MyTabControl1.SelectedIndex)
                       ' Two games remain once RBAD01 is dropped and sub is left unsearched, and
                       ' RYYP01 is expected first.
                       Assert.Equal(New String() {"RYYP01", "RXXE01"}, Ids(Main.lv1))
                       ' Column 8 is empty for RXXE01, which has a .txt beside it, while RYYP01
                       ' without one gets langConst58 and langConst59 joined by ", ".
                       Assert.Equal(New String() {"RXXE01", "Zed From Titles", "2.50 GB", "2.50 GB", ".wbfs", "NTSC/U", d, "RXXE01.wbfs", ""}, Row(Main.lv1, "RXXE01").Take(9))
                       Assert.Equal(New String() {"Another", "PAL", langConst58 & ", " & langConst59}, Row(Main.lv1, "RYYP01").Where(Function(x, i) i = 1 Or i = 5 Or i = 8))
                       ' Label 5 holds the folder with a trailing backslash, and label 6 holds the
                       ' game count.
                       Assert.Equal(New String() {d & "\", "2"}, {Main.ToolStripStatusLabel5.Text, Main.ToolStripStatusLabel6.Text})
                       Assert.Matches("^[0-9.]+GB[0-9.]+GB$", Main.ToolStripStatusLabel13.Text & Main.ToolStripStatusLabel17.Text)

                       myset_recurse = True
                       myset_lastpath = d
                       Ui.Answer("OK")
                       Main.OpenwbfsFilesListBToolStripMenuItem.PerformClick()
                       ' List B goes to tab 1.
                       Assert.Equal(New String() {"1", "3"}, {CStr(Main.MyTabControl1.SelectedIndex), Main.ToolStripStatusLabel6.Text})
                       ' Column 6 is the folder that holds the file, so a game in sub shows sub.
                       Assert.Equal(Path.Combine(d, "sub"), Row(Main.lv6, "RSUB01")(6))
                   Finally
                       myset_recurse = recurse
                       ' Removes the lv3 row added above; it is the last row as long as nothing
                       ' else was appended meanwhile.
                       Main.lv3.Items.RemoveAt(Main.lv3.Items.Count - 1)
                       Main.lv1.Items.Clear()
                       Main.lv6.Items.Clear()
                       Directory.Delete(d, True)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub J03_Open_iso_folder_scrub_size_and_bad_files()
        Ui.Run(Sub()
                   StartMain()
                   Dim d As String = NewDir()
                   ' lv4 logs the files that could not be read, and its count is kept so that only
                   ' the new rows are checked and removed.
                   Dim logged As Integer = Main.lv4.Items.Count
                   Try
                       MakeGame(Path.Combine(d, "RGDE01.iso"), "RGDE01", "Good Disc", data:=23068672, size:=50331648)
                       ' This image lacks the magic, RWBE01 is a .wbfs renamed to .iso, and RSHE01
                       ' is a few bytes of text. None of these three is listed or logged; only
                       ' RQTE01 adds an lv4 row.
                       MakeGame(Path.Combine(d, "RNOE01.iso"), "RNOE01", "No magic", magic:=False)
                       IO.File.Move(MakeGame(Path.Combine(d, "RWBE01.wbfs"), "RWBE01", "Wbfs inside"), Path.Combine(d, "RWBE01.iso"))
                       IO.File.WriteAllText(Path.Combine(d, "RSHE01.iso"), "RSHE01 short")
                       ' a name the tool's command line cannot carry: wbfs_file gives no scrub size
                       MakeGame(Path.Combine(d, "RQTE01"".iso"), "RQTE01", "Quote")
                       myset_lastpath = d
                       Ui.Answer("OK", "OK")
                       Main.OpenisoFilesListBToolStripMenuItem.PerformClick()
                       Assert.Equal(New String() {"RGDE01"}, Ids(Main.lv6))
                       Assert.Equal(New String() {"RGDE01", "Good Disc", "0.05 GB", "0.02 GB", ".iso", "NTSC/U", d, "RGDE01.iso"}, Row(Main.lv6, "RGDE01").Take(8))
                       Assert.Equal(logged + 1, Main.lv4.Items.Count)
                       ' The log row holds the ID, the file name as it stands, and two fixed
                       ' texts.
                       Assert.Equal(New String() {"RQTE01", "RQTE01"".iso", "wbfs_file reports an error with this file", "Corrupt File"}, Row(Main.lv4, "RQTE01").Take(4))
                   Finally
                       ' Removing at index logged each time deletes only the rows this test added.
                       While Main.lv4.Items.Count > logged
                           Main.lv4.Items.RemoveAt(logged)
                       End While
                       Main.lv6.Items.Clear()
                       Directory.Delete(d, True)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub J04_Open_WBFS_partition_after_the_drive_is_chosen()
        Ui.Run(Sub()
                   StartMain()
                   Dim d As String = NewDir(), part As String = Path.Combine(d, "part")
                   Try
                       ' lv3 gives RPBE01 a title that must win over the one stored in its image.
                       Main.lv3.Items.Add(New ListViewItem(New String() {"RPBE01", "Zz Titles Name"}))
                       ' no partition can be listed here: the message, before the list is touched
                       Ui.Answer("OK")
                       Main.WBFSPartitionToolStripMenuItem.PerformClick()
                       Assert.Contains(langConst07, Ui.Seen.Last())

                       Tool(part & " init -f")
                       Main.wbfsDrive = part
                       Add_WBFS_Partition_To_Listview(Main.lv1, 0, True)
                       Assert.Empty(Main.lv1.Items)
                       Assert.Null(Main.List_A_Size) ' "wbfs empty" ends the reading before the totals line

                       ' add_iso stores each image in part as <ID>.wbfs.
                       Tool(part & " add_iso " & MakeGame(Path.Combine(d, "RPAP01.iso"), "RPAP01", "On Partition"))
                       Tool(part & " add_iso " & MakeGame(Path.Combine(d, "RPBE01.iso"), "RPBE01", "Also There"))
                       ' Tab 2 is selected first so that the switch back to tab 0 can be seen.
                       Main.MyTabControl1.SelectedIndex = 2
                       Add_WBFS_Partition_To_Listview(Main.lv1, 0, True)
                       Assert.Equal(0, Main.MyTabControl1.SelectedIndex)
                       Assert.Equal(New String() {"RPAP01", "RPBE01"}, Ids(Main.lv1))
                       ' Sizes round to 0.00 GB and the format column reads WBFS. Column 6 is the
                       ' partition path without a backslash, while List_A_Location has one.
                       Assert.Equal(New String() {"RPAP01", "On Partition", "0.00 GB", "0.00 GB", "WBFS", "PAL", part, "", langConst58}, Row(Main.lv1, "RPAP01").Take(9))
                       Assert.Equal("Zz Titles Name", Row(Main.lv1, "RPBE01")(1))
                       Assert.Equal(part & "\", Main.List_A_Location)
                       Assert.Matches("^[0-9.]+GB$", Main.List_A_Size)
                       Assert.True(Val(Main.List_A_Size) >= Val(Main.List_A_Free) And Val(Main.List_A_Free) > 0)
                   Finally
                       Main.lv3.Items.RemoveAt(Main.lv3.Items.Count - 1)
                       Main.lv1.Items.Clear()
                       Directory.Delete(d, True)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub Region_rule_from_the_fourth_letter_of_the_ID()
        ' The pairs are a fourth letter and its region; upper and lower case map alike, and an
        ' unlisted letter or the empty string gives Other.
        Dim regions As String() = {"a", "Region Free", "c", "Custom", "D", "PAL-German", "e", "NTSC/U", "f", "PAL-French", "J", "JAP", "k", "KOR", _
            "l", "PAL-WORLD", "P", "PAL", "q", "KOR-Japanese", "t", "KOR-English", "x", "PAL-Other", "z", "Other", "", "Other"}
        For i As Integer = 0 To regions.Length - 1 Step 2
            Assert.Equal(regions(i + 1), Get_Region(regions(i)))
        Next
    End Sub

    <Fact>
    Public Sub Titles_and_custom_titles_parsing_and_override()
        Ui.Run(Sub()
                   StartMain()
                   Dim d As String = NewDir()
                   Dim files As String() = {Path.Combine(AppDir, "titles.txt"), Path.Combine(AppDir, "custom_titles.txt")}
                   ' saved keeps each file's text, or Nothing when the file is absent, so Finally
                   ' can restore or delete it.
                   Dim saved As String() = files.Select(Function(f) If(IO.File.Exists(f), IO.File.ReadAllText(f), Nothing)).ToArray()
                   Try
                       ' The file has a TITLES header line, two "ID = title" lines and a line
                       ' without "=". lv3 then holds RXXE01 twice (once from each file) and ryyp01
                       ' as written; the header and the line without "=" add nothing.
                       IO.File.WriteAllText(files(0), "TITLES = wiitdb.com" & vbCrLf & "RXXE01 = From Titles" & vbCrLf & "ryyp01 = Two  Spaces?Here" & vbCrLf & "RZZJ01 - no equals" & vbCrLf)
                       IO.File.WriteAllText(files(1), "RXXE01 = My Custom" & vbCrLf)
                       Refresh_Titles()
                       Assert.Equal(New String() {"RXXE01", "RXXE01", "ryyp01"}, Ids(Main.lv3))
                       For Each g As String In {"RXXE01", "RYYP01", "RZZJ01"}
                           MakeGame(Path.Combine(d, g & ".iso"), g, "File " & g)
                       Next
                       Add_Wbfs_Iso_Files_To_Listview(".iso", Main.lv1, 0, True, d)
                       ' The custom title wins over titles.txt, and "Two  Spaces?Here" shows as
                       ' "Two Spaces Here". RZZJ01, having no valid line, keeps its image title
                       ' and gets langConst58, while RXXE01's column 8 is empty.
                       Assert.Equal(New String() {"My Custom", "", "Two Spaces Here", "File RZZJ01", langConst58}, _
                           {Row(Main.lv1, "RXXE01")(1), Row(Main.lv1, "RXXE01")(8), Row(Main.lv1, "RYYP01")(1), Row(Main.lv1, "RZZJ01")(1), Row(Main.lv1, "RZZJ01")(8)})
                   Finally
                       For i As Integer = 0 To 1
                           If saved(i) Is Nothing Then IO.File.Delete(files(i)) Else IO.File.WriteAllText(files(i), saved(i))
                       Next
                       ' Runs again after the files are restored, so that lv3 no longer holds this
                       ' test's rows.
                       Refresh_Titles()
                       Main.lv1.Items.Clear()
                       Directory.Delete(d, True)
                   End Try
               End Sub)
    End Sub

End Class
