' Queues disk and WBFS work from the game list's context menu instead of doing it directly. Each
' handler reads the selected rows of the list on the active tab (lv1 for tab 0, lv6 for tab 1).
' For each task it appends a row to lv2 holding the game id, the title, the status "Queued", a
' task name and an argument string. The confirmation answer in mmsgbox.dlgResult is shared across
' the loop. "yestoall" and "notoall" hold for the rest of the selection, "yes" is cleared after
' its item, and every confirming handler clears the answer on exit.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Queues a "Delete File" task for each .iso on disk that belongs to a selected game and that
    ''' the user confirms. Column 6 of the row gives the folder and column 0 the game id.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click

        Dim activelv As Object

        If MyTabControl1.SelectedIndex = 0 Then
            activelv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            activelv = lv6
        End If

        Dim folder As DirectoryInfo

        For Each i As ListViewItem In activelv.SelectedItems

            folder = My.Computer.FileSystem.GetDirectoryInfo(Handle_Backslash(i.SubItems(6).Text, 1))
            ' The pattern is the id followed by a wildcard, so one game can match several files.
            ' For example, id ABCD01 matches both ABCD01.iso and ABCD01_Some_Title.iso, and each
            ' match is confirmed and queued separately.
            For Each foundFile As FileInfo In folder.GetFiles(i.SubItems(0).Text & "*.iso")

                ' The prompt is skipped once a "to all" answer is stored, so that answer covers
                ' the remaining files of every selected game.
                If (mmsgbox.dlgResult <> "notoall") And (mmsgbox.dlgResult <> "yestoall") Then

                    mmsgbox.mbox(language.langConst00 & " " & foundFile.Name & " " & language.langConst16, language.langConst37)
                    Application.DoEvents()        ' yes, no, yes to all
                End If

                If mmsgbox.dlgResult = "yestoall" Then
                    ' The queue row carries the full path of the matched file as its argument,
                    ' plus column 9 of the source row.
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Delete File", foundFile.FullName, i.SubItems(9).Text, Nothing}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Delete File", foundFile.FullName, i.SubItems(9).Text, Nothing}))
                    ' Clearing a single "yes" makes the next file prompt again. A "no" answer
                    ' needs no clearing, because it does not suppress the prompt.
                    mmsgbox.dlgResult = Nothing
                End If

            Next

        Next

        ' Clearing the answer here stops a "to all" choice from carrying into the next menu
        ' action.
        mmsgbox.dlgResult = Nothing

    End Sub
    ''' <summary>
    ''' Fills the drive picker with WBFS drives and lets the user choose one. It then queues an
    ''' "add_iso" command for each selected game and takes the target from wbfsDrive after the
    ''' dialog closes.
    ''' </summary>
    Private Sub AddFilesToWBFSPartitionToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFilesToWBFSPartitionToolStripMenuItem1.Click

        Populate_WBFS_Drives(0)

        select_drive.Text = language.langConst36

        ' With no WBFS drive found, the handler reports an error and queues nothing.
        If select_drive.lv1.Items.Count <= 0 Then
            MsgBox(language.langConst07, MsgBoxStyle.Critical, language.langConst02)
            Exit Sub
        End If

        If select_drive.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Dim activelv As Object

        If MyTabControl1.SelectedIndex = 0 Then
            activelv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            activelv = lv6
        End If

        Dim cmdArgs As String = Nothing

        For Each i As ListViewItem In activelv.SelectedItems

            ' Each command is the copy options, the quoted drive, "add_iso", and the quoted source
            ' file built from folder column 6 and file-name column 7.
            cmdArgs = Get_Copy_Options() & " "
            cmdArgs += Chr(34) & Handle_Backslash(wbfsDrive, 0) & Chr(34)
            cmdArgs += " add_iso " & Chr(34) & Handle_Backslash(i.SubItems(6).Text, 1) & i.SubItems(7).Text & Chr(34)

            ' This row has five columns, one fewer than the delete and convert rows.
            lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Add to WBFS Drive", cmdArgs}))

        Next

    End Sub
    ''' <summary>
    ''' Queues removal of selected games from a WBFS drive. The argument is the drive path and the
    ''' game id joined by a semicolon, for example "&lt;drive&gt;;ABCD01".
    ''' </summary>
    Private Sub DeleteToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem2.Click

        Dim activelv As Object

        If MyTabControl1.SelectedIndex = 0 Then
            activelv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            activelv = lv6
        End If

        For Each i As ListViewItem In activelv.SelectedItems

            Dim tmp As String = Handle_Backslash(i.SubItems(6).Text, 0) & ";" & i.SubItems(0).Text

            If (mmsgbox.dlgResult <> "notoall") And (mmsgbox.dlgResult <> "yestoall") Then
                mmsgbox.mbox(language.langConst38 & " " & i.SubItems(1).Text & " " & language.langConst16, language.langConst37)
                Application.DoEvents()
            End If

            If mmsgbox.dlgResult = "yestoall" Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Delete File From WBFS", tmp, i.SubItems(9).Text, Nothing}))
            ElseIf mmsgbox.dlgResult = "notoall" Then
                Continue For
            ElseIf mmsgbox.dlgResult = "yes" Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Delete File From WBFS", tmp, i.SubItems(9).Text, Nothing}))
                mmsgbox.dlgResult = Nothing
            End If

        Next

        mmsgbox.dlgResult = Nothing

    End Sub

    ''' <summary>
    ''' Converts each selected game to an .iso named after its id, in a folder the user picks.
    ''' </summary>
    Private Sub GameidisoToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GameidisoToolStripMenuItem3.Click

        fbd3.Description = language.langConst17
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Dim activelv As Object

        If MyTabControl1.SelectedIndex = 0 Then
            activelv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            activelv = lv6
        End If

        Dim cmdArgs As String = Nothing
        Dim strisopath As String = Handle_Backslash(fbd3.SelectedPath, 1)

        For Each i As ListViewItem In activelv.SelectedItems

            cmdArgs = Get_Copy_Options() & " "
            cmdArgs += Chr(34) & Handle_Backslash(i.SubItems(6).Text, 1) & i.SubItems(7).Text & Chr(34)
            ' Gives the command the form "<options> "<source>" convert "<folder>ABCD01.iso"".
            cmdArgs += " convert " & Chr(34) & Handle_Backslash(strisopath, 1) & i.SubItems(0).Text & ".iso" & Chr(34)

            ' A missing target is queued without a prompt. An existing one needs confirmation and
            ' is queued as an overwrite task.
            If Not IO.File.Exists(Handle_Backslash(strisopath, 1) & i.SubItems(0).Text & ".iso") Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Create .iso File", cmdArgs, "0", ""}))

            Else
                If (mmsgbox.dlgResult <> "notoall") And (mmsgbox.dlgResult <> "yestoall") Then
                    mmsgbox.mbox(language.langConst00 & " " & i.SubItems(0).Text & ".iso " & language.langConst01, language.langConst02)
                    Application.DoEvents()
                End If

                If mmsgbox.dlgResult = "yestoall" Then
                    ' The overwrite row appends ";" and the target path after the command, so the
                    ' row carries the file to be replaced next to the conversion command.
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Create .iso File - Overwrite", cmdArgs & ";" & Handle_Backslash(strisopath, 1) & i.SubItems(0).Text & ".iso", "0", ""}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Create .iso File - Overwrite", cmdArgs & ";" & Handle_Backslash(strisopath, 1) & i.SubItems(0).Text & ".iso", "0", ""}))
                    mmsgbox.dlgResult = Nothing
                End If

            End If

        Next

        mmsgbox.dlgResult = Nothing

    End Sub
    ''' <summary>
    ''' Works like the id-only conversion, except the file name is the id, an underscore, and the
    ''' title with spaces replaced by underscores.
    ''' </summary>
    Private Sub GameidgametitleisoToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GameidgametitleisoToolStripMenuItem3.Click

        fbd3.Description = language.langConst17
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Dim activelv As Object

        If MyTabControl1.SelectedIndex = 0 Then
            activelv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            activelv = lv6
        End If


        Dim cmdArgs As String = Nothing
        Dim strisopath As String = Handle_Backslash(fbd3.SelectedPath, 1)

        For Each i As ListViewItem In activelv.SelectedItems

            cmdArgs = Get_Copy_Options() & " "
            cmdArgs += Chr(34) & Handle_Backslash(i.SubItems(6).Text, 1) & i.SubItems(7).Text & Chr(34)
            ' For example, id ABCD01 and title "Some Game" give "<folder>ABCD01_Some_Game" before
            ' ".iso" is added.
            Dim strDestination As String = Handle_Backslash(strisopath, 1) & i.SubItems(0).Text & "_" & i.SubItems(1).Text.Replace(" ", "_")

            ' Only one trailing underscore is removed. An empty title therefore yields just the
            ' id, and a title ending in a space loses its final underscore.
            If Strings.Right(strDestination, 1) = "_" Then
                strDestination = strDestination.Remove(strDestination.Length - 1)
            End If

            cmdArgs += " convert " & Chr(34) & strDestination & ".iso" & Chr(34)

            If Not IO.File.Exists(strDestination & ".iso") Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Create .iso File", cmdArgs, "0", ""}))

            Else
                If (mmsgbox.dlgResult <> "notoall") And (mmsgbox.dlgResult <> "yestoall") Then
                    ' The prompt shows only the file name part, cut after the length of the chosen
                    ' folder path.
                    mmsgbox.mbox(language.langConst00 & " " & strDestination.Substring(strisopath.Length) & ".iso " & language.langConst01, language.langConst02)
                    Application.DoEvents()
                End If

                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Create .iso File - Overwrite", cmdArgs & ";" & strDestination & ".iso", "0", ""}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Create .iso File - Overwrite", cmdArgs & ";" & strDestination & ".iso", "0", ""}))
                    mmsgbox.dlgResult = Nothing
                End If

            End If

        Next

        ' Resets the shared answer so the next conversion starts with a prompt.
        mmsgbox.dlgResult = Nothing

    End Sub
End Class
