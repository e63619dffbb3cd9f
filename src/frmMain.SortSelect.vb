Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "ListView Handling"
#Region "Sorting ListView"

    Sub lv4_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lv4.ColumnClick
        ' ForceSort is True, so columns without a sort type in their Tag sort as strings instead
        ' of being ignored.
        SortMyListView(lv4, e.Column, False, False, True)
    End Sub

    Sub lv5_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lv5.ColumnClick
        SortMyListView(lv5, e.Column, False, False, True)
    End Sub

    ''' <summary>
    ''' Resorts a ListView control in either ascending or descending order
    ''' </summary>
    ''' <param name="ListViewToSort">Reference to the ListView control to sort.</param>
    ''' <param name="ColumnNumber">Column of the ListView to sort by.</param>
    ''' <param name="SortAsc">Set to True to sort ascending; False to sort descending.</param>
    ''' <param name="Resort">Set to True if simply resorting the current sort order; if
    ''' setting to True, ColumnNumber is ignored</param>
    ''' <param name="ForceSort">Set to True to force a sort if the column doesn't have a
    ''' preset Tag; if this is False, then this routine simply returns without 
    ''' changing anything if the Tag is missing.</param>
    ''' <remarks>If the ColumnHeader.Tag property contains the sort type of the data in
    ''' that column ("Numeric", "String", or "Date") data in that column will be parsed
    ''' accordingly before being sorted.</remarks>
    Public Sub SortMyListView(ByVal ListViewToSort As ListView, ByVal ColumnNumber As _
        Integer, ByVal SortAsc As Boolean, Optional ByVal Resort As Boolean = False, _
        Optional ByVal ForceSort As Boolean = False)
        ' These Static values live as long as the form and remember the list they belong to, so
        ' clicking column 2 of lv5 right after column 2 of lv4 starts ascending.
        Static LastColumnClicked As Integer = -1
        Static LastSortOrder As SortOrder = SortOrder.Ascending
        Static LastListSorted As ListView = Nothing
        Dim NewSortOrder As SortOrder

        If Resort Then

            NewSortOrder = LastSortOrder

        ElseIf LastColumnClicked = ColumnNumber AndAlso LastListSorted Is ListViewToSort Then

            ' Sorting on the same column as last time. If the last sort order was ascending,
            ' set a descending sort order for this time. If the last sort order was 
            ' descending, set an ascending sort order for this time.
            If LastSortOrder = SortOrder.Ascending Then
                NewSortOrder = SortOrder.Descending
            Else
                NewSortOrder = SortOrder.Ascending
            End If

        Else

            ' Sorting on a different column than last time, so set the ascending sort order.
            NewSortOrder = SortOrder.Ascending

        End If

        ' SortAsc overrides the toggle, and Ascending is still saved as the last order, so a
        ' following click on the same column without SortAsc sorts descending.
        If SortAsc Then

            ' Force the sort order to be ascending on this sort.
            NewSortOrder = SortOrder.Ascending

        End If

        ' Check the Tag of the column; if no sort type is defined, exit the routine or
        ' force the sort type.
        If String.IsNullOrEmpty(ListViewToSort.Columns(ColumnNumber).Tag) Then

            ' The "String" tag is written into the column for good, so later calls use the string
            ' sort even without ForceSort.
            If ForceSort Then

                ' Forcing a string sort.
                ListViewToSort.Columns(ColumnNumber).Tag = "String"

            Else

                Exit Sub

            End If

        End If

        ' Set the ListViewItem.Sorter property to a new ListViewItemComparer
        ' object.
        Select Case ListViewToSort.Columns(ColumnNumber).Tag.ToString
            ' Each sorter assignment below sorts the items at once. Tag values other than these
            ' three set no sorter, yet the column and order are still recorded afterwards.
            Case "Numeric"
                ' Sort by a number
                ListViewToSort.ListViewItemSorter = New ListViewNumericSort(ColumnNumber, NewSortOrder)
            Case "Date"
                ' Sort by a date
                ListViewToSort.ListViewItemSorter = New ListViewDateSort(ColumnNumber, NewSortOrder)
            Case "String"
                ' Sort by a string
                ListViewToSort.ListViewItemSorter = New ListViewStringSort(ColumnNumber, NewSortOrder)
        End Select

        ' Save the current sort order.
        LastColumnClicked = ColumnNumber
        LastSortOrder = NewSortOrder
        LastListSorted = ListViewToSort

        ' Set to nothing so it doesn't always sort.
        ListViewToSort.ListViewItemSorter = Nothing

    End Sub
