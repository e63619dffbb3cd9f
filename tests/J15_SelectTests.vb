Imports Wii_Game_Manager
Imports WiiGameManager.Tests.J02_OpenListsTests

''' <summary>
''' the select menus are tried on rows put straight into lv1 and lv6, with no partition tool or
''' queue run involved.
''' </summary>
Public Class J15_SelectTests

    ''' <summary>
    ''' texts of the selected rows in list order, so a selection compares as one array.
    ''' </summary>
    Private Shared Function Chosen(ByVal lv As ListView) As String()
        Return lv.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    ''' <summary>Select_All_Folder clears fbdTmp's path before it opens the dialog, so the folder is
    ''' chosen while the dialog is open, then OK is clicked.</summary>
    Private Shared Sub ChooseFolder(ByVal dir As String)
        ' the timer is started before the click because PerformClick does not return while the
        ' dialog is modal; the Tick still runs since the modal dialog keeps handling messages.
        Dim t As New Timer() With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               If Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal And f.Visible) Then Return
                               ' disposed at once, so the folder is set and OK queued one time
                               ' only.
                               t.Dispose()
                               Main.fbdTmp.SelectedPath = dir
                               Ui.Answer("OK", "OK")
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub J15_Select_titles_not_in_other_list_not_in_folder_not_on_partition()
        Ui.Run(Sub()
                   StartMain()
                   Dim d As String = NewDir()
                   Dim recurse As Boolean = myset_recurse
                   Try
                       Main.lv1.Items.Clear()
                       ' "rbbe01" is lower case while lv6 has "RBBE01"; the results below show the
                       ' two still count as the same game.
                       For Each id As String In {"RAAE01", "rbbe01", "RCCE01", "RDDE01"}
                           Main.lv1.Items.Add(New ListViewItem(New String() {id, "Game " & id, "", "", ".wbfs", "", d, "", ""}))
                       Next
                       Main.lv6.Items.Clear()
                       Main.lv6.Items.Add(New ListViewItem(New String() {"RBBE01", "Game", "", "", ".wbfs", "", d, "", ""}))
                       Main.MyTabControl1.SelectedIndex = 0

                       Ui.Answer("OK")
                       Main.SelectAllTitlesNotInListBToolStripMenuItem1.PerformClick()
                       Assert.Equal(New String() {"RAAE01", "RCCE01", "RDDE01"}, Chosen(Main.lv1))
                       ' the message starts with the number of rows selected, here 3.
                       Assert.Contains("3 " & langConst23, Ui.Seen.Last())
                       Main.MyTabControl1.SelectedIndex = 1
                       Ui.Answer("OK")
                       Main.SelectAllTitlesNotInListAToolStripMenuItem1.PerformClick()
                       ' every lv6 row is also in lv1, so nothing is selected.
                       Assert.Empty(Chosen(Main.lv6))

                       MakeGame(Path.Combine(d, "RAAE01.wbfs"), "RAAE01", "In Folder")
                       MakeGame(Path.Combine(d, "RBBE01.iso"), "RBBE01", "Iso In Folder")
                       Directory.CreateDirectory(Path.Combine(d, "sub"))
                       MakeGame(Path.Combine(d, "sub", "RCCE01.wbfs"), "RCCE01", "Deeper")
                       MakeGame(Path.Combine(d, "RDDE01.wbfs"), "RDDE01", "No magic", magic:=False)
                       ' only RAAE01 counts as present for this menu: RCCE01 is one folder down
                       ' with recursion off, and RDDE01 was made without its magic.
                       myset_recurse = False
                       Main.MyTabControl1.SelectedIndex = 0
                       ChooseFolder(d)
                       Main.SelectAllTitlesNotInFolderXToolStripMenuItem.PerformClick()
                       Assert.Equal(New String() {"rbbe01", "RCCE01", "RDDE01"}, Chosen(Main.lv1))
                       ' for the other menu only rbbe01 is matched, by RBBE01.iso, though
                       ' recursion is now on and RCCE01 sits in sub.
                       myset_recurse = True
                       ChooseFolder(d)
                       Main.SelectAllTitlesNotInFolderXToolStripMenuItem1.PerformClick()
                       Assert.Equal(New String() {"RAAE01", "RCCE01", "RDDE01"}, Chosen(Main.lv1))

                       ' no WBFS partition can be listed here: the message, and the selection stays
                       Ui.Answer("OK")
                       Main.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem.PerformClick()
                       Assert.Contains(langConst07, Ui.Seen.Last())
                       ' the three rows selected before stay selected.
                       Assert.Equal(3, Main.lv1.SelectedItems.Count)
                   Finally
                       ' the Finally puts the setting back and removes the folder even when an
                       ' assertion fails.
                       myset_recurse = recurse
                       Main.lv1.Items.Clear()
                       Main.lv6.Items.Clear()
                       Directory.Delete(d, True)
                   End Try
               End Sub)
    End Sub

End Class
