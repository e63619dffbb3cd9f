' Context-menu handlers for the selected entries of lv1 or lv6 (the list is picked by the active
' tab). They do no file work themselves; they add "Queued" rows to lv2 that name an action and its
' paths. The move handlers and the delete handler look in each entry's folder (column 6) for files
' matching the entry's column-0 text, as ".wbf*" and "*.txt" patterns. Overwrites and deletions
' are confirmed through mmsgbox, whose shared dlgResult lasts from one file to the next so that
' "yes to all" and "no to all" answers apply to later files. Each of these three handlers clears
' dlgResult at its end so the next menu action asks again.
Imports System
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Windows.Forms
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Function Calls"

    ''' <summary>
    ''' Queues moves of each selected entry's files into the folder picked in fbd3. If the dialog is
    ''' cancelled, Timer1 is started again and nothing is queued.
    ''' </summary>
    Private Sub MoveToToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToToolStripMenuItem1.Click 'move

        fbd3.Description = language.langConst12

        If fbd3.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Me.Timer1.Start()
            Exit Sub
        End If

        ' Set when any entry is skipped because its folder is already the target. It is checked
        ' after the loop so that only one error box is shown, however many entries matched.
        Dim same_dir_flag As Integer = 0

        Dim lv11 As Object

        ' Tab 0 uses lv1 and tab 1 uses lv6. Both are read through late binding as Object, so they
        ' must expose SelectedItems with the same column layout.
        If Me.MyTabControl1.SelectedIndex = 0 Then
            lv11 = lv1
        ElseIf Me.MyTabControl1.SelectedIndex = 1 Then
            lv11 = lv6
        End If

        Dim diX As DirectoryInfo
        Dim lvSI As ListViewItem
        Dim lvSI_path As String
        Dim lvSI_dir As String
        Dim target_path As String
        Dim fiX_file As FileInfo
        Dim fiX As FileInfo

        For Each lvSI In lv11.SelectedItems

            ' Both the source folder and the target go through Handle_Backslash with the same
            ' argument, so the equality test below compares them in the same form.
            lvSI_path = Common_Functions.Handle_Backslash(lvSI.SubItems(6).Text, 1)
            lvSI_dir = Nothing
            target_path = Common_Functions.Handle_Backslash(Me.fbd3.SelectedPath, 1)

            ' A same-folder entry is logged in lv4 with the current time and skipped, so none of
            ' its files are queued.
            If lvSI_path = target_path Then
                same_dir_flag = 1
                Me.lv4.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Move Files", "Error - Source and destination directories are the same", Now}))
                Continue For
            Else

                diX = My.Computer.FileSystem.GetDirectoryInfo(lvSI_path)

                ' The pattern is the column-0 text plus ".wbf*". For an entry "X1", this matches
                ' X1.wbfs and any other X1.wbf… file in that folder.
                For Each fiX_file In diX.GetFiles(lvSI.SubItems(0).Text & ".wbf*")
                    ' The queue row stores the source and destination as one string joined by ";":
                    ' the full source path, then the target folder plus the same file name.
                    lvSI_dir = fiX_file.FullName & ";" & Common_Functions.Handle_Backslash(fbd3.SelectedPath, 1) & fiX_file.Name

                    ' The conflict test is made on the destination path, not the source.
                    If Common_Functions.Check_For_Duplicate_File(Handle_Backslash(Me.fbd3.SelectedPath, 1) & fiX_file.Name) = True Then

                        ' A sticky "yes to all" or "no to all" answer suppresses the prompt.
                        ' Otherwise the user is asked, and DoEvents lets the form repaint after
                        ' the dialog.
                        If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                        Else
                            mmsgbox.mbox(language.langConst00 & " " & fiX_file.Name & " " & language.langConst01, language.langConst02)
                            System.Windows.Forms.Application.DoEvents()
                        End If

                        ' "yestoall" queues an overwrite and keeps the answer for later conflicts.
                        ' "yes" queues one overwrite and then clears the answer so the next
                        ' conflict prompts again. "notoall" skips this file. Any other answer
                        ' queues nothing.
                        If mmsgbox.dlgResult = "yestoall" Then
                            Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Move File - Overwrite", lvSI_dir, lvSI.SubItems(9).Text, Nothing}))
                        ElseIf mmsgbox.dlgResult = "notoall" Then
                            Continue For
                        ElseIf mmsgbox.dlgResult = "yes" Then
                            Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Move File - Overwrite", lvSI_dir, lvSI.SubItems(9).Text, Nothing}))
                            mmsgbox.dlgResult = Nothing
                        End If
                    Else
                        ' No conflict, so a plain move is queued. Only .wbf rows carry column 9 of
                        ' the entry; .txt rows leave that slot empty.
                        Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Move File", lvSI_dir, lvSI.SubItems(9).Text, Nothing}))
                    End If

                Next

                ' Here the wildcard comes before the extension, so for entry "X1" this matches
                ' X1.txt and also names such as X1_info.txt.
                For Each fiX In diX.GetFiles(lvSI.SubItems(0).Text & "*.txt")
                    lvSI_dir = fiX.FullName & ";" & Common_Functions.Handle_Backslash(fbd3.SelectedPath, 1) & fiX.Name

                    If Common_Functions.Check_For_Duplicate_File(Handle_Backslash(Me.fbd3.SelectedPath, 1) & fiX.Name) = True Then

                        If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                        Else
                            mmsgbox.mbox(language.langConst00 & " " _
                                         & fiX.Name & " " _
                                         & language.langConst01, language.langConst02)
                        End If

                        If mmsgbox.dlgResult = "yestoall" Then
                            Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Move File - Overwrite", lvSI_dir, Nothing, Nothing}))
                        ElseIf mmsgbox.dlgResult = "notoall" Then
                            Continue For
                        ElseIf mmsgbox.dlgResult = "yes" Then
                            Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Move File - Overwrite", lvSI_dir, Nothing, Nothing}))
                            mmsgbox.dlgResult = Nothing
                        End If
                    Else
                        Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Move File", lvSI_dir, Nothing, Nothing}))
                    End If

                Next
            End If
        Next

        ' Runs after every entry has been handled. Entries in other folders are still queued even
        ' when the error box appears.
        If same_dir_flag = 1 Then
            same_dir_flag = 0
            mmsgbox.dlgResult = Nothing
            MsgBox(language.langConst13, MsgBoxStyle.Critical, language.langConst02)
            Exit Sub
        Else
            mmsgbox.dlgResult = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Works like the plain move, except that each entry goes into its own subfolder under the
    ''' chosen folder. When that subfolder is missing, a "Create Directory" row is queued ahead of
    ''' the entry's move rows.
    ''' </summary>
    Private Sub MoveToCreateSubdirectoriesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToCreateSubdirectoriesToolStripMenuItem.Click

        fbd3.Description = language.langConst14

        If fbd3.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Me.Timer1.Start()
            Exit Sub
        End If

        Dim lv11 As Object

        If Me.MyTabControl1.SelectedIndex = 0 Then
            lv11 = lv1
        ElseIf Me.MyTabControl1.SelectedIndex = 1 Then
            lv11 = lv6
        End If

        Dim same_dir_flag As Integer = 0

        Dim diX As DirectoryInfo
        Dim lvSI As ListViewItem
        Dim lvSI_path As String
        Dim lvSI_dir, lvSI_dir_ As String
        Dim target_path As String
        Dim fiX_file As FileInfo
        Dim fiX As FileInfo

        For Each lvSI In lv11.SelectedItems

            lvSI_path = Common_Functions.Handle_Backslash(lvSI.SubItems(6).Text, 1)
            lvSI_dir = Nothing
            ' The subfolder name is column 0, an underscore, then column 1 with spaces turned into
            ' underscores. For example, "X1" and "My Game" give "X1_My_Game".
            lvSI_dir_ = lvSI.SubItems(0).Text & "_" & lvSI.SubItems(1).Text.Replace(" ", "_")

            target_path = Common_Functions.Handle_Backslash(fbd3.SelectedPath, 1) & lvSI_dir_

            ' An empty column 1 would leave a trailing underscore. One trailing "_" is removed, so
            ' "X1_" becomes "X1".
            If Microsoft.VisualBasic.Right(target_path, 1) = "_" Then
                target_path = target_path.Remove(target_path.Length - 1)
            End If

            ' The computed subfolder is compared with the entry's current folder. This catches an
            ' entry that already sits in the subfolder it would be moved to.
            If lvSI_path = Common_Functions.Handle_Backslash(target_path, 1) Then
                same_dir_flag = 1
                Me.lv4.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Move Files", "Error - Source and destination directories are the same", Now}))
                Continue For
            Else
                diX = My.Computer.FileSystem.GetDirectoryInfo(lvSI_path)

                ' The existence check runs when the row is queued, not when it is carried out. The
                ' row's path has no trailing separator added.
                If Not System.IO.Directory.Exists(target_path) Then
                    Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Create Directory", target_path}))
                End If

                For Each fiX_file In diX.GetFiles(lvSI.SubItems(0).Text & ".wbf*")
                    ' The destination is the subfolder path plus the file name. Duplicate checks
                    ' below use the same subfolder, not the folder picked in the dialog.
                    lvSI_dir = fiX_file.FullName & ";" & Common_Functions.Handle_Backslash(target_path, 1) & fiX_file.Name

                    If Common_Functions.Check_For_Duplicate_File(Handle_Backslash(target_path, 1) & fiX_file.Name) = True Then

                        If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                        Else
                            mmsgbox.mbox(language.langConst00 & " " & fiX_file.Name & " " & language.langConst01, language.langConst02)
                            System.Windows.Forms.Application.DoEvents()
                        End If

                        If mmsgbox.dlgResult = "yestoall" Then
                            Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Move File - Overwrite", lvSI_dir, lvSI.SubItems(9).Text, Nothing}))
                        ElseIf mmsgbox.dlgResult = "notoall" Then
                            Continue For
                        ElseIf mmsgbox.dlgResult = "yes" Then
                            Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Move File - Overwrite", lvSI_dir, lvSI.SubItems(9).Text, Nothing}))
                            mmsgbox.dlgResult = Nothing
                        End If
                    Else
                        Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Move File", lvSI_dir, lvSI.SubItems(9).Text, Nothing}))
                    End If

                Next

                For Each fiX In diX.GetFiles(lvSI.SubItems(0).Text & "*.txt")
                    lvSI_dir = fiX.FullName & ";" & Common_Functions.Handle_Backslash(target_path, 1) & fiX.Name

                    If Common_Functions.Check_For_Duplicate_File(Handle_Backslash(target_path, 1) & fiX.Name) = True Then

                        If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                        Else
                            mmsgbox.mbox(language.langConst00 & " " _
                                         & fiX.Name & " " _
                                         & language.langConst01, language.langConst02)
                        End If

                        If mmsgbox.dlgResult = "yestoall" Then
                            Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Move File - Overwrite", lvSI_dir, Nothing, Nothing}))
                        ElseIf mmsgbox.dlgResult = "notoall" Then
                            Continue For
                        ElseIf mmsgbox.dlgResult = "yes" Then
                            Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Move File - Overwrite", lvSI_dir, Nothing, Nothing}))
                            mmsgbox.dlgResult = Nothing
                        End If
                    Else
                        Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Move File", lvSI_dir, Nothing, Nothing}))
                    End If

                Next
            End If
        Next

        If same_dir_flag = 1 Then
            same_dir_flag = 0
            mmsgbox.dlgResult = Nothing
            MsgBox(language.langConst13, MsgBoxStyle.Critical, language.langConst02)
            Exit Sub
        Else
            mmsgbox.dlgResult = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Queues deletion of each selected entry's .wbf* and *.txt files. Every file is confirmed, not
    ''' only conflicts; prompts use langConst16 and the title langConst37.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem1.Click

        Dim lv11 As Object

        If Me.MyTabControl1.SelectedIndex = 0 Then
            lv11 = lv1
        ElseIf Me.MyTabControl1.SelectedIndex = 1 Then
            lv11 = lv6
        End If

        Dim diX As DirectoryInfo
        Dim lvSI As ListViewItem
        Dim lvSI_path As String
        Dim fiX_file As FileInfo
        Dim fiX As FileInfo

        For Each lvSI In lv11.SelectedItems

            lvSI_path = Common_Functions.Handle_Backslash(lvSI.SubItems(6).Text, 1)
            diX = My.Computer.FileSystem.GetDirectoryInfo(lvSI_path)

            ' There is no same-folder test here, because a delete has no destination.
            For Each fiX_file In diX.GetFiles(lvSI.SubItems(0).Text & ".wbf*")

                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " _
                                 & fiX_file.Name & " " _
                                 & language.langConst16, language.langConst37)
                    System.Windows.Forms.Application.DoEvents()

                End If

                ' The answers behave as in the move handlers. "yestoall" keeps queuing without
                ' prompts, "yes" queues one file and clears the answer, and "notoall" skips the
                ' remaining files of this entry and of later entries. A plain "no" queues nothing
                ' and leaves the answer in place, so the next file is prompted again.
                If mmsgbox.dlgResult = "yestoall" Then
                    Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Delete File", fiX_file.FullName, lvSI.SubItems(9).Text, Nothing}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Delete File", fiX_file.FullName, lvSI.SubItems(9).Text, Nothing}))
                    mmsgbox.dlgResult = Nothing
                End If

            Next

            For Each fiX In diX.GetFiles(lvSI.SubItems(0).Text & "*.txt")

                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " _
                                 & fiX.Name & " " _
                                 & language.langConst16, language.langConst37)
                End If

                If mmsgbox.dlgResult = "yestoall" Then
                    ' Delete rows for .txt files leave the column-9 slot empty, just as in the
                    ' move rows.
                    Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Delete File", fiX.FullName, Nothing, Nothing}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Delete File", fiX.FullName, Nothing, Nothing}))
                    mmsgbox.dlgResult = Nothing
                End If

            Next

        Next

        ' This clears any sticky answer so a later menu action prompts again.
        mmsgbox.dlgResult = Nothing

    End Sub

    ''' <summary>
    ''' Queues one "Re-split to No Split" row per selected entry. The row carries the entry's folder
    ''' from column 6 as given, without backslash handling. No files are listed and no prompts are
    ''' shown.
    ''' </summary>
    Private Sub NoSplitToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoSplitToolStripMenuItem4.Click
        Dim lv11 As Object

        If Me.MyTabControl1.SelectedIndex = 0 Then
            lv11 = lv1
        ElseIf Me.MyTabControl1.SelectedIndex = 1 Then
            lv11 = lv6
        End If

        Dim lvSI As ListViewItem

        For Each lvSI In lv11.SelectedItems
            Me.lv2.Items.Add(New ListViewItem(New String() {lvSI.SubItems(0).Text, lvSI.SubItems(1).Text, "Queued", "Re-split to No Split", lvSI.SubItems(6).Text}))
        Next

    End Sub

#End Region


End Class
