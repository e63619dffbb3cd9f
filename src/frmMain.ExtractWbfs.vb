' Queues .wbfs extraction jobs for the games selected in the active tab's list, for a tool driven
' by command-line options. Each handler asks for a destination folder through fbd3 and builds one
' option string per selected item. It adds a row to lv2 with status "Queued", a job label and the
' options in the fifth column. When the target file already exists, the overwrite answer is read
' from the shared mmsgbox.dlgResult, which must be cleared before the handler ends so a sticky
' answer does not leak into the next run.
Imports System.ComponentModel
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "tools Menu click events"

#Region "Command Line Extract"

    ''' <summary>
    ''' Handler for the "-0" switch variant; the next three handlers repeat this flow with only the
    ''' switch or the destination folder changed.
    ''' </summary>
    Private Sub NoSplitToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoSplitToolStripMenuItem3.Click
        fbd3.Description = language.langConst18
        ' Cancelling the folder dialog queues nothing.
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim lvsource
        ' Tab 0 reads selections from lv1 and tab 1 from lv6, so the menu acts on whichever list
        ' the user is looking at.
        If MyTabControl1.SelectedIndex = 0 Then
            lvsource = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            lvsource = lv6
        End If
        Dim options As String = Nothing
        Dim path As String = Common_Functions.Handle_Backslash(fbd3.SelectedPath, 1)
        For Each l As ListViewItem In lvsource.SelectedItems
            ' The option string is rebuilt from scratch on each pass, so nothing from the previous
            ' item carries over.
            options = Common_Functions.Get_Copy_Options & " -0 -b "
            ' SubItems(6) holds the source path and SubItems(0) the game ID; both the source and
            ' the destination are wrapped in Chr(34) quotes so paths with spaces stay single
            ' arguments.
            options += Chr(34) & Common_Functions.Handle_Backslash(l.SubItems(6).Text, 0) & Chr(34)
            options += " extract_wbfs " & l.SubItems(0).Text & " " & Chr(34) & Common_Functions.Handle_Backslash(path, 0) & Chr(34)
            ' The existence check uses the ID plus ".wbfs" in the chosen folder, the name the
            ' queued job is expected to produce.
            If Not IO.File.Exists(Common_Functions.Handle_Backslash(path, 1) & l.SubItems(0).Text & ".wbfs") Then
                ' A new file needs no prompt; the job label "Extract .wbfs File" marks a plain
                ' extraction.
                lv2.Items.Add(New ListViewItem(New String() {l.SubItems(0).Text, l.SubItems(1).Text, "Queued", "Extract .wbfs File", options}))
            Else
                ' After "yestoall" or "notoall", later conflicts in the same loop skip the prompt
                ' and reuse that answer.
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " & l.SubItems(0).Text & ".wbfs " & language.langConst01, language.langConst02)
                    ' The user's choice is read back from mmsgbox.dlgResult after mbox returns;
                    ' DoEvents lets pending window messages run first.
                    Application.DoEvents()
                End If
                If mmsgbox.dlgResult = "yestoall" Then
                    ' Overwrite jobs get a different label and have ";" plus the destination
                    ' folder appended, so whatever runs the queue can tell them apart from plain
                    ' extractions.
                    lv2.Items.Add(New ListViewItem(New String() {l.SubItems(0).Text, l.SubItems(1).Text, "Queued", "Extract .wbfs File - Overwrite", options & ";" & Common_Functions.Handle_Backslash(path, 0)}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    ' "notoall" skips this item and every later conflicting item without queuing
                    ' anything.
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {l.SubItems(0).Text, l.SubItems(1).Text, "Queued", "Extract .wbfs File - Overwrite", options & ";" & Common_Functions.Handle_Backslash(path, 0)}))
                    ' A single "yes" is cleared right away so the next conflict prompts again. A
                    ' "no" answer queues nothing and, since it is not sticky, also leads to a new
                    ' prompt.
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        ' Resetting here stops a "yestoall" or "notoall" from silently applying to the next menu
        ' action.
        mmsgbox.dlgResult = Nothing
    End Sub

    ''' <summary>
    ''' Same flow as the "-0" handler, but with the "-2" switch in the option string.
    ''' </summary>
    Private Sub Gb32kSplitToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gb32kSplitToolStripMenuItem6.Click
        fbd3.Description = language.langConst18
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim lvsource
        If MyTabControl1.SelectedIndex = 0 Then
            lvsource = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            lvsource = lv6
        End If
        Dim options As String = Nothing
        Dim path As String = Common_Functions.Handle_Backslash(fbd3.SelectedPath, 1)
        For Each l As ListViewItem In lvsource.SelectedItems
            ' The only difference from the other handlers in this region is this switch value.
            options = Common_Functions.Get_Copy_Options & " -2 -b "
            options += Chr(34) & Common_Functions.Handle_Backslash(l.SubItems(6).Text, 0) & Chr(34)
            options += " extract_wbfs " & l.SubItems(0).Text & " " & Chr(34) & Common_Functions.Handle_Backslash(path, 0) & Chr(34)
            If Not IO.File.Exists(Common_Functions.Handle_Backslash(path, 1) & l.SubItems(0).Text & ".wbfs") Then
                lv2.Items.Add(New ListViewItem(New String() {l.SubItems(0).Text, l.SubItems(1).Text, "Queued", "Extract .wbfs File", options}))
            Else
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " & l.SubItems(0).Text & ".wbfs " & language.langConst01, language.langConst02)
                    Application.DoEvents()
                End If
                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {l.SubItems(0).Text, l.SubItems(1).Text, "Queued", "Extract .wbfs File - Overwrite", options & ";" & Common_Functions.Handle_Backslash(path, 0)}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {l.SubItems(0).Text, l.SubItems(1).Text, "Queued", "Extract .wbfs File - Overwrite", options & ";" & Common_Functions.Handle_Backslash(path, 0)}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        mmsgbox.dlgResult = Nothing
    End Sub

    ''' <summary>
    ''' Same flow again, with the "-4" switch.
    ''' </summary>
    Private Sub Gb32kSplitToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gb32kSplitToolStripMenuItem7.Click
        fbd3.Description = language.langConst18
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim lvsource
        If MyTabControl1.SelectedIndex = 0 Then
            lvsource = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            lvsource = lv6
        End If
        Dim options As String = Nothing
        Dim path As String = Common_Functions.Handle_Backslash(fbd3.SelectedPath, 1)
        For Each l As ListViewItem In lvsource.SelectedItems
            options = Common_Functions.Get_Copy_Options & " -4 -b "
            options += Chr(34) & Common_Functions.Handle_Backslash(l.SubItems(6).Text, 0) & Chr(34)
            options += " extract_wbfs " & l.SubItems(0).Text & " " & Chr(34) & Common_Functions.Handle_Backslash(path, 0) & Chr(34)
            If Not IO.File.Exists(Common_Functions.Handle_Backslash(path, 1) & l.SubItems(0).Text & ".wbfs") Then
                lv2.Items.Add(New ListViewItem(New String() {l.SubItems(0).Text, l.SubItems(1).Text, "Queued", "Extract .wbfs File", options}))
            Else
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " & l.SubItems(0).Text & ".wbfs " & language.langConst01, language.langConst02)
                    Application.DoEvents()
                End If
                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {l.SubItems(0).Text, l.SubItems(1).Text, "Queued", "Extract .wbfs File - Overwrite", options & ";" & Common_Functions.Handle_Backslash(path, 0)}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {l.SubItems(0).Text, l.SubItems(1).Text, "Queued", "Extract .wbfs File - Overwrite", options & ";" & Common_Functions.Handle_Backslash(path, 0)}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        mmsgbox.dlgResult = Nothing
    End Sub

    ''' <summary>
    ''' Like the "-0" handler, but each game goes into its own subfolder, and the folder is queued
    ''' for creation when it is missing.
    ''' </summary>
    Private Sub NoSplitToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoSplitToolStripMenuItem2.Click
        fbd3.Description = language.langConst18
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim lvsource
        If MyTabControl1.SelectedIndex = 0 Then
            lvsource = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            lvsource = lv6
        End If
        Dim options As String = Nothing
        Dim path As String = Common_Functions.Handle_Backslash(fbd3.SelectedPath, 1)
        For Each i As ListViewItem In lvsource.SelectedItems
            ' The subfolder is built as ID, underscore, then title with spaces replaced by
            ' underscores. For example, "RMCE01" and "Mario Kart" give "RMCE01_Mario_Kart".
            Dim path2 As String = path & i.SubItems(0).Text & "_" & i.SubItems(1).Text.Replace(" ", "_")
            ' A trailing underscore is trimmed, such as when the title is empty ("RMCE01_" becomes
            ' "RMCE01") or ends in a space. Only one character is removed.
            If Strings.Right(path2, 1) = "_" Then
                path2 = path2.Remove(path2.Length - 1)
            End If
            If Not Directory.Exists(path2) Then
                ' The directory row is added before the extract row for the same item, so the
                ' folder job comes first in the queue.
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Create Directory", path2}))
            End If
            options = Common_Functions.Get_Copy_Options & " -0 -b "
            options += Chr(34) & Common_Functions.Handle_Backslash(i.SubItems(6).Text, 0) & Chr(34)
            ' The extract job points at the per-game subfolder, not at the folder picked in the
            ' dialog.
            options += " extract_wbfs " & i.SubItems(0).Text & " " & Chr(34) & Common_Functions.Handle_Backslash(path2, 0) & Chr(34)
            ' If the subfolder was just queued for creation, it does not exist yet, so this check
            ' finds no file and the item is queued without a prompt.
            If Not IO.File.Exists(Common_Functions.Handle_Backslash(path2, 1) & i.SubItems(0).Text & ".wbfs") Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .wbfs File", options}))
            Else
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " & i.SubItems(0).Text & ".wbfs " & language.langConst01, language.langConst02)
                    Application.DoEvents()
                End If
                If mmsgbox.dlgResult = "yestoall" Then
                    ' The overwrite suffix carries the subfolder path, matching the destination
                    ' used in the options.
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .wbfs File - Overwrite", options & ";" & Common_Functions.Handle_Backslash(path2, 0)}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .wbfs File - Overwrite", options & ";" & Common_Functions.Handle_Backslash(path2, 0)}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        ' Clears any sticky answer left from this run, as in the other handlers.
        mmsgbox.dlgResult = Nothing
    End Sub

#End Region

#End Region

End Class