#End Region
#End Region

#Region "Select All WBFS"
    Private Sub Gb32kSplitToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gb32kSplitToolStripMenuItem4.Click
        fbd3.Description = language.langConst18
        If fbd3.ShowDialog() = DialogResult.Cancel Then Exit Sub
        Dim mylist As Object
        If MyTabControl1.SelectedIndex = 0 Then
            mylist = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            mylist = lv6
        End If

        Dim extract_command As String = Nothing
        Dim base_Dir As String = Handle_Backslash(fbd3.SelectedPath, 1)

        For Each i As ListViewItem In mylist.SelectedItems
            ' Example: ID "ABCD01" and title "My Game" give base_Dir & "ABCD01_My_Game".
            Dim extDir As String = base_Dir & i.SubItems(0).Text & "_" & i.SubItems(1).Text.Replace(" ", "_")
            ' Only one trailing "_" is removed, so an empty title gives "ABCD01" rather than
            ' "ABCD01_".
            If Strings.Right(extDir, 1) = "_" Then extDir = extDir.Remove(extDir.Length - 1)
            If Not IO.Directory.Exists(extDir) Then
                ' Added only when the folder is missing, and always ahead of this title's extract
                ' entry in lv2.
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Create Directory", extDir}))
            End If

            ' The queue row holds the whole command line: options, the quoted source path from
            ' column 6, then extract_wbfs with the ID and the quoted target folder.
            extract_command = Get_Copy_Options() & " -2 -b "
            extract_command += """" & Handle_Backslash(i.SubItems(6).Text, 0) & """"
            extract_command += " extract_wbfs " & i.SubItems(0).Text & " " & """" & Handle_Backslash(extDir, 0) & """"
            ' A plain extract is queued only when <ID>.wbfs is not yet in the target folder.
            ' Otherwise the user decides whether to overwrite.
            If Not IO.File.Exists(Handle_Backslash(extDir, 1) & i.SubItems(0).Text & ".wbfs") Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .wbfs File", extract_command}))
            Else
                ' dlgResult keeps its value between titles. After "yestoall" or "notoall" no more
                ' prompts appear in this run, and every remaining existing file is overwritten or
                ' skipped alike.
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " & i.SubItems(0).Text & ".wbfs " & language.langConst01, language.langConst02)
                    Application.DoEvents()
                End If
                If mmsgbox.dlgResult = "yestoall" Then
                    ' Overwrite entries carry the command followed by ";" and the target folder.
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .wbfs File - Overwrite", extract_command + ";" & Handle_Backslash(extDir, 0)}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .wbfs File - Overwrite", extract_command + ";" & Handle_Backslash(extDir, 0)}))
                    ' Cleared so the next existing file asks again.
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        ' Cleared so the next run starts with a prompt.
        mmsgbox.dlgResult = Nothing
    End Sub

    Private Sub Gb32kSplitToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gb32kSplitToolStripMenuItem5.Click
        fbd3.Description = language.langConst18
        If fbd3.ShowDialog() = DialogResult.Cancel Then Exit Sub
        Dim mylist As Object
        If MyTabControl1.SelectedIndex = 0 Then
            mylist = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            mylist = lv6
        End If

        Dim extract_command As String = Nothing
        Dim base_Dir As String = Handle_Backslash(fbd3.SelectedPath, 1)

        For Each i As ListViewItem In mylist.SelectedItems
            Dim extDir As String = base_Dir & i.SubItems(0).Text & "_" & i.SubItems(1).Text.Replace(" ", "_")
            If Strings.Right(extDir, 1) = "_" Then extDir = extDir.Remove(extDir.Length - 1)
            If Not IO.Directory.Exists(extDir) Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Create Directory", extDir}))
            End If

            ' This handler matches Gb32kSplitToolStripMenuItem4_Click except for "-4" in place of
            ' "-2".
            extract_command = Get_Copy_Options() & " -4 -b "
            extract_command += """" & Handle_Backslash(i.SubItems(6).Text, 0) & """"
            extract_command += " extract_wbfs " & i.SubItems(0).Text & " " & """" & Handle_Backslash(extDir, 0) & """"
            If Not IO.File.Exists(Handle_Backslash(extDir, 1) & i.SubItems(0).Text & ".wbfs") Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .wbfs File", extract_command}))
            Else
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " & i.SubItems(0).Text & ".wbfs " & language.langConst01, language.langConst02)
                    Application.DoEvents()
                End If
                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .wbfs File - Overwrite", extract_command + ";" & Handle_Backslash(extDir, 0)}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .wbfs File - Overwrite", extract_command + ";" & Handle_Backslash(extDir, 0)}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        mmsgbox.dlgResult = Nothing
    End Sub
