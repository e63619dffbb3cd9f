' Queues jobs that convert the entries selected in a list view into .wbfs files, in four variants
' that differ only in the numeric flag passed before "-b" and in whether output goes straight into
' the chosen folder or into a per-item subfolder. Each handler asks for a destination, then picks
' lv1 or lv6 from the active tab. For each item it builds a command string from Get_Copy_Options,
' the source path in subitems 6 and 7, and "convert" with the destination, then adds a row to lv2.
' When a .wbfs already exists, mmsgbox prompts, and its dlgResult persists across loop passes so
' that "yes to all" or "no to all" covers the remaining items. Each handler resets dlgResult at
' the end so the next batch prompts afresh.
Option Strict Off
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes each .wbfs directly into the chosen folder with flag -4 and creates no per-item
    ''' subfolder.
    ''' </summary>
    Private Sub Gb32kSplitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gb32kSplitToolStripMenuItem1.Click
        fbd3.Description = language.langConst18
        If fbd3.ShowDialog() = DialogResult.Cancel Then Exit Sub
        ' Declared as Object so that either list view can be used through late binding, which
        ' Option Strict Off permits. If the tab index is neither 0 nor 1, lv stays Nothing.
        Dim lv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            lv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            lv = lv6
        End If
        ' The flag-1 form of the path is the one joined directly to a file name further down. The
        ' flag-0 form is the one placed inside quotes in the command.
        Dim copyTo As String = Handle_Backslash(fbd3.SelectedPath, 1)
        Dim copyOpt As String = Nothing
        Dim item As ListViewItem
        For Each item In lv.SelectedItems
            ' Rebuilt on every pass. The result has the shape: options, " -4 -b ", the quoted
            ' source (subitem 6 path joined to subitem 7 name), " convert ", then the quoted
            ' destination folder.
            copyOpt = Get_Copy_Options() & " -4 -b "
            copyOpt += Chr(34) & Handle_Backslash(item.SubItems(6).Text, 1) & item.SubItems(7).Text & Chr(34)
            copyOpt += " convert " & Chr(34) & Handle_Backslash(copyTo, 0) & Chr(34)

            ' The expected output name is subitem 0 plus ".wbfs", and it is checked inside the
            ' destination folder.
            If Not File.Exists(Handle_Backslash(copyTo, 1) & item.SubItems(0).Text & ".wbfs") Then
                ' The lv2 row holds subitem 0, subitem 1, the status "Queued", the job label, and
                ' the command string in the last column.
                lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create .wbfs File", copyOpt}))
            Else
                ' The empty branch skips the prompt once a sticky answer was given earlier in this
                ' loop.
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " & item.SubItems(0).Text & ".wbfs " & language.langConst01, language.langConst02)
                    ' Lets the form process pending messages after the prompt. Only this handler
                    ' does so.
                    Application.DoEvents()
                End If

                If mmsgbox.dlgResult = "yestoall" Then
                    ' For overwrite jobs, the last column carries the command, then ";", then the
                    ' destination folder, so both can be recovered by splitting on ";".
                    lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create .wbfs File - Overwrite", copyOpt & ";" & Handle_Backslash(copyTo, 0)}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    ' Skips the item. An answer other than the three tested here queues nothing
                    ' and moves on.
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create .wbfs File - Overwrite", copyOpt & ";" & Handle_Backslash(copyTo, 0)}))
                    ' A single "yes" is cleared so that the next conflicting item prompts again.
                    ' "yestoall" and "notoall" are kept until the loop ends.
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        ' Cleared so that a sticky answer from this batch does not carry into the next menu
        ' action.
        mmsgbox.dlgResult = Nothing
    End Sub

    ''' <summary>
    ''' Uses flag -0 and places each output in its own subfolder under the chosen destination.
    ''' </summary>
    Private Sub NoSplitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoSplitToolStripMenuItem1.Click
        fbd3.Description = language.langConst18
        If fbd3.ShowDialog() = DialogResult.Cancel Then Exit Sub
        Dim lv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            lv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            lv = lv6
        End If
        Dim copyTo As String = Handle_Backslash(fbd3.SelectedPath, 1)
        Dim copyOpt As String = Nothing
        Dim item As ListViewItem
        For Each item In lv.SelectedItems
            ' For example, subitems "ABC" and "My Game " give "ABC_My_Game_", which the next line
            ' trims to "ABC_My_Game". An empty subitem 1 gives "ABC_", which is trimmed to "ABC".
            ' Only one trailing underscore is removed.
            Dim folder As String = copyTo & item.SubItems(0).Text & "_" & item.SubItems(1).Text.Replace(" ", "_")
            If Strings.Right(folder, 1) = "_" Then folder = folder.Remove(folder.Length - 1)
            If Not Directory.Exists(folder) Then
                ' The directory job is queued ahead of this item's conversion row in lv2. If the
                ' folder is missing, the .wbfs check below is false, so no prompt appears.
                lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create Directory", folder}))
            End If

            ' Built the same way as in the first handler, but with -0 and with the per-item folder
            ' as the destination.
            copyOpt = Get_Copy_Options() & " -0 -b "
            copyOpt += Chr(34) & Handle_Backslash(item.SubItems(6).Text, 1) & item.SubItems(7).Text & Chr(34)
            copyOpt += " convert " & Chr(34) & Handle_Backslash(folder, 0) & Chr(34)
            If Not File.Exists(Handle_Backslash(folder, 1) & item.SubItems(0).Text & ".wbfs") Then
                lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create .wbfs File", copyOpt}))
            Else
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    ' Unlike the first handler, there is no DoEvents call after this prompt.
                    mmsgbox.mbox(language.langConst00 & " " & item.SubItems(0).Text & ".wbfs " & language.langConst01, language.langConst02)
                End If
                ' The overwrite row appends ";" and the per-item folder rather than the top-level
                ' destination.
                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create .wbfs File - Overwrite", copyOpt & ";" & Handle_Backslash(folder, 0)}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create .wbfs File - Overwrite", copyOpt & ";" & Handle_Backslash(folder, 0)}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        ' Resets the sticky answer for the next batch.
        mmsgbox.dlgResult = Nothing
    End Sub

    ''' <summary>
    ''' Identical to NoSplitToolStripMenuItem1_Click except that it passes flag -2.
    ''' </summary>
    Private Sub Gb32kSplitToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gb32kSplitToolStripMenuItem2.Click
        fbd3.Description = language.langConst18
        If fbd3.ShowDialog() = DialogResult.Cancel Then Exit Sub
        Dim lv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            lv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            lv = lv6
        End If
        Dim copyTo As String = Handle_Backslash(fbd3.SelectedPath, 1)
        Dim copyOpt As String = Nothing
        Dim item As ListViewItem
        For Each item In lv.SelectedItems
            ' The same per-item folder naming and single trailing-underscore trim as in the
            ' no-split handler.
            Dim folder As String = copyTo & item.SubItems(0).Text & "_" & item.SubItems(1).Text.Replace(" ", "_")
            If Strings.Right(folder, 1) = "_" Then folder = folder.Remove(folder.Length - 1)
            If Not Directory.Exists(folder) Then
                lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create Directory", folder}))
            End If
            ' Only the flag differs from the other per-item-folder handlers.
            copyOpt = Get_Copy_Options() & " -2 -b "
            copyOpt += Chr(34) & Handle_Backslash(item.SubItems(6).Text, 1) & item.SubItems(7).Text & Chr(34)
            copyOpt += " convert " & Chr(34) & Handle_Backslash(folder, 0) & Chr(34)

            If Not File.Exists(Handle_Backslash(folder, 1) & item.SubItems(0).Text & ".wbfs") Then
                lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create .wbfs File", copyOpt}))
            Else
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " & item.SubItems(0).Text & ".wbfs " & language.langConst01, language.langConst02)
                End If
                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create .wbfs File - Overwrite", copyOpt & ";" & Handle_Backslash(folder, 0)}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create .wbfs File - Overwrite", copyOpt & ";" & Handle_Backslash(folder, 0)}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        mmsgbox.dlgResult = Nothing
    End Sub

    ''' <summary>
    ''' Uses the same -4 flag as the first handler, but writes into per-item subfolders as the other
    ''' two handlers do.
    ''' </summary>
    Private Sub Gb32kSplitToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gb32kSplitToolStripMenuItem3.Click
        fbd3.Description = language.langConst18
        If fbd3.ShowDialog() = DialogResult.Cancel Then Exit Sub
        Dim lv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            lv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            lv = lv6
        End If
        Dim copyTo As String = Handle_Backslash(fbd3.SelectedPath, 1)
        Dim copyOpt As String = Nothing
        Dim item As ListViewItem
        For Each item In lv.SelectedItems
            Dim folder As String = copyTo & item.SubItems(0).Text & "_" & item.SubItems(1).Text.Replace(" ", "_")
            If Strings.Right(folder, 1) = "_" Then folder = folder.Remove(folder.Length - 1)
            If Not Directory.Exists(folder) Then
                lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create Directory", folder}))
            End If

            ' Compared with the first handler, only the destination (the per-item folder) changes,
            ' while the flag stays the same.
            copyOpt = Get_Copy_Options() & " -4 -b "
            copyOpt += Chr(34) & Handle_Backslash(item.SubItems(6).Text, 1) & item.SubItems(7).Text & Chr(34)
            copyOpt += " convert " & Chr(34) & Handle_Backslash(folder, 0) & Chr(34)

            If Not File.Exists(Handle_Backslash(folder, 1) & item.SubItems(0).Text & ".wbfs") Then
                lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create .wbfs File", copyOpt}))
            Else
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " & item.SubItems(0).Text & ".wbfs " & language.langConst01, language.langConst02)
                End If
                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create .wbfs File - Overwrite", copyOpt & ";" & Handle_Backslash(folder, 0)}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create .wbfs File - Overwrite", copyOpt & ";" & Handle_Backslash(folder, 0)}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        ' Resets dlgResult so that later batches prompt again.
        mmsgbox.dlgResult = Nothing
    End Sub

End Class
