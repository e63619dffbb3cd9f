' Drives the two game lists on the first two tabs (lv1 on tab 0, lv6 on tab 1) and the menus that
' act on them. Right-click picks one of three context menus from a row's column text and swaps
' which member of each "select all not in list" pair is visible. Double-click passes the row's
' first column to XML_Parse and opens tab 3; hovering calls Populate_Picturebox, and leaving
' clears PictureBox1 unless tab 3 is open. Cover menus go through Covers_Job, the WBFS transfer
' queues rows into lv2, and Update_Statusbar copies the List_A_/List_B_ strings for whichever
' list's tab is open.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Display strings for list A (tab 0) and list B (tab 1), read only by Update_Statusbar and
    ''' never parsed as numbers in this class.
    ''' </summary>
    Public List_A_Size As String
    Public List_B_Size As String
    Public List_A_Used As String
    Public List_B_Used, List_A_Free, List_B_Free As String

    ''' <summary>
    ''' Three pairs of menu items (ListA/ListB2, ListB/ListB1, ListA1/ListB3), each pair toggled
    ''' together just before cmsiso, cmswbfs or cmswbfsdrive is shown.
    ''' </summary>
    Friend WithEvents SelectAllTitlesNotInListBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllTitlesNotInListBToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllTitlesNotInListAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllTitlesNotInListBToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllTitlesNotInListAToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllTitlesNotInListBToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Filled by Update_Statusbar with the size, used and free strings of the open tab's list.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel13 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel15 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel17 As System.Windows.Forms.ToolStripStatusLabel

    Private Sub lv1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lv1.MouseClick
        ' List A shows the other "select all not in list" item of each pair that List B shows.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Column index 4 is matched exactly and case-sensitively, so ".iso", ".wbfs" and
            ' "WBFS" are separate cases and any other text shows no menu; only the first selected
            ' row decides.
            If lv1.SelectedItems(0).SubItems(4).Text = ".iso" Then
                SelectAllTitlesNotInListAToolStripMenuItem.Visible = False
                SelectAllTitlesNotInListBToolStripMenuItem2.Visible = True
                cmsiso.Show(MousePosition)
            ElseIf lv1.SelectedItems(0).SubItems(4).Text = ".wbfs" Then
                SelectAllTitlesNotInListBToolStripMenuItem.Visible = False
                SelectAllTitlesNotInListBToolStripMenuItem1.Visible = True
                cmswbfs.Show(MousePosition)
            ElseIf lv1.SelectedItems(0).SubItems(4).Text = "WBFS" Then
                SelectAllTitlesNotInListAToolStripMenuItem1.Visible = False
                SelectAllTitlesNotInListBToolStripMenuItem3.Visible = True
                cmswbfsdrive.Show(MousePosition)
            End If
        End If
    End Sub

    Private Sub lv1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lv1.MouseDoubleClick
        ' Label2 gets columns 0 and 1 joined by one space, e.g. "X" and "Y" give "X Y".
        Label2.Text = lv1.SelectedItems(0).SubItems(0).Text + " " + lv1.SelectedItems(0).SubItems(1).Text
        XML_Parse(lv1.SelectedItems(0).SubItems(0).Text)
        ' Tab 3 is the one both MouseLeave handlers check, so the picture is kept once this switch
        ' happens.
        MyTabControl1.SelectedIndex = 3
    End Sub

    Private Sub lv1_MouseLeave(sender As Object, e As System.EventArgs) Handles lv1.MouseLeave
        ' Any tab other than 3 clears the hover picture when the pointer leaves the list.
        If MyTabControl1.SelectedIndex <> 3 Then
            PictureBox1.Image = Nothing
        End If
    End Sub

    Private Sub lv1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lv1.MouseMove
        ' Runs on every mouse move and passes the list itself, so the same routine serves lv1 and
        ' lv6.
        Populate_Picturebox(lv1)
    End Sub

    Private Sub lv6_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lv6.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Same three cases as lv1_MouseClick with each pair's visibility reversed, so both
            ' lists share the three context menus.
            If lv6.SelectedItems(0).SubItems(4).Text = ".iso" Then
                SelectAllTitlesNotInListAToolStripMenuItem.Visible = True
                SelectAllTitlesNotInListBToolStripMenuItem2.Visible = False
                cmsiso.Show(MousePosition)

            ElseIf lv6.SelectedItems(0).SubItems(4).Text = ".wbfs" Then
                SelectAllTitlesNotInListBToolStripMenuItem.Visible = True
                SelectAllTitlesNotInListBToolStripMenuItem1.Visible = False
                cmswbfs.Show(MousePosition)

            ElseIf lv6.SelectedItems(0).SubItems(4).Text = "WBFS" Then
                SelectAllTitlesNotInListAToolStripMenuItem1.Visible = True
                SelectAllTitlesNotInListBToolStripMenuItem3.Visible = False
                cmswbfsdrive.Show(MousePosition)

            End If
        End If

    End Sub

    Private Sub lv6_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lv6.MouseDoubleClick

        ' Same steps as the lv1 double-click, with column 0 read once into Game_Code.
        Dim Game_Code As String = lv6.SelectedItems(0).SubItems(0).Text
        Label2.Text = Game_Code + " " + lv6.SelectedItems(0).SubItems(1).Text
        XML_Parse(Game_Code)
        MyTabControl1.SelectedIndex = 3
    End Sub

    Private Sub lv6_MouseLeave(sender As Object, e As System.EventArgs) Handles lv6.MouseLeave
        If MyTabControl1.SelectedIndex <> 3 Then
            PictureBox1.Image = Nothing
        End If
    End Sub

    Private Sub lv6_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lv6.MouseMove
        Populate_Picturebox(lv6)
    End Sub

    ''' <summary>
    ''' All six pair items call Select_All_List with no argument, so which item was clicked is not
    ''' passed on.
    ''' </summary>
    Private Sub SelectAllTitlesNotInListBToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SelectAllTitlesNotInListBToolStripMenuItem.Click
        Select_All_List()
    End Sub

    Private Sub SelectAllTitlesNotInListBToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles SelectAllTitlesNotInListBToolStripMenuItem1.Click
        Select_All_List()
    End Sub

    Private Sub SelectAllTitlesNotInListAToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles SelectAllTitlesNotInListAToolStripMenuItem1.Click
        Select_All_List()
    End Sub

    Private Sub SelectAllTitlesNotInListBToolStripMenuItem3_Click(sender As Object, e As System.EventArgs) Handles SelectAllTitlesNotInListBToolStripMenuItem3.Click
        Select_All_List()
    End Sub

    Private Sub SelectAllTitlesNotInListAToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SelectAllTitlesNotInListAToolStripMenuItem.Click
        Select_All_List()
    End Sub

    Private Sub SelectAllTitlesNotInListBToolStripMenuItem2_Click(sender As Object, e As System.EventArgs) Handles SelectAllTitlesNotInListBToolStripMenuItem2.Click
        Select_All_List()
    End Sub

    Private Sub TransferToAnotherWBFSPartitionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TransferToAnotherWBFSPartitionToolStripMenuItem.Click
        ' The drive list is built first; if select_drive.lv1 is then empty, a message is shown and
        ' the dialog never opens.
        Populate_WBFS_Drives(0)

        select_drive.Text = language.langConst36
        If select_drive.lv1.Items.Count <= 0 Then MsgBox(language.langConst07, MsgBoxStyle.Critical, language.langConst02) : Exit Sub
        ' Only Cancel stops here; after any other result wbfsDrive is read as the destination.
        If select_drive.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim Output_Options As String = Nothing
        ' Declared as Object so either list fits; the lowercase member calls below are resolved at
        ' run time. Only tabs 0 and 1 assign it.
        Dim lv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            lv = lv1
        ElseIf Me.MyTabControl1.SelectedIndex = 1 Then
            lv = lv6
        End If

        ' Column index 6 gives the source path; both sides pass through Handle_Backslash with mode
        ' 0 before comparing, so a copy onto the same location is refused.
        If Handle_Backslash(lv.selecteditems(0).subitems(6).text, 0) = Handle_Backslash(wbfsDrive, 0) Then
            MsgBox(language.langConst11, MsgBoxStyle.Critical, language.langConst02)
            Exit Sub
        End If
        For Each item As ListViewItem In lv.SelectedItems
            ' Rebuilt from scratch each pass: copy options, quoted source, then " wbfs_copy <code>
            ' "<dest>"". E.g. options "opts", source S, code C, destination D give: opts "S"
            ' wbfs_copy C "D". The source comes from the first selected row, the code from each
            ' item.
            Output_Options = Get_Copy_Options() & " "
            Output_Options += """"c & Handle_Backslash(lv.selecteditems(0).subitems(6).text, 0) & """"c
            Output_Options += (" wbfs_copy " + item.SubItems(0).Text & " " & """" & Handle_Backslash(wbfsDrive, 0) & """"c)
            ' Each queued row holds code, title, status "Queued", the job label and the full
            ' command text at column index 4.
            lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "WBFS To WBFS Transfer", Output_Options}))
        Next
    End Sub

    Private Sub DonateToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DonateToolStripMenuItem.Click
        MsgBox("If you would like to donate, you can send a gift via paypal to donate@mail.example. Thank you for your support", MsgBoxStyle.Information, "How To Donate")
    End Sub

    Private Sub ShowAllCoversAvailableToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShowAllCoversAvailableToolStripMenuItem.Click
        ' Toggles the covers window; Show(Me) makes this form its owner.
        If Covers_Display.Visible = True Then
            Covers_Display.Hide()
        Else
            Covers_Display.Show(Me)

        End If
    End Sub

    'Menu Covers: cover shown in the main window, the item's Tag (Set_Picturebox_Dimensions saves the setting)
    Private Sub CoverDisplayToolStripMenuItems_Click(sender As System.Object, e As System.EventArgs) Handles HideCoversToolStripMenuItem.Click, ShowFlatCoverToolStripMenuItem.Click, Show3dCoverToolStripMenuItem.Click, ShowDiscCoverToolStripMenuItem.Click, ShowFullCoverToolStripMenuItem.Click
        ' The clicked item's Tag carries the mode, which lets all five items share this handler.
        ' frmMain_Resize is called with Nothing for both arguments, so it must not rely on them;
        ' Select_Checked_Menus runs last, after the setting is applied.
        Set_Picturebox_Dimensions(CType(sender, ToolStripMenuItem).Tag)
        frmMain_Resize(Nothing, Nothing)
        Select_Checked_Menus()
    End Sub

    ''' <summary>
    ''' Queues missing covers ("flat", "3d", "disc", "full", "all") or, for "report", shows the missing
    ''' covers report, of all (lvType 0) or the selected (1) games of the list on the open tab.
    ''' </summary>
    Private Sub Covers_Job(ByVal job As String, ByVal lvType As Integer)
        ' Starts as Nothing so any tab other than 0 or 1 falls through to the message and nothing
        ' is queued.
        Dim lv As MyListView = Nothing
        If MyTabControl1.SelectedIndex = 0 Then lv = lv1
        If MyTabControl1.SelectedIndex = 1 Then lv = lv6
        If lv Is Nothing Then MsgBox(langconst60, MsgBoxStyle.Information, langConst02) : Exit Sub
        ' Only "report" goes to Missing_Covers_Report; every other job string, "all" included, is
        ' passed unchanged to Queue_Images_To_Download with the same lvType.
        If job = "report" Then Missing_Covers_Report(lvType, lv) Else Queue_Images_To_Download(job, lvType, lv)
    End Sub
    Private Sub DownloadAllMissingCoversToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadAllMissingCoversToolStripMenuItem.Click
        ' The twelve handlers below only map menu items to Covers_Job: "all" menus use lvType 0,
        ' "selected" menus lvType 1.
        Covers_Job("all", 0)
    End Sub
    Private Sub DownloadAllMissingFlatCoversToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadAllMissingFlatCoversToolStripMenuItem.Click
        Covers_Job("flat", 0)
    End Sub
    Private Sub DownloadAllMissing3dCoversToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadAllMissing3dCoversToolStripMenuItem.Click
        Covers_Job("3d", 0)
    End Sub
    Private Sub DownloadAllMissingDiscCoversToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadAllMissingDiscCoversToolStripMenuItem.Click
        Covers_Job("disc", 0)
    End Sub
    Private Sub DownloadAllMissingFullCoversToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadAllMissingFullCoversToolStripMenuItem.Click
        Covers_Job("full", 0)
    End Sub
    Private Sub DownloadSelectedMissingCoversToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadSelectedMissingCoversToolStripMenuItem.Click
        Covers_Job("all", 1)
    End Sub
    Private Sub DownloadSelectedMissingFlatCoversToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadSelectedMissingFlatCoversToolStripMenuItem.Click
        Covers_Job("flat", 1)
    End Sub
    Private Sub DownloadSelectedMissing3dCoversToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadSelectedMissing3dCoversToolStripMenuItem.Click
        Covers_Job("3d", 1)
    End Sub
    Private Sub DownloadSelectedMissingDiscCoversToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadSelectedMissingDiscCoversToolStripMenuItem.Click
        Covers_Job("disc", 1)
    End Sub
    Private Sub DownloadSelectedMissingFullCoversToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadSelectedMissingFullCoversToolStripMenuItem.Click
        Covers_Job("full", 1)
    End Sub
    Private Sub ShowMissingCoversReportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShowMissingCoversReportToolStripMenuItem.Click
        Covers_Job("report", 0)
    End Sub
    Private Sub ShowSelectedMissingCoversReportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShowSelectedMissingCoversReportToolStripMenuItem.Click
        Covers_Job("report", 1)
    End Sub


    Sub MeasureText()
        ' Measures each tab title with a Graphics taken from Progress's window handle and sets
        ' HeaderHeight to the largest result plus 30.
        Dim g As Graphics = Graphics.FromHwnd(Progress.Handle)
        ' Fills the Progress control's surface with the form's back colour before measuring.
        g.Clear(Me.BackColor)
        Dim testlength As Integer = 0
        ' Seeded from TabPage1's title; Int truncates here, while the loop lets CInt round, so a
        ' measure of 80.6 seeds 110 but gives 111 in the loop.
        Dim maxlength As Integer = CInt(Int(txtSize(TabPage1.Text, g) + 30))
        For x As Integer = 0 To MyTabControl1.TabCount - 1
            testlength = CInt(txtSize(MyTabControl1.TabPages.Item(x).Text, g) + 30)
            If testlength > maxlength Then maxlength = testlength
        Next
        ' E.g. titles measuring 80 and 112 give a HeaderHeight of 142.
        MyTabControl1.HeaderHeight = maxlength
        ' FromHwnd returns a Graphics this method owns, so it is disposed once measuring ends.
        g.Dispose()
        Me.Refresh()

    End Sub
    Private Sub Update_Statusbar()

        ' And evaluates both sides; values show only when the open tab's list has items, and an
        ' empty list or any other tab clears all five labels.
        If MyTabControl1.SelectedIndex = 0 And lv1.Items.Count > 0 Then
            Me.ToolStripStatusLabel5.Text = List_A_Location
            Me.ToolStripStatusLabel6.Text = CStr(lv1.Items.Count)
            Me.ToolStripStatusLabel13.Text = List_A_Size
            Me.ToolStripStatusLabel15.Text = List_A_Used
            Me.ToolStripStatusLabel17.Text = List_A_Free


        ElseIf MyTabControl1.SelectedIndex = 1 And lv6.Items.Count > 0 Then
            Me.ToolStripStatusLabel5.Text = List_B_Location
            Me.ToolStripStatusLabel6.Text = CStr(lv6.Items.Count)
            Me.ToolStripStatusLabel13.Text = List_B_Size
            Me.ToolStripStatusLabel15.Text = List_B_Used
            Me.ToolStripStatusLabel17.Text = List_B_Free


        Else
            Me.ToolStripStatusLabel5.Text = Nothing
            Me.ToolStripStatusLabel6.Text = Nothing
            Me.ToolStripStatusLabel13.Text = Nothing
            Me.ToolStripStatusLabel15.Text = Nothing
            Me.ToolStripStatusLabel17.Text = Nothing
        End If
    End Sub

End Class
