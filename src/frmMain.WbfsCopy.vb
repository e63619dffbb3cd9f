' Turns the games selected in the active list tab into job rows in the queue list lv2; none of
' these handlers copies anything itself. The WBFS handler queues one row per game holding a
' command-line argument string. The two Copy To handlers look in each game's folder (column 6) for
' its .wbf* and matching .txt files and queue one row per file, with a "source;target" payload.
' When a target file already exists, the shared mmsgbox prompt decides whether it is overwritten,
' and its dlgResult carries yes-to-all or no-to-all across the whole batch until the handler
' clears it at the end.
Imports System.Drawing.Color
Imports System.ComponentModel
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "AddtoWBFSPartition"

    ''' <summary>
    ''' Populate_WBFS_Drives(0) fills select_drive.lv1 with the partitions it finds; an empty list
    ''' means there is no partition to add to, so the handler warns and stops before showing the
    ''' picker. wbfsDrive is read only after the dialog closes.
    ''' </summary>
    Private Sub AddFilesToWBFSPartitionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFilesToWBFSPartitionToolStripMenuItem.Click

        'checks to see if there are any WBFS partitions found
        Populate_WBFS_Drives(0)
        select_drive.Text = langConst36
        If select_drive.lv1.Items.Count <= 0 Then
            MsgBox(langConst07, MsgBoxStyle.Critical, langConst02)
            Exit Sub
        End If

        If select_drive.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then Exit Sub

        ' Left untyped so either list view can be used through late binding; only tab indexes 0
        ' and 1 assign it.
        Dim lvid

        If MyTabControl1.SelectedIndex = 0 Then
            lvid = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            lvid = lv6
        End If

        Dim lviFile As ListViewItem
        Dim sArgu As String = Nothing

        ' Each argument is the copy options, the quoted drive, then add_wbfs and the quoted file
        ' path, built from column 6 passed through Handle_Backslash mode 1 with column 7 appended
        ' directly.
        For Each lviFile In lvid.SelectedItems
            sArgu = Get_Copy_Options() & " "
            sArgu += """"c & Handle_Backslash(wbfsDrive, 0) & """"c
            sArgu += " add_wbfs """ & Handle_Backslash(lviFile.SubItems(6).Text, 1) & lviFile.SubItems(7).Text & """"c
            ' Queue row layout used by every handler here: column 0, column 1, status "Queued",
            ' job type, and the payload the job needs (argument string, "source;target" pair, or
            ' directory path).
            lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Add to WBFS Drive", sArgu}))
        Next

    End Sub
#End Region

#Region "Copy To (copy files using free space)"

    Private Sub CopyToToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToToolStripMenuItem1.Click

        fbd3.Description = langConst08
        If fbd3.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Timer1.Start()
            Exit Sub
        End If

        Dim lvid

        'allows to check all of the listviews (normal/multi) without having to write out the code
        'places all selected items into the copy up queue - directly adjusting the listview on the screen
        If MyTabControl1.SelectedIndex = 0 Then
            lvid = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            lvid = lv6
        End If

        ' Set to 1 when any selected item's folder equals the destination; it only triggers one
        ' message after the loop and does not stop the other items from being queued.
        Dim iduplicates As Integer = 0
        Dim wbfsdir As IO.DirectoryInfo
        Dim lviFile As ListViewItem

        Dim sourcepath As String
        Dim allCopied As String
        Dim targetpath As String

        For Each lviFile In lvid.SelectedItems


            sourcepath = Handle_Backslash(lviFile.SubItems(6).Text, 1)
            allCopied = Nothing
            targetpath = Handle_Backslash(fbd3.SelectedPath, 1)

            ' An exact string comparison after both sides go through Handle_Backslash mode 1; a
            ' match is logged to lv4 with the current time and the item is skipped.
            If sourcepath = targetpath Then
                iduplicates = 1
                lv4.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Copy Files", "Error - Source and destination directories are the same", Now}))
                Continue For
            End If
            wbfsdir = My.Computer.FileSystem.GetDirectoryInfo(sourcepath)

            ' The pattern is column 0 followed by ".wbf*", so for a prefix "ABC" it matches both
            ' "ABC.wbfs" and "ABC.wbf1", and each part is queued as its own copy into the chosen
            ' folder under the same name.
            For Each wbffile In wbfsdir.GetFiles(lviFile.SubItems(0).Text & ".wbf*")
                allCopied = wbffile.FullName & ";" & Handle_Backslash(fbd3.SelectedPath, 1) & wbffile.Name

                If Check_For_Duplicate_File(Handle_Backslash(fbd3.SelectedPath, 1) & wbffile.Name) = True Then

                    ' dlgResult is shared state. After "yestoall" or "notoall" no further prompts
                    ' appear for the rest of this handler's run, including the .txt loop and later
                    ' items. "yes" is cleared after queuing, so the next conflict prompts again.
                    ' Any other answer queues nothing and prompts again next time.
                    If mmsgbox.dlgResult <> "notoall" AndAlso mmsgbox.dlgResult <> "yestoall" Then
                        mmsgbox.mbox(langConst00 & " " & wbffile.Name & " " & langConst01, langConst02)
                        Application.DoEvents()
                    End If

                    If mmsgbox.dlgResult = "yestoall" Then
                        lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Copy File - Overwrite", allCopied}))
                    ElseIf mmsgbox.dlgResult = "notoall" Then
                        'do nothing
                    ElseIf mmsgbox.dlgResult = "yes" Then
                        lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Copy File - Overwrite", allCopied}))
                        mmsgbox.dlgResult = Nothing
                    End If

                Else
                    lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Copy File", allCopied}))
                End If

            Next

            ' Matches text files that start with the same prefix, e.g. "ABC.txt" or
            ' "ABC_info.txt", using the same overwrite rules as the loop above.
            For Each wbffile In wbfsdir.GetFiles(lviFile.SubItems(0).Text & "*.txt")
                allCopied = wbffile.FullName & ";" & Handle_Backslash(fbd3.SelectedPath, 1) & wbffile.Name

                If Check_For_Duplicate_File(Handle_Backslash(fbd3.SelectedPath, 1) & wbffile.Name) = True Then

                    If mmsgbox.dlgResult <> "notoall" AndAlso mmsgbox.dlgResult <> "yestoall" Then
                        mmsgbox.mbox(langConst00 & " " & wbffile.Name & " " & langConst01, langConst02)
                    End If

                    If mmsgbox.dlgResult = "yestoall" Then
                        lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Copy File - Overwrite", allCopied}))
                    ElseIf mmsgbox.dlgResult = "notoall" Then
                        'do nothing
                    ElseIf mmsgbox.dlgResult = "yes" Then
                        lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Copy File - Overwrite", allCopied}))
                        mmsgbox.dlgResult = Nothing
                    End If

                Else
                    lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Copy File", allCopied}))
                End If

            Next

        Next


        ' Clearing dlgResult on both exit paths makes the next menu action prompt afresh instead
        ' of inheriting a yes-to-all or no-to-all from this run.
        If iduplicates = 1 Then
            iduplicates = 0
            mmsgbox.dlgResult = Nothing
            MsgBox(langConst09, MsgBoxStyle.Critical, langConst02)
            Exit Sub
        End If

        mmsgbox.dlgResult = Nothing


    End Sub


#End Region

#Region "Copy To Create Directory"

    ''' <summary>
    ''' Works like Copy To, but each game gets its own subfolder under the chosen path, named column
    ''' 0, an underscore, then column 1 with spaces turned into underscores; for "ABC" and "Some
    ''' Game" that gives "ABC_Some_Game".
    ''' </summary>
    Private Sub CopyToCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToCToolStripMenuItem.Click


        fbd3.Description = langConst10
        If fbd3.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Timer1.Start()
            Exit Sub
        End If

        Dim iduplicates As Integer = 0
        Dim wbfsdir As IO.DirectoryInfo


        Dim lvid

        'allows to check all of the listviews (normal/multi) without having to write out the code
        'places all selected items into the copy up queue - directly adjusting the listview on the screen
        If MyTabControl1.SelectedIndex = 0 Then
            lvid = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            lvid = lv6
        End If

        Dim lviFile As ListViewItem
        Dim sourcepath As String
        Dim allCopied As String
        Dim gameFolderName As String
        Dim targetGamePath As String

        For Each lviFile In lvid.SelectedItems

            sourcepath = Handle_Backslash(lviFile.SubItems(6).Text, 1)
            allCopied = Nothing

            gameFolderName = lviFile.SubItems(0).Text & "_" & lviFile.SubItems(1).Text.Replace(" ", "_")
            targetGamePath = Handle_Backslash(fbd3.SelectedPath, 1) & gameFolderName

            ' With an empty column 1 the name would end in a bare underscore ("ABC_"), so that one
            ' trailing character is dropped to give "ABC".
            If Microsoft.VisualBasic.Right(targetGamePath, 1) = "_" Then
                targetGamePath = targetGamePath.Remove(targetGamePath.Length - 1)
            End If

            ' Compared against the game subfolder, not the chosen folder, so this only catches a
            ' source that already is that exact subfolder.
            If sourcepath = Handle_Backslash(targetGamePath, 1) Then
                iduplicates = 1
                lv4.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Copy Files", "Error - Source and destination directories are the same", Now}))
                Continue For
            End If

            wbfsdir = My.Computer.FileSystem.GetDirectoryInfo(sourcepath)


            ' The directory is checked when the row is queued, not when the job runs. A "Create
            ' Directory" row is added only if the folder is missing now, and it goes into lv2
            ' ahead of that game's file rows.
            If Not System.IO.Directory.Exists(targetGamePath) Then
                lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Create Directory", targetGamePath}))
            End If

            For Each wbffile In wbfsdir.GetFiles(lviFile.SubItems(0).Text & ".wbf*")
                allCopied = wbffile.FullName & ";" & Handle_Backslash(targetGamePath, 1) & wbffile.Name

                ' Conflicts are checked inside the game subfolder, so a file of the same name
                ' elsewhere under the chosen path does not trigger a prompt.
                If Check_For_Duplicate_File(Handle_Backslash(targetGamePath, 1) & wbffile.Name) = True Then

                    If mmsgbox.dlgResult <> "notoall" AndAlso mmsgbox.dlgResult <> "yestoall" Then
                        mmsgbox.mbox(langConst00 & " " & wbffile.Name & " " & langConst01, langConst02)
                        Application.DoEvents()
                    End If

                    If mmsgbox.dlgResult = "yestoall" Then
                        lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Copy File - Overwrite", allCopied}))
                    ElseIf mmsgbox.dlgResult = "notoall" Then
                        'do nothing
                    ElseIf mmsgbox.dlgResult = "yes" Then
                        lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Copy File - Overwrite", allCopied}))
                        mmsgbox.dlgResult = Nothing
                    End If

                Else
                    lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Copy File", allCopied}))
                End If

            Next

            For Each wbffile In wbfsdir.GetFiles(lviFile.SubItems(0).Text & "*.txt")
                allCopied = wbffile.FullName & ";" & Handle_Backslash(targetGamePath, 1) & wbffile.Name

                If Check_For_Duplicate_File(Handle_Backslash(targetGamePath, 1) & wbffile.Name) = True Then

                    If mmsgbox.dlgResult <> "notoall" AndAlso mmsgbox.dlgResult <> "yestoall" Then
                        mmsgbox.mbox(langConst00 & " " & wbffile.Name & " " & langConst01, langConst02)
                    End If

                    If mmsgbox.dlgResult = "yestoall" Then
                        lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Copy File - Overwrite", allCopied}))
                    ElseIf mmsgbox.dlgResult = "notoall" Then
                        'do nothing
                    ElseIf mmsgbox.dlgResult = "yes" Then
                        lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Copy File - Overwrite", allCopied}))
                        mmsgbox.dlgResult = Nothing
                    End If

                Else
                    lv2.Items.Add(New ListViewItem(New String() {lviFile.SubItems(0).Text, lviFile.SubItems(1).Text, "Queued", "Copy File", allCopied}))
                End If

            Next

        Next


        ' A same-folder error gives one message for the whole batch, and rows for the other items
        ' stay queued.
        If iduplicates = 1 Then
            iduplicates = 0
            mmsgbox.dlgResult = Nothing
            MsgBox(langConst09, MsgBoxStyle.Critical, langConst02)
            Exit Sub
        End If


        mmsgbox.dlgResult = Nothing

    End Sub

#End Region

End Class
