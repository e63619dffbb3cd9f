' Queues file operations from the selected rows of lv1 or lv6, picked by the active tab, into lv2
' as rows of names, a "Queued" status, an action label and a target. The re-split handlers pass
' only the row's folder. The copy and move handlers ask for a destination through fbd3, list the
' matching .iso files in the row's source folder, and queue one row per file with a
' "source;destination" target. Existing destinations are confirmed through mmsgbox, whose
' dlgResult is shared by every file in one click and cleared when the handler ends.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Queues each selected row for a re-split with its column 6 folder as the target; nothing on
    ''' disk is checked or listed here.
    ''' </summary>
    Private Sub Gb32kSplitToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gb32kSplitToolStripMenuItem8.Click
        Dim sourcenewlv As Object
        ' Tab 0 reads from lv1 and tab 1 from lv6; both are read with the same column layout (0,
        ' 1, 6 and, for moves, 9).
        If MyTabControl1.SelectedIndex = 0 Then
            sourcenewlv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            sourcenewlv = lv6
        End If
        For Each item As ListViewItem In sourcenewlv.SelectedItems
            lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Re-split to 2gb", item.SubItems(6).Text}))
        Next
    End Sub

    ''' <summary>
    ''' Same as the 2gb handler apart from the "Re-split to 4gb" action label.
    ''' </summary>
    Private Sub Gb32kSplitToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gb32kSplitToolStripMenuItem9.Click
        Dim sourcenewlv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            sourcenewlv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            sourcenewlv = lv6
        End If
        For Each item As ListViewItem In sourcenewlv.SelectedItems
            lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Re-split to 4gb", item.SubItems(6).Text}))
        Next
    End Sub

    Private Sub CopyToToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToToolStripMenuItem.Click
        fbd3.Description = langConst08
        ' Cancelling restarts Timer1 and leaves before anything is queued.
        If fbd3.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Timer1.Start()
            Exit Sub
        End If
        Dim sourcenewlv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            sourcenewlv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            sourcenewlv = lv6
        End If
        ' Set by any selected row whose folder matches the destination; it only decides whether
        ' the error box appears once after the loop.
        Dim dupliflag As Integer = 0
        For Each item As ListViewItem In sourcenewlv.SelectedItems
            Dim srcinfo As String = Handle_Backslash(item.SubItems(6).Text, 1)
            Dim itmname As String = Nothing
            ' Both paths go through Handle_Backslash with the same flag, so they are compared in
            ' the same form.
            ' A same-folder item is logged to lv4 with a timestamp and queues nothing. One message
            ' box at the end covers every such item.
            If srcinfo = Handle_Backslash(fbd3.SelectedPath, 1) Then
                dupliflag = 1
                lv4.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Copy Files", "Error - Source and destination directories are the same", Now}))
            Else
                Dim dir As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(srcinfo)
                Dim tempfiles As IO.FileInfo
                ' Only files in the row's folder whose names start with the column 0 text and end
                ' in .iso are queued, each as its own lv2 row; a row with no match queues nothing.
                For Each tempfiles In dir.GetFiles(item.SubItems(0).Text & "*.iso")
                    ' The target packs the full source path and the destination path into one
                    ' string split by a semicolon, the destination being the chosen folder plus
                    ' the bare file name.
                    itmname = tempfiles.FullName & ";" & Handle_Backslash(fbd3.SelectedPath, 1) & tempfiles.Name
                    ' The duplicate check is made on the destination path, not on the source file.
                    If Check_For_Duplicate_File(Handle_Backslash(fbd3.SelectedPath, 1) & tempfiles.Name) = True Then
                        ' A yestoall or notoall answer from an earlier file, even one from an
                        ' earlier selected row, stands for the rest of this click, so the box is
                        ' skipped; any other value shows it again.
                        If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                        Else
                            mmsgbox.mbox(langConst00 & " " & tempfiles.Name & " " & langConst01, langConst02)
                            ' Pending window messages are processed before dlgResult is read
                            ' below.
                            Application.DoEvents()
                        End If
                        ' Both yestoall and yes queue an overwrite, but only yes is cleared, so
                        ' the next duplicate asks again; any other answer queues nothing for this
                        ' file.
                        If mmsgbox.dlgResult = "yestoall" Then
                            lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Copy File - Overwrite", itmname}))
                        ElseIf mmsgbox.dlgResult = "notoall" Then
                            ' Continue For acts on the inner file loop, so only this file is
                            ' skipped and the same row's other files are still checked.
                            Continue For
                        ElseIf mmsgbox.dlgResult = "yes" Then
                            lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Copy File - Overwrite", itmname}))
                            mmsgbox.dlgResult = Nothing
                        End If
                    Else
                        lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Copy File", itmname}))
                    End If
                Next
            End If
        Next
        ' dlgResult is cleared on both branches so a yestoall or notoall answer cannot carry into
        ' the next menu command; this handler also restarts Timer1 after the error box.
        If dupliflag = 1 Then
            dupliflag = 0
            mmsgbox.dlgResult = Nothing
            MsgBox(langConst09, MsgBoxStyle.Critical, langConst02)
            Timer1.Start()
        Else
            mmsgbox.dlgResult = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Like the plain copy, but each row's files go into a subfolder of the chosen folder, named
    ''' from the row's columns 0 and 1.
    ''' </summary>
    Private Sub CopyToWithSubdirectoriesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToWithSubdirectoriesToolStripMenuItem.Click
        fbd3.Description = langConst10
        If fbd3.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Timer1.Start()
            Exit Sub
        End If
        Dim sourcenewlv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            sourcenewlv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            sourcenewlv = lv6
        End If
        Dim dupliflag As Integer = 0
        For Each item As ListViewItem In sourcenewlv.SelectedItems
            Dim srcinfo As String = Handle_Backslash(item.SubItems(6).Text, 1)
            Dim itmname As String = Nothing
            ' With column 0 "ABCD-12345" and column 1 "My Game", the subfolder is
            ' "ABCD-12345_My_Game".
            Dim GameFolder As String = item.SubItems(0).Text & "_" & item.SubItems(1).Text.Replace(" ", "_")
            Dim pathdir As String = Handle_Backslash(fbd3.SelectedPath, 1) & GameFolder
            ' An empty column 1 leaves "ABCD-12345_", which is trimmed to "ABCD-12345"; only one
            ' trailing underscore is removed, also when column 1 ends in a space.
            If Microsoft.VisualBasic.Right(pathdir, 1) = "_" Then
                pathdir = pathdir.Remove(pathdir.Length() - 1)
            End If
            ' The source is compared with the subfolder, not the chosen folder, so picking the
            ' source folder itself is accepted and files go into a new subfolder of it, while a
            ' source already at chosen\ABCD-12345_My_Game is refused.
            If srcinfo = Handle_Backslash(pathdir, 1) Then
                dupliflag = 1
                lv4.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Copy Files", "Error - Source and destination directories are the same", Now}))
            Else
                Dim dir As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(srcinfo)
                ' Existence is checked when queuing; a Create Directory row is placed in lv2 ahead
                ' of this row's file rows only when the subfolder is missing.
                If Directory.Exists(pathdir) = False Then
                    lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create Directory", pathdir}))
                End If
                Dim tempfiles As IO.FileInfo
                For Each tempfiles In dir.GetFiles(item.SubItems(0).Text & "*.iso")
                    ' Destinations point inside pathdir rather than the chosen folder.
                    itmname = tempfiles.FullName & ";" & Handle_Backslash(pathdir, 1) & tempfiles.Name
                    If Check_For_Duplicate_File(Handle_Backslash(pathdir, 1) & tempfiles.Name) = True Then
                        If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                        Else
                            mmsgbox.mbox(langConst00 & " " & tempfiles.Name & " " & langConst01, langConst02)
                            Application.DoEvents()
                        End If
                        If mmsgbox.dlgResult = "yestoall" Then
                            lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Copy File - Overwrite", itmname}))
                        ElseIf mmsgbox.dlgResult = "notoall" Then
                            Continue For
                        ElseIf mmsgbox.dlgResult = "yes" Then
                            lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Copy File - Overwrite", itmname}))
                            mmsgbox.dlgResult = Nothing
                        End If
                    Else
                        lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Copy File", itmname}))
                    End If
                Next
            End If
        Next
        ' Both branches clear the shared answer; in this handler Timer1 is restarted only on the
        ' cancel path.
        If dupliflag = 1 Then
            dupliflag = 0
            mmsgbox.dlgResult = Nothing
            MsgBox(langConst09, MsgBoxStyle.Critical, langConst02)
        Else
            mmsgbox.dlgResult = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Queues moves in the same way as the plain copy; each row also carries the source row's
    ''' column 9 text and an empty seventh column, and the same-folder error uses langConst13.
    ''' </summary>
    Private Sub MoveToToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToToolStripMenuItem.Click
        fbd3.Description = langConst12
        If fbd3.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Timer1.Start()
            Exit Sub
        End If
        Dim sourcenewlv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            sourcenewlv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            sourcenewlv = lv6
        End If
        Dim dupliflag As Integer = 0
        For Each item As ListViewItem In sourcenewlv.SelectedItems
            ' Move takes the source folder from column 6 (the folder), as copy does.
            Dim srcinfo As String = Handle_Backslash(item.SubItems(6).Text, 1)
            Dim itmname As String = Nothing
            If srcinfo = Handle_Backslash(fbd3.SelectedPath, 1) Then
                dupliflag = 1
                ' The lv4 entry is labelled "Move Files" so it can be told apart from copy errors.
                lv4.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Move Files", "Error - Source and destination directories are the same", Now}))
            Else
                Dim dir As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(srcinfo)
                Dim tempfiles As IO.FileInfo
                For Each tempfiles In dir.GetFiles(item.SubItems(0).Text & "*.iso")
                    itmname = tempfiles.FullName & ";" & Handle_Backslash(fbd3.SelectedPath, 1) & tempfiles.Name
                    If Check_For_Duplicate_File(Handle_Backslash(fbd3.SelectedPath, 1) & tempfiles.Name) = True Then
                        If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                        Else
                            mmsgbox.mbox(langConst00 & " " & tempfiles.Name & " " & langConst01, langConst02)
                            Application.DoEvents()
                        End If
                        If mmsgbox.dlgResult = "yestoall" Then
                            ' Move rows have seven columns against five for copy rows: column 9 of
                            ' the source row goes in the sixth, and the seventh is left empty.
                            lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Move File - Overwrite", itmname, item.SubItems(9).Text, Nothing}))
                        ElseIf mmsgbox.dlgResult = "notoall" Then
                            Continue For
                        ElseIf mmsgbox.dlgResult = "yes" Then
                            lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Move File - Overwrite", itmname, item.SubItems(9).Text, Nothing}))
                            mmsgbox.dlgResult = Nothing
                        End If
                    Else
                        lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Move File", itmname, item.SubItems(9).Text, Nothing}))
                    End If
                Next
            End If
        Next
        ' Clears dlgResult either way; the move error box uses langConst13 instead of the copy
        ' text.
        If dupliflag = 1 Then
            dupliflag = 0
            mmsgbox.dlgResult = Nothing
            MsgBox(langConst13, MsgBoxStyle.Critical, langConst02)
        Else
            mmsgbox.dlgResult = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Uses the subfolder naming and Create Directory step of the copy-with-subdirectories handler
    ''' together with the seven-column move rows.
    ''' </summary>
    Private Sub MoveToCreateSubdirectoriesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToCreateSubdirectoriesToolStripMenuItem1.Click
        fbd3.Description = langConst14
        If fbd3.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Timer1.Start()
            Exit Sub
        End If
        Dim sourcenewlv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            sourcenewlv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            sourcenewlv = lv6
        End If
        Dim dupliflag As Integer = 0
        For Each item As ListViewItem In sourcenewlv.SelectedItems
            Dim srcinfo As String = Handle_Backslash(item.SubItems(6).Text, 1)
            Dim itmname As String = Nothing
            ' Same naming rule as the copy variant, so copying and moving one row aim at the same
            ' subfolder name.
            Dim GameFolder As String = item.SubItems(0).Text & "_" & item.SubItems(1).Text.Replace(" ", "_")
            Dim pathdir As String = Handle_Backslash(fbd3.SelectedPath, 1) & GameFolder
            If Microsoft.VisualBasic.Right(pathdir, 1) = "_" Then
                pathdir = pathdir.Remove(pathdir.Length() - 1)
            End If
            ' As in the copy variant, only a source folder that already equals the computed
            ' subfolder is refused.
            If srcinfo = Handle_Backslash(pathdir, 1) Then
                dupliflag = 1
                lv4.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Move Files", "Error - Source and destination directories are the same", Now}))
            Else
                Dim dir As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(srcinfo)
                If Directory.Exists(pathdir) = False Then
                    ' The Create Directory row is added before this row's move rows, and only when
                    ' the subfolder does not exist yet.
                    lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Create Directory", pathdir}))
                End If
                Dim tempfiles As IO.FileInfo
                ' The same prefix-and-.iso filter as the other handlers picks the files to move.
                For Each tempfiles In dir.GetFiles(item.SubItems(0).Text & "*.iso")
                    itmname = tempfiles.FullName & ";" & Handle_Backslash(pathdir, 1) & tempfiles.Name
                    If Check_For_Duplicate_File(Handle_Backslash(pathdir, 1) & tempfiles.Name) = True Then
                        If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                        Else
                            mmsgbox.mbox(langConst00 & " " & tempfiles.Name & " " & langConst01, langConst02)
                            Application.DoEvents()
                        End If
                        If mmsgbox.dlgResult = "yestoall" Then
                            ' A yestoall answer keeps queuing overwrites without asking until the
                            ' handler clears it at the end.
                            lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Move File - Overwrite", itmname, item.SubItems(9).Text, Nothing}))
                        ElseIf mmsgbox.dlgResult = "notoall" Then
                            Continue For
                        ElseIf mmsgbox.dlgResult = "yes" Then
                            lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Move File - Overwrite", itmname, item.SubItems(9).Text, Nothing}))
                            mmsgbox.dlgResult = Nothing
                        End If
                    Else
                        lv2.Items.Add(New ListViewItem(New String() {item.SubItems(0).Text, item.SubItems(1).Text, "Queued", "Move File", itmname, item.SubItems(9).Text, Nothing}))
                    End If
                Next
            End If
        Next
        ' Clearing dlgResult here stops a blanket answer from reaching the next copy or move
        ' command.
        If dupliflag = 1 Then
            dupliflag = 0
            mmsgbox.dlgResult = Nothing
            MsgBox(langConst13, MsgBoxStyle.Critical, langConst02)
        Else
            mmsgbox.dlgResult = Nothing
        End If
    End Sub

End Class