#End Region

#Region "New TMD methods"
    Private Sub SubdirectoriesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubdirectoriesToolStripMenuItem.Click
        ' Saved right away. Select_All_Folder passes this flag to GetFilesRecursive.
        myset_recurse = Swap_Boolean(myset_recurse)
        Save_Settings()
        Select_Checked_Menus()
    End Sub
#End Region

#Region "Select All From Other Collection"
    Private Sub Select_All_Folder(ByVal gmType As String)

        ' Clearing the path keeps the dialog from opening at the folder chosen last time.
        fbdTmp.SelectedPath = Nothing
        fbdTmp.Description = language.langConst19
        If fbdTmp.ShowDialog() = DialogResult.Cancel Then Exit Sub
        lvTmp.Items.Clear()

        Dim matching_items As Object
        Dim MyFilter As String = ""
        ' The callers pass only ".wbfs" and ".iso". Any other gmType leaves the filter empty and
        ' skips both checks below.
        If gmType = ".wbfs" Then
            MyFilter = "wbfs"
        ElseIf gmType = ".iso" Then
            MyFilter = "iso"
        End If
        Progress.Label1.Text = language.langConst20
        Progress.Show(Me)
        Application.DoEvents()

        Dim sFiles As List(Of String) = GetFilesRecursive(fbdTmp.SelectedPath, MyFilter, myset_recurse)

        Progress.Label1.Text = language.langConst21 & " " & sFiles.Count & " " & language.langConst22

        Progress.ProgressBar1.Maximum = sFiles.Count
        Progress.ProgressBar1.Value = 0
        Application.DoEvents()
        Dim gameID As String
        Dim GameTitle As String
        gameID = Nothing
        GameTitle = Nothing
        Application.DoEvents()

        For Each sFile As String In sFiles
            Dim currentFile As New FileInfo(sFile)

            If gmType = ".wbfs" Then
                If Check_Magic(sFile, Nothing, "wbfs") = False Then
                    Continue For
                End If
            ElseIf gmType = ".iso" Then
                If Check_Magic(sFile, Nothing, "iso") = False Then
                    Continue For
                End If
            End If

            If gmType = ".wbfs" Then
                If Get_Game_Info(currentFile.FullName, gameID, GameTitle, "wbfs") = False Then
                    Continue For
                End If
            ElseIf gmType = ".iso" Then
                If Get_Game_Info(currentFile.FullName, gameID, GameTitle, "iso") = False Then
                    Continue For
                End If
            End If

            lvTmp.Items.Add(New ListViewItem(New String() {gameID}))
            ' Skipped files don't advance the bar, so it can stop short of Maximum.
            Progress.ProgressBar1.Value += 1
        Next

        Progress.Close()
        Progress.ProgressBar1.Value = 0

        If MyTabControl1.SelectedIndex = 0 Then
            matching_items = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            matching_items = lv6
        End If
        Dim exists As Boolean
        ' A title is selected only when its ID, compared ignoring case, is absent from lvTmp. All
        ' others are deselected, so an empty folder selects every title.
        For Each i As ListViewItem In matching_items.Items 'Cycle through all items in list
            i.Selected = False 'Deselect Item
            exists = False 'Reset Exists
            For x = 0 To lvTmp.Items.Count - 1 'Cycle through all source items
                If lvTmp.Items(x).SubItems(0).Text.ToLower = i.SubItems(0).Text.ToLower Then
                    exists = True
                    Exit For
                End If
            Next
            If exists = False Then 'If Item Does Not Exist
                i.Selected = True
            End If
        Next
        MsgBox(matching_items.SelectedItems.Count.ToString & " " & language.langConst23, vbInformation, language.langConst39)
    End Sub

    ''' <summary>
    ''' Selects the titles in the current tab's list whose ID is missing from the other tab's list.
    ''' </summary>
    Private Sub Select_All_List()
        Dim matching_items As Object
        Dim matching_titles As Object
        If MyTabControl1.SelectedIndex = 0 Then
            matching_items = lv1
            matching_titles = lv6
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            matching_items = lv6
            matching_titles = lv1
        End If
        Dim exists As Boolean
        For Each i As ListViewItem In matching_items.Items 'Cycle through all items in list
            i.Selected = False 'Deselect Item
            exists = False 'Reset Exists
            For x As Integer = 0 To matching_titles.Items.Count - 1 'Cycle through all source items
                If matching_titles.Items(x).SubItems(0).Text.ToLower = i.SubItems(0).Text.ToLower Then
                    exists = True
                    Exit For
                End If
            Next
            If exists = False Then 'If Item Does Not Exist
                i.Selected = True
            End If
        Next
        MsgBox(matching_items.SelectedItems.Count.ToString & " " & language.langConst23, vbInformation, language.langConst39)
    End Sub

    Private Sub Select_All_WBFS()
        Dim myDrive As String = ""
        lvTmp.Items.Clear()
        Populate_WBFS_Drives(0)
        select_drive.Text = language.langConst36
        ' With no partition found, the drive dialog is never shown.
        If select_drive.lv1.Items.Count <= 0 Then
            MsgBox(language.langConst07, MsgBoxStyle.Critical, language.langConst02)
            Exit Sub
        Else
            If select_drive.ShowDialog(Me) = DialogResult.Cancel Then Exit Sub
        End If
        myDrive = Handle_Backslash(wbfsDrive, 0)
        Get_Wbfs_App()
        ' The listing is written to swfmout.dat in the current working directory. The final True
        ' makes Shell wait for the command to end, so the file is complete before it is read.
        Shell("cmd /c wbfs_file.exe " & myDrive & " ls>swfmout.dat", AppWinStyle.Hide, True)
        Dim TMDIDFILE As String = "swfmout.dat"
        Dim file_info As New IO.StreamReader(TMDIDFILE)
        Dim gameID As String
        Dim strLine As String
        Do While file_info.Peek <> -1
            strLine = file_info.ReadLine & vbNewLine
            ' Only lines whose 8th character is ":" count. The first line that doesn't match ends
            ' the reading and deletes swfmout.dat, so any later lines of the listing are ignored.
            If Mid(strLine, 8, 1) <> ":" Then
                file_info.Close()
                If File.Exists(TMDIDFILE) = True Then File.Delete(TMDIDFILE)
                Exit Do
            End If
            If strLine.Length > 5 Then
                ' The first six characters of a kept line are taken as the ID.
                gameID = Microsoft.VisualBasic.Left(strLine, 6)
                lvTmp.Items.Add(New ListViewItem(New String() {gameID}))
            End If
        Loop
        file_info.Close()

        Dim matching_items As Object
        If MyTabControl1.SelectedIndex = 0 Then
            matching_items = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            matching_items = lv6
        End If

        Dim exists As Boolean
        For Each i As ListViewItem In matching_items.Items 'Cycle through all items in list
            i.Selected = False 'Deselect Item
            exists = False 'Reset Exists
            For x = 0 To lvTmp.Items.Count - 1 'Cycle through all source items
                If lvTmp.Items(x).SubItems(0).Text.ToLower = i.SubItems(0).Text.ToLower Then
                    exists = True
                    Exit For
                End If
            Next
            If exists = False Then 'If Item Does Not Exist
                i.Selected = True
            End If
        Next
        MsgBox(matching_items.SelectedItems.Count.ToString & " " & language.langConst23, vbInformation, language.langConst39)
    End Sub

    Private Sub SelectAllTitlesNotInFolderXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllTitlesNotInFolderXToolStripMenuItem.Click
        Select_All_Folder(".wbfs")
    End Sub

    Private Sub SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem.Click
        Select_All_WBFS()
    End Sub

    Private Sub SelectAllTitlesNotInFolderXToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllTitlesNotInFolderXToolStripMenuItem1.Click
        Select_All_Folder(".iso")
    End Sub

    ''' <summary>
    ''' Both partition menu items run the same check. The list checked depends only on the selected
    ''' tab.
    ''' </summary>
    Private Sub SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem1.Click
        Select_All_WBFS()
    End Sub
#End Region

End Class
