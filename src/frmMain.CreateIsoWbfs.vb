Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region " Context Menu - Copy to hard drive "

    ''' <summary>
    ''' Writes each selected game as &lt;column 0&gt;.iso inside a folder named from columns 0 and 1
    ''' under the chosen path.
    ''' </summary>
    Private Sub GameidisoToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GameidisoToolStripMenuItem5.Click

        fbd3.Description = language.langConst17
        ' Cancelling the folder picker leaves lv2 untouched.
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        Dim dirPath As String
        Dim lv As Object

        ' Index 0 takes lv1 and index 1 takes lv6; lv is late-bound, so SelectedItems is resolved
        ' at run time.
        If MyTabControl1.SelectedIndex = 0 Then lv = lv1
        If MyTabControl1.SelectedIndex = 1 Then lv = lv6

        Dim strCmd As String = Nothing

        dirPath = fbd3.SelectedPath
        ' Handle_Backslash with 1 is used on every path that a name is appended to directly, as
        ' dirPath is below.
        dirPath = Handle_Backslash(dirPath, 1)

        Dim lvItem As ListViewItem
        Dim strNewDir As String
        For Each lvItem In lv.SelectedItems

            ' Spaces in the title become underscores, e.g. "ACTP" and "Some Game " give
            ' "ACTP_Some_Game_", which the next line trims to "ACTP_Some_Game".
            strNewDir = dirPath & lvItem.SubItems(0).Text & "_" & lvItem.SubItems(1).Text.Replace(" ", "_")
            ' Only a single trailing underscore is removed, which also covers an empty title:
            ' "ACTP_" becomes "ACTP".
            If Strings.Right(strNewDir, 1) = "_" Then strNewDir = strNewDir.Remove(strNewDir.Length - 1)

            ' The directory job is queued ahead of this item's .iso job, and only when the folder
            ' does not exist yet.
            If Not System.IO.Directory.Exists(strNewDir) Then lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create Directory", strNewDir}))

            ' strCmd is rebuilt for each item, so nothing from a previous item carries into the
            ' next command.
            strCmd = Get_Copy_Options() & " "
            strCmd += """" & Handle_Backslash(lvItem.SubItems(6).Text, 1) & lvItem.SubItems(7).Text & """" ' DIR DATA

            strCmd += " convert """ & Handle_Backslash(strNewDir, 1) & lvItem.SubItems(0).Text & ".iso""" ' <other options> -0 -b "F:\Wii games\ACTP" convert "F:\Wii games\ACTP\ACTP.iso"

            ' A missing target gets a plain create job whose payload is the command alone.
            If Not System.IO.File.Exists(Handle_Backslash(strNewDir, 1) & lvItem.SubItems(0).Text & ".iso") Then
                lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create .iso File", strCmd}))
            Else
                ' A sticky answer from an earlier item skips the prompt; any other value,
                ' including "yes" cleared below, shows the dialog again.
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " & lvItem.SubItems(0).Text & ".iso " & language.langConst01, language.langConst02)
                    Application.DoEvents()
                End If

                ' Overwrite jobs carry "command;target path", so the processor gets the file to
                ' replace after the semicolon.
                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create .iso File - Overwrite", strCmd & ";" & Handle_Backslash(strNewDir, 1) & lvItem.SubItems(0).Text & ".iso"}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    ' The item is skipped, although a directory job may already have been queued
                    ' for it above.
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create .iso File - Overwrite", strCmd & ";" & Handle_Backslash(strNewDir, 1) & lvItem.SubItems(0).Text & ".iso"}))
                    ' Clearing a single "yes" makes the next existing file prompt again instead of
                    ' being overwritten silently.
                    mmsgbox.dlgResult = Nothing
                End If
            End If

        Next

        ' Clearing here keeps a yes-to-all or no-to-all answer from leaking into the next menu
        ' action.
        mmsgbox.dlgResult = Nothing

    End Sub

    ''' <summary>
    ''' Same flow as the handler above, but the .iso inside the per-game folder is named from both
    ''' columns 0 and 1, matching the folder name.
    ''' </summary>
    Private Sub GameidgametitleisoToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GameidgametitleisoToolStripMenuItem5.Click

        fbd3.Description = language.langConst17
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        Dim dirPath As String
        Dim lv As Object

        If MyTabControl1.SelectedIndex = 0 Then lv = lv1
        If MyTabControl1.SelectedIndex = 1 Then lv = lv6

        Dim strCmd As String = Nothing

        dirPath = fbd3.SelectedPath
        dirPath = Handle_Backslash(dirPath, 1)

        Dim lvItem As ListViewItem
        Dim strNewDir As String
        Dim strNewFile As String
        For Each lvItem In lv.SelectedItems

            strNewDir = dirPath & lvItem.SubItems(0).Text & "_" & lvItem.SubItems(1).Text.Replace(" ", "_")
            If Strings.Right(strNewDir, 1) = "_" Then strNewDir = strNewDir.Remove(strNewDir.Length - 1)

            If Not System.IO.Directory.Exists(strNewDir) Then lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create Directory", strNewDir}))

            strCmd = Get_Copy_Options() & " "
            strCmd += """" & Handle_Backslash(lvItem.SubItems(6).Text, 1) & lvItem.SubItems(7).Text & """" ' DIR DATA

            ' For "ACTP" and "Some Game" this gives <dir>\ACTP_Some_Game\ACTP_Some_Game, with the
            ' same single trailing underscore trim.
            strNewFile = Handle_Backslash(strNewDir, 1) & lvItem.SubItems(0).Text & "_" & lvItem.SubItems(1).Text.Replace(" ", "_")
            If Strings.Right(strNewFile, 1) = "_" Then strNewFile = strNewFile.Remove(strNewFile.Length - 1)

            strCmd += " convert """ & strNewFile & ".iso""" ' <other options> -0 -b "F:\Wii games\ACTP" convert "F:\Wii games\ACTP\ACTP_S_American_Cube_to_Wii_Transfer.iso"

            If Not System.IO.File.Exists(strNewFile & ".iso") Then
                lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create .iso File", strCmd}))
            Else
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    ' The prompt shows only the file name, cut from strNewFile by the length of
                    ' the folder prefix.
                    mmsgbox.mbox(language.langConst00 & " " & strNewFile.Substring(Handle_Backslash(strNewDir, 1).Length) & ".iso " & language.langConst01, language.langConst02)
                    Application.DoEvents()
                End If

                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create .iso File - Overwrite", strCmd & ";" & strNewFile & ".iso"}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create .iso File - Overwrite", strCmd & ";" & strNewFile & ".iso"}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If

        Next

        mmsgbox.dlgResult = Nothing

    End Sub

    ''' <summary>
    ''' Queues .wbfs conversions straight into the chosen folder, with no per-game subfolder and no
    ''' directory job.
    ''' </summary>
    Private Sub NoSplitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoSplitToolStripMenuItem.Click

        fbd3.Description = language.langConst18
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        Dim dirPath As String
        Dim lv As Object

        If MyTabControl1.SelectedIndex = 0 Then lv = lv1
        If MyTabControl1.SelectedIndex = 1 Then lv = lv6

        Dim strCmd As String = Nothing

        dirPath = fbd3.SelectedPath
        dirPath = Handle_Backslash(dirPath, 1)

        Dim lvItem As ListViewItem
        For Each lvItem In lv.SelectedItems

            ' This handler and the next differ only in this switch: -0 here, -2 there.
            strCmd = Get_Copy_Options() & " -0 -b "
            strCmd += """" & Handle_Backslash(lvItem.SubItems(6).Text, 1) & lvItem.SubItems(7).Text & """" ' DIR DATA
            ' The convert target is the folder itself, so Handle_Backslash is called with 0 rather
            ' than with a file name appended.
            strCmd += " convert """ & Handle_Backslash(dirPath, 0) & """" ' <other options> -0 -b "F:\Wii games\ACTP" convert "F:\Wii games"

            ' The existence check looks for <column 0>.wbfs in the chosen folder, while the
            ' command names only the folder.
            If Not System.IO.File.Exists(Handle_Backslash(dirPath, 1) & lvItem.SubItems(0).Text & ".wbfs") Then
                lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create .wbfs File", strCmd}))
            Else
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " & lvItem.SubItems(0).Text & ".wbfs " & language.langConst01, language.langConst02)
                    Application.DoEvents()
                End If

                If mmsgbox.dlgResult = "yestoall" Then
                    ' Unlike the .iso handlers, the part after the semicolon is the folder, not a
                    ' file path.
                    lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create .wbfs File - Overwrite", strCmd & ";" & Handle_Backslash(dirPath, 0)}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create .wbfs File - Overwrite", strCmd & ";" & Handle_Backslash(dirPath, 0)}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If

        Next

        mmsgbox.dlgResult = Nothing

    End Sub
    ''' <summary>
    ''' Identical to the handler above except for the -2 switch passed before -b.
    ''' </summary>
    Private Sub Gb32kSplitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gb32kSplitToolStripMenuItem.Click

        fbd3.Description = language.langConst18
        If fbd3.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        Dim dirPath As String
        Dim lv As Object

        If MyTabControl1.SelectedIndex = 0 Then lv = lv1
        If MyTabControl1.SelectedIndex = 1 Then lv = lv6

        Dim strCmd As String = Nothing

        dirPath = fbd3.SelectedPath
        dirPath = Handle_Backslash(dirPath, 1)

        Dim lvItem As ListViewItem
        For Each lvItem In lv.SelectedItems

            ' Only this switch differs from the -0 handler; the source and convert parts are built
            ' the same way.
            strCmd = Get_Copy_Options() & " -2 -b "
            strCmd += """" & Handle_Backslash(lvItem.SubItems(6).Text, 1) & lvItem.SubItems(7).Text & """" ' DIR DATA
            strCmd += " convert """ & Handle_Backslash(dirPath, 0) & """" ' <other options> -2 -b "F:\Wii games\ACTP" convert "F:\Wii games"

            If Not System.IO.File.Exists(Handle_Backslash(dirPath, 1) & lvItem.SubItems(0).Text & ".wbfs") Then
                lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create .wbfs File", strCmd}))
            Else
                If mmsgbox.dlgResult = "notoall" Or mmsgbox.dlgResult = "yestoall" Then
                Else
                    mmsgbox.mbox(language.langConst00 & " " & lvItem.SubItems(0).Text & ".wbfs " & language.langConst01, language.langConst02)
                    Application.DoEvents()
                End If

                If mmsgbox.dlgResult = "yestoall" Then
                    lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create .wbfs File - Overwrite", strCmd & ";" & Handle_Backslash(dirPath, 0)}))
                ElseIf mmsgbox.dlgResult = "notoall" Then
                    ' No job is queued for this item; the loop moves on with the no-to-all answer
                    ' still in place.
                    Continue For
                ElseIf mmsgbox.dlgResult = "yes" Then
                    lv2.Items.Add(New ListViewItem(New String() {lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, "Queued", "Create .wbfs File - Overwrite", strCmd & ";" & Handle_Backslash(dirPath, 0)}))
                    mmsgbox.dlgResult = Nothing
                End If
            End If

        Next

        ' Reset so later actions start without a remembered answer.
        mmsgbox.dlgResult = Nothing

    End Sub

#End Region  ' /Context Menu - Copy to hard drive

End Class
