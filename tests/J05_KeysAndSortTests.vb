Imports Wii_Game_Manager
Imports WiiGameManager.Tests.J02_OpenListsTests

Public Class J05_KeysAndSortTests

    ''' <summary>
    ''' Reads column c of every row in display order, trimmed, so each assertion below checks the
    ''' whole order that a sort left behind.
    ''' </summary>
    Private Shared Function Col(ByVal lv As ListView, ByVal c As Integer) As String()
        Return lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(c).Text.Trim()).ToArray()
    End Function

    <Fact>
    Public Sub J05_F5_reloads_CtrlA_selects_all_letter_jumps_column_click_sorts()
        Ui.Run(Sub()
                   StartMain()
                   Dim d As String = NewDir()
                   ' Each simulated key press goes to the main form's OnKeyDown through Raise,
                   ' with no control focused by the test.
                   Dim key = Sub(k As Keys) Raise(Main, "OnKeyDown", New KeyEventArgs(k))
                   Try
                       MakeGame(Path.Combine(d, "RZZE01.iso"), "RZZE01", "Alpha")
                       MakeGame(Path.Combine(d, "RYYE01.iso"), "RYYE01", "Apple")
                       MakeGame(Path.Combine(d, "RXXE01.iso"), "RXXE01", "Beta")
                       Add_Wbfs_Iso_Files_To_Listview(".iso", Main.lv1, 0, True, d)
                       ' This game is created only after the folder was listed, so just the F5
                       ' reload can bring RWWE01 in, and it is expected last in the list.
                       MakeGame(Path.Combine(d, "RWWE01.iso"), "RWWE01", "Cold")
                       key(Keys.F5)
                       Assert.Equal(New String() {"RZZE01", "RYYE01", "RXXE01", "RWWE01"}, Ids(Main.lv1))

                       ' each letter selects the next title starting with it, rolling over to the top
                       For Each k As String In {"A Alpha", "A Apple", "A Alpha", "C Cold", "Z Cold"}
                           ' The first character names the Keys member and the text after the
                           ' space is the one title expected selected: A picks Alpha, then Apple,
                           ' then wraps back to Alpha; C picks Cold; no title starts with Z, so
                           ' Cold stays selected.
                           key(CType([Enum].Parse(GetType(Keys), k.Remove(1)), Keys))
                           Assert.Equal({k.Substring(2)}, Main.lv1.SelectedItems.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text.Trim()))
                       Next
                       ' Control and A are combined as flags into one key value, and all four rows
                       ' are expected selected.
                       key(Keys.Control Or Keys.A)
                       Assert.Equal(4, Main.lv1.SelectedItems.Count)
                       ' With tab 2 showing, the letter B is expected to leave lv1's selection of
                       ' four rows untouched.
                       Main.MyTabControl1.SelectedIndex = 2
                       key(Keys.B)
                       Assert.Equal(4, Main.lv1.SelectedItems.Count)
                       Main.MyTabControl1.SelectedIndex = 0

                       ' Sorting by title first gives a known order (Alpha, Apple, Beta, Cold,
                       ' that is RZZE01 to RWWE01) before the clicks, so the first click on column
                       ' 0 is expected to give ascending IDs and the second to reverse them.
                       Main.SortMyListView(Main.lv1, 1, True)
                       Raise(Main.lv1, "OnColumnClick", New ColumnClickEventArgs(0))
                       Assert.Equal(New String() {"RWWE01", "RXXE01", "RYYE01", "RZZE01"}, Ids(Main.lv1))
                       Raise(Main.lv1, "OnColumnClick", New ColumnClickEventArgs(0))
                       Assert.Equal(New String() {"RZZE01", "RYYE01", "RXXE01", "RWWE01"}, Ids(Main.lv1))
                   Finally
                       ' The list is emptied and the folder removed even when an assertion fails.
                       Main.lv1.Items.Clear()
                       Directory.Delete(d, True)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub Sorters_by_column_tag_numeric_date_string()
        Ui.Run(Sub()
                   StartMain()
                   Using lv As New ListView() With {.View = View.Details}
                       lv.CreateControl()
                       Dim h As IntPtr = lv.Handle ' Mono sorts only a list that has a handle
                       ' The column Tag picks how the column is compared: "Numeric" for sizes,
                       ' "Date" for times; Title has no Tag.
                       lv.Columns.Add("Size").Tag = "Numeric"
                       lv.Columns.Add("Time").Tag = "Date"
                       lv.Columns.Add("Title")
                       lv.Items.Add(New ListViewItem(New String() {"10.00 GB", "2010-05-01 10:00", "alpha"}))
                       lv.Items.Add(New ListViewItem(New String() {"9.50 GB", "not a date", "Beta"}))
                       lv.Items.Add(New ListViewItem(New String() {"100 GB", "2009-12-31 23:00", "gamma"}))
                       Main.SortMyListView(lv, 0, True)
                       ' The numeric comparison puts 9.50 before 10.00 before 100, whereas text
                       ' order would put "10.00 GB" first.
                       Assert.Equal(New String() {"9.50 GB", "10.00 GB", "100 GB"}, Col(lv, 0))
                       Main.SortMyListView(lv, 0, False)
                       Assert.Equal(New String() {"100 GB", "10.00 GB", "9.50 GB"}, Col(lv, 0))
                       Main.SortMyListView(lv, 1, False)
                       ' The unparsable value is expected first, and the two dates in time order.
                       Assert.Equal(New String() {"not a date", "2009-12-31 23:00", "2010-05-01 10:00"}, Col(lv, 1))
                       Main.SortMyListView(lv, 0, False, True)
                       Assert.Equal(New String() {"9.50 GB", "10.00 GB", "100 GB"}, Col(lv, 0))
                       ' a column without a sort type is left alone unless the sort is forced
                       Main.SortMyListView(lv, 2, False)
                       ' The rows keep the order the previous sort left them in.
                       Assert.Equal(New String() {"Beta", "alpha", "gamma"}, Col(lv, 2))
                       Main.SortMyListView(lv, 2, False, False, True)
                       ' The expected order ignores case: text compared ordinally would put "Beta"
                       ' before "alpha".
                       Assert.Equal(New String() {"alpha", "Beta", "gamma"}, Col(lv, 2))
                       ' The forced sort is expected to leave the Tag "String" on the untagged
                       ' column.
                       Assert.Equal("String", lv.Columns(2).Tag)
                   End Using
               End Sub)
    End Sub

End Class
