' Queues .iso extraction jobs for the rows selected in lv1 or lv6 (whichever tab is active) into
' the lv2 job list, one menu handler per output naming scheme. Each handler asks for a target
' folder with fbd3 and builds a command string for each selected item: the copy options, the
' quoted source path from sub-item 6, the word extract_iso, the item's id from sub-item 0, and the
' quoted destination. If the destination already exists, the user is prompted through mmsgbox. Its
' dlgResult field carries a yes-to-all or no-to-all answer across items and is cleared when each
' handler finishes.
Imports System
Imports System.IO
Imports System.Drawing.Image
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.IO.Compression

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts each item's image directly in the chosen folder as id.iso, with no subfolder and no
    ''' title in the name.
    ''' </summary>
    Private Sub NoSubdirectoriesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoSubdirectoriesToolStripMenuItem.Click
        fbd3.Description = langConst17
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim xlv As Object
        ' Only tab indexes 0 and 1 choose a list; the selected rows of that list drive the loop
        ' below.
        If MyTabControl1.SelectedIndex = 0 Then
            xlv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            xlv = lv6
        End If
        Dim wiipath As String = Nothing
        Dim wiiopt As String = Nothing
        wiipath = Handle_Backslash(fbd3.SelectedPath, 1)
        ' Sub-item 0 supplies the id used in both the command and the file name, sub-item 1 the
        ' title shown in the queue row, and sub-item 6 the source path.
        For Each i As ListViewItem In xlv.SelectedItems
            wiiopt = Get_Copy_Options() & " "
            wiiopt += ControlChars.Quote & Handle_Backslash(i.SubItems(6).Text, 0) & ControlChars.Quote
            wiiopt += " extract_iso " + i.SubItems(0).Text + " " + ControlChars.Quote & Handle_Backslash(wiipath, 1) & i.SubItems(0).Text & ".iso" & ControlChars.Quote
            ' A new file gets a seven-column queue row: id, title, status, action, command, then
            ' "0" and an empty string.
            If IO.File.Exists(Handle_Backslash(wiipath, 1) & i.SubItems(0).Text & ".iso") = False Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .iso File", wiiopt, "0", ""}))
            Else
                ' The prompt is skipped once a yes-to-all or no-to-all answer has been stored, so
                ' later conflicts in the same run reuse it without asking again.
                If (mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall") Then
                Else
                    mmsgbox.mbox(langConst00 + " " + i.SubItems(0).Text + ".iso " + langConst01, langConst02)
                    Application.DoEvents()
                End If
                ' Overwrite rows append ";" and the bare destination path to the command, so the
                ' queue entry carries both the command and the file that will be replaced.
                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .iso File - Overwrite", wiiopt + ";" & Handle_Backslash(wiipath, 1) & i.SubItems(0).Text & ".iso"}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    ' No-to-all leaves the existing file alone and moves to the next item without
                    ' queuing anything.
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .iso File - Overwrite", wiiopt + ";" & Handle_Backslash(wiipath, 1) & i.SubItems(0).Text & ".iso"}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        ' Clearing the answer here stops a to-all choice from carrying into the next menu action.
        mmsgbox.dlgResult = Nothing
    End Sub

    ''' <summary>
    ''' Names each image id_title.iso in the chosen folder, with spaces in the title turned into
    ''' underscores.
    ''' </summary>
    Private Sub WithSubdirectoriesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WithSubdirectoriesToolStripMenuItem.Click
        fbd3.Description = langConst17
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim xlv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            xlv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            xlv = lv6
        End If
        Dim wiipath As String = Nothing
        Dim wiiopt As String = Nothing
        Dim strDestination As String
        wiipath = Handle_Backslash(fbd3.SelectedPath, 1)
        For Each i As ListViewItem In xlv.SelectedItems
            wiiopt = Get_Copy_Options() & " "
            wiiopt += ControlChars.Quote & Handle_Backslash(i.SubItems(6).Text, 0) & ControlChars.Quote
            ' For id ABCD and title "My Game", the destination stem is ABCD_My_Game; with an empty
            ' title it would be ABCD_, which the next step trims.
            strDestination = Handle_Backslash(wiipath, 1) & i.SubItems(0).Text & "_" & i.SubItems(1).Text.Replace(" ", "_")
            ' Only one trailing underscore is removed, so a title ending in two spaces still
            ' leaves one underscore, e.g. ABCD_Foo__ becomes ABCD_Foo_.
            If (Microsoft.VisualBasic.Right(strDestination, 1) = "_") Then
                strDestination = strDestination.Remove((strDestination.Length - 1))
            End If
            wiiopt += " extract_iso " + i.SubItems(0).Text + " " + ControlChars.Quote + strDestination + ".iso" + ControlChars.Quote

            ' The overwrite row below queues this same trimmed path after the ";".
            If IO.File.Exists(strDestination & ".iso") = False Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .iso File", wiiopt}))
            Else
                If (mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall") Then
                Else
                    ' Cutting off the chosen folder prefix makes the message name only the file,
                    ' e.g. ABCD_My_Game.iso, not the full path.
                    mmsgbox.mbox(langConst00 + " " + strDestination.Substring(Handle_Backslash(wiipath, 1).Length) + ".iso " + langConst01, langConst02)
                    Application.DoEvents()
                End If
                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .iso File - Overwrite", wiiopt + ";" & strDestination & ".iso"}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .iso File - Overwrite", wiiopt + ";" & strDestination & ".iso"}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        mmsgbox.dlgResult = Nothing
    End Sub

    ''' <summary>
    ''' Gives each item its own id_title subfolder, trimmed the same way, and puts id.iso inside it.
    ''' </summary>
    Private Sub GameidisoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GameidisoToolStripMenuItem.Click
        fbd3.Description = langConst17
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim xlv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            xlv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            xlv = lv6
        End If
        Dim wiipath As String = Nothing
        Dim wiiopt As String = Nothing
        Dim folderpath As String
        wiipath = Handle_Backslash(fbd3.SelectedPath, 1)
        For Each i As ListViewItem In xlv.SelectedItems
            ' The subfolder name is built by joining wiipath and the id directly; the same stem
            ' rule as the file names applies, with spaces turned into underscores.
            folderpath = wiipath + i.SubItems(0).Text + "_" + i.SubItems(1).Text.Replace(" ", "_")
            If (Microsoft.VisualBasic.Right(folderpath, 1) = "_") Then
                folderpath = folderpath.Remove((folderpath.Length - 1))
            End If
            ' The Create Directory row is only queued when the folder is missing. It is added
            ' before the same item's extract row, so it sits ahead of that row in lv2.
            If IO.Directory.Exists(folderpath) = False Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Create Directory", folderpath}))
            End If
            wiiopt = Get_Copy_Options() & " "
            wiiopt += ControlChars.Quote & Handle_Backslash(i.SubItems(6).Text, 0) & ControlChars.Quote
            wiiopt += " extract_iso " + i.SubItems(0).Text + " " + ControlChars.Quote & Handle_Backslash(folderpath, 1) & i.SubItems(0).Text & ".iso" & ControlChars.Quote
            If IO.File.Exists(Handle_Backslash(folderpath, 1) & i.SubItems(0).Text & ".iso") = False Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .iso File", wiiopt, "0", ""}))
            Else
                If (mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall") Then
                Else
                    mmsgbox.mbox(langConst00 + " " + i.SubItems(0).Text + ".iso " + langConst01, langConst02)
                    Application.DoEvents()
                End If
                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .iso File - Overwrite", wiiopt + ";" & Handle_Backslash(folderpath, 1) & i.SubItems(0).Text & ".iso"}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .iso File - Overwrite", wiiopt + ";" & Handle_Backslash(folderpath, 1) & i.SubItems(0).Text & ".iso"}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        mmsgbox.dlgResult = Nothing
    End Sub

    ''' <summary>
    ''' Combines the two schemes: an id_title subfolder that holds id_title.iso, with both names
    ''' built and trimmed by the same rule.
    ''' </summary>
    Private Sub GameidgametitleisoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GameidgametitleisoToolStripMenuItem.Click
        fbd3.Description = langConst17
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim xlv As Object
        If MyTabControl1.SelectedIndex = 0 Then
            xlv = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            xlv = lv6
        End If
        Dim wiipath As String = Nothing
        Dim wiiopt As String = Nothing
        Dim folderpath As String
        Dim strDestination As String
        wiipath = Handle_Backslash(fbd3.SelectedPath, 1)
        For Each i As ListViewItem In xlv.SelectedItems
            folderpath = wiipath + i.SubItems(0).Text + "_" + i.SubItems(1).Text.Replace(" ", "_")
            If (Microsoft.VisualBasic.Right(folderpath, 1) = "_") Then
                folderpath = folderpath.Remove((folderpath.Length - 1))
            End If
            If IO.Directory.Exists(folderpath) = False Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Create Directory", folderpath}))
            End If
            wiiopt = Get_Copy_Options() & " "
            wiiopt += ControlChars.Quote & Handle_Backslash(i.SubItems(6).Text, 0) & ControlChars.Quote
            ' The file stem repeats the folder stem, e.g. ABCD_My_Game inside a folder of the same
            ' name, giving ABCD_My_Game.iso.
            strDestination = Handle_Backslash(folderpath, 1) & i.SubItems(0).Text & "_" & i.SubItems(1).Text.Replace(" ", "_")
            If (Microsoft.VisualBasic.Right(strDestination, 1) = "_") Then
                strDestination = strDestination.Remove((strDestination.Length - 1))
            End If
            wiiopt += " extract_iso " + i.SubItems(0).Text + " " + ControlChars.Quote + strDestination + ".iso" + ControlChars.Quote

            ' The existence check uses the full trimmed path, so a file at the untrimmed name with
            ' a trailing underscore is not treated as a conflict.
            If IO.File.Exists(strDestination & ".iso") = False Then
                lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .iso File", wiiopt, "0", ""}))
            Else
                If (mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall") Then
                Else
                    ' The prompt strips the subfolder prefix, so it names only the file and not
                    ' the id_title folder that holds it.
                    mmsgbox.mbox(langConst00 + " " + strDestination.Substring(Handle_Backslash(folderpath, 1).Length) + ".iso " + langConst01, langConst02)
                    Application.DoEvents()
                End If
                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .iso File - Overwrite", wiiopt + ";" & strDestination & ".iso"}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {i.SubItems(0).Text, i.SubItems(1).Text, "Queued", "Extract .iso File - Overwrite", wiiopt + ";" & strDestination & ".iso"}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If
        Next
        ' As in the other handlers, the shared answer is reset so each menu action starts with no
        ' stored to-all choice.
        mmsgbox.dlgResult = Nothing
    End Sub

End Class
