' Main window that lists games from two sources (lv1 on tab 0, lv6 on tab 1), keeps a job queue in
' lv2 and a log in lv4, and runs the external wbfs_file.exe tool while showing its progress.
' Timer1 drives the queue: each tick refreshes the queue count, checks the TimeToGo exit flag and
' then calls Process_Queue. The tool is started either without waiting (Run_Process1) or with a
' DoEvents wait loop that can send it ABORT (Run_Process2). Its output lines arrive on a
' background thread and are marshalled to the UI thread, where lines with a percent and an ETA
' update the progress bar and status label. Each settings menu handler follows the same order:
' change a myset_ value, call Save_Settings, then call Select_Checked_Menus so the check marks
' match.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel10 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lv6 As MyListView
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' Holds tab page 4 after MyTabControl1_SelectedIndexChanged takes it out of the tab control.
    ''' </summary>
    Public TempTab As TabPage 'stores the removed tab page
    ''' <summary>
    ''' Set to the list's path just before Add_WBFS_Partition_To_Listview runs on an F5 refresh of a
    ''' WBFS partition.
    ''' </summary>
    Public wbfsDrive As String 'WBFS Drive
    ''' <summary>
    ''' Written only by UpdateTextBox2, as the integer part of the last percent line, stored as
    ''' text.
    ''' </summary>
    Public curPercent As String 'wbfs_file Percent
    ''' <summary>
    ''' FormClosing sets this to "end" when jobs are still queued; the next Timer1 tick sees it and
    ''' exits the application.
    ''' </summary>
    Public TimeToGo As String 'exit flag
    ''' <summary>
    ''' Run_Process2 reads this to stop waiting early, and resets it to False before sending ABORT
    ''' to the tool.
    ''' </summary>
    Public abortRequested As Boolean
    ''' <summary>
    ''' Folder that lv1 was filled from; F5 reloads from it.
    ''' </summary>
    Public List_A_Location As String 'Listview A Path
    Public List_B_Location As String 'Listview B Path

    'cleans up process, and exits
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A non-empty queue cancels this close, but TimeToGo makes Timer1_Tick clear lv2 and call
        ' Application.Exit. That second close finds lv2 empty and goes through.
        If lv2.Items.Count <> 0 Then
            MsgBox(langConst03, vbInformation, langConst02)
            TimeToGo = "end"
            e.Cancel = True
        End If
        ' Window size and position are saved on every close attempt, including one that gets
        ' cancelled.
        myset_sizex = Me.Width
        myset_sizey = Me.Height
        myset_left = Me.Left
        myset_top = Me.Top
        Save_Settings()
    End Sub

    'select all programs, f5 refresh, or jump to a title by its first letter
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only tabs 0 and 1 hold game lists, so keys on any other tab are marked handled and
        ' ignored.
        If MyTabControl1.SelectedIndex <> 0 And MyTabControl1.SelectedIndex <> 1 Then
            e.Handled = True
            Return
        End If

        Dim LV_Name As Object = Nothing
        'get active listview
        If MyTabControl1.SelectedIndex = 0 Then
            LV_Name = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            LV_Name = lv6
        End If
        ' Ctrl+A selects every row in the list view of the active tab.
        If e.KeyCode = Keys.A AndAlso e.Control Then
            SelectAllItems(LV_Name)
            e.Handled = True
            Return
        ElseIf e.KeyCode = Keys.F5 Then 'will refresh games.
            ' F5 decides how to reload from column 4 of the first row only: ".wbfs" or ".iso"
            ' rescans files of that type in the saved folder, and "WBFS" reads a partition. Any
            ' other text reloads nothing, and the key is still marked handled.
            If MyTabControl1.SelectedIndex = 0 And lv1.Items.Count > 0 Then
                If lv1.Items(0).SubItems(4).Text = ".wbfs" Then
                    Add_Wbfs_Iso_Files_To_Listview(".wbfs", lv1, 0, True, List_A_Location)
                ElseIf lv1.Items(0).SubItems(4).Text = ".iso" Then
                    Add_Wbfs_Iso_Files_To_Listview(".iso", lv1, 0, True, List_A_Location)
                ElseIf lv1.Items(0).SubItems(4).Text = "WBFS" Then 'has a wbfs part.
                    wbfsDrive = List_A_Location
                    Add_WBFS_Partition_To_Listview(lv1, 0, True)
                End If
                e.Handled = True
                Return
            ElseIf MyTabControl1.SelectedIndex = 1 And lv6.Items.Count > 0 Then
                If lv6.Items(0).SubItems(4).Text = ".wbfs" Then
                    Add_Wbfs_Iso_Files_To_Listview(".wbfs", lv6, 1, True, List_B_Location)
                ElseIf lv6.Items(0).SubItems(4).Text = ".iso" Then
                    Add_Wbfs_Iso_Files_To_Listview(".iso", lv6, 1, True, List_B_Location)
                ElseIf lv6.Items(0).SubItems(4).Text = "WBFS" Then 'has a wbfs part.
                    wbfsDrive = List_B_Location
                    Add_WBFS_Partition_To_Listview(lv6, 1, True)
                End If
                e.Handled = True
                Return
            Else
                e.Handled = True
                Return
            End If
        End If

        ' Any other key jumps to the next row whose column 1 text starts with that key. The search
        ' starts one row after a single selection, and at row 0 when there is no selection or more
        ' than one row is selected.
        Dim startIndex As Integer
        If LV_Name.Items.Count = 0 Then
            e.Handled = True
            Return
        ElseIf LV_Name.SelectedItems.Count = 1 Then
            startIndex = LV_Name.SelectedIndices.Item(0) + 1
        Else
            startIndex = 0
        End If
        ' Past the last row the search wraps to the top. For example, with 5 rows and row 4
        ' selected, startIndex would be 5 and becomes 0.
        If startIndex > LV_Name.Items.Count - 1 Then startIndex = 0
        For i As Integer = startIndex To LV_Name.Items.Count - 1
            ' The key name is lowercased, so A gives "a". Names longer than one character, such as
            ' "d1" or "space", never equal a one-character prefix and so never match.
            Dim strChar As String = e.KeyCode.ToString.ToLower()
            If strChar = Microsoft.VisualBasic.Left(LV_Name.Items(i).SubItems(1).Text.ToLower, 1) Then
                DeselectAllItems(LV_Name)
                LV_Name.Items(i).Selected = True
                LV_Name.Select()
                LV_Name.SelectedItems(0).EnsureVisible()
                e.Handled = True
                Return
            End If
        Next
        ' The wrap-around pass covers rows 0 to startIndex, which includes the row that is
        ' currently selected. Pressing the same letter again keeps cycling through every match,
        ' and with only one match it stays on that row.
        For i As Integer = 0 To startIndex 'roll over
            Dim strChar As String = e.KeyCode.ToString.ToLower()
            If strChar = Microsoft.VisualBasic.Left(LV_Name.Items(i).SubItems(1).Text.ToLower, 1) Then
                DeselectAllItems(LV_Name)
                LV_Name.Items(i).Selected = True
                LV_Name.Select()
                LV_Name.SelectedItems(0).EnsureVisible()
                e.Handled = True
                Return
            End If
        Next

    End Sub

    'Initialize Everything
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If the tool reports any version other than 2.9, the copy in the startup folder is
        ' deleted and a row is added to the log.
        Dim WBFSVersion As String = Check_WBFS_Version()
        Const WBFS_CorrectVersion As String = "2.9"
        If WBFSVersion <> WBFS_CorrectVersion Then
            lv4.Items.Add(New ListViewItem(New String() {"000000", "wbfs_file.exe ver" & WBFSVersion & " replaced with ver" & WBFS_CorrectVersion, "Replace Invalid Version", "Success", Now}))
            System.IO.File.Delete(Handle_Backslash(System.Windows.Forms.Application.StartupPath, 1) & "wbfs_file.exe")
        End If
        ' Settings must be loaded before the language default is applied, because the default
        ' fills in only a language that was not set.
        Get_Settings()
        If myset_program_language = Nothing Then myset_program_language = "English"

        ' The language folder is created before the check for English.ini, so that Get_English_Ini
        ' has a folder to write into.
        If Not System.IO.Directory.Exists(Handle_Backslash(Application.StartupPath, 1) & "language") Then
            System.IO.Directory.CreateDirectory(Handle_Backslash(Application.StartupPath, 1) & "language")
            lv4.Items.Add(New ListViewItem(New String() {"000000", "Missing Language Directory", "Create", "Success", Now}))
        End If

        If Not System.IO.File.Exists(Handle_Backslash(Application.StartupPath, 1) & "language\English.ini") Then
            Get_English_Ini()
            lv4.Items.Add(New ListViewItem(New String() {"000000", "Missing English Language File", "Create", "Success", Now}))
        End If

        lv2.Height = 115
        StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        StatusStrip1.BringToFront()

        StatusStrip2.Dock = System.Windows.Forms.DockStyle.None
        StatusStrip2.BringToFront()

        Apply_Language()

        ' Columns are removed from the highest index down. Removing 4 first would shift the old
        ' columns 5 and 6 to 4 and 5, and the wrong columns would be deleted.
        lv2.Columns.RemoveAt(6)
        lv2.Columns.RemoveAt(5)
        lv2.Columns.RemoveAt(4)

        lv1.Columns.RemoveAt(9)
        lv6.Columns.RemoveAt(9)
        Program_Start()
        Refresh_Titles()
        Create_Paths()

        Get_Custom_Themes()
        Get_Custom_Language()

        Set_Theme(myset_theme)
        Dim FVI As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
        Me.Text = "Wii Game Manager v" & FVI.FileMajorPart & "." & FVI.FileMinorPart

        ' The Resize handler is called directly, with no sender or event arguments, to lay out the
        ' controls once before the form is shown.
        frmMain_Resize(Nothing, Nothing)
        ' The timer starts last, so queue processing begins only after the settings, paths, themes
        ' and language are in place.
        Timer1.Start()
    End Sub

    'timer to set queue total and check the queue routine
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Shows the number of queued jobs. When the queue is empty the ETA label is cleared, so an
        ' old ETA does not stay on screen.
        ToolStripStatusLabel8.Text = lv2.Items.Count
        If lv2.Items.Count = 0 Then
            ToolStripStatusLabel10.Text = Nothing
        End If
        System.Windows.Forms.Application.DoEvents()
        ' The queue is cleared before Application.Exit, so the FormClosing check that follows lets
        ' the close go through.
        If TimeToGo = "end" Then
            Timer1.Stop()
            lv2.Items.Clear()
            Application.Exit()
            Exit Sub
        End If
        Process_Queue()
    End Sub

    'customized tabcontrol
    Private Sub MyTabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyTabControl1.SelectedIndexChanged
        ' Tab 4 is shown only for a while. Once there are more than four tabs and the user picks
        ' another tab, lv5 is emptied and tab 4 is removed and kept in TempTab.
        If MyTabControl1.TabCount > 4 And MyTabControl1.SelectedIndex <> 4 Then
            lv5.Items.Clear()
            TempTab = MyTabControl1.TabPages(4)
            MyTabControl1.TabPages.RemoveAt(4)
        End If

        ' Focus is moved only for tabs 0, 2 and 4; tabs 1 and 3 keep whatever control had focus.
        If MyTabControl1.SelectedIndex = 0 Then
            lv1.Focus()
        ElseIf MyTabControl1.SelectedIndex = 2 Then
            lv4.Focus()
        ElseIf MyTabControl1.SelectedIndex = 4 Then
            lv5.Focus()
        End If

        MyTabControl1.Refresh()
        Update_Statusbar()
    End Sub

    'Menu Toggle Force WBFS Creation Mode
    Private Sub ForceWBFSModeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForceWBFSModeToolStripMenuItem.Click
        ' Swap_Boolean inverts the current flag, and CType turns its result back into a Boolean.
        myset_force_wbfs = CType(Swap_Boolean(myset_force_wbfs), Boolean)
        Save_Settings()
        Select_Checked_Menus()
    End Sub

    'Menu Change Copy Option
    Private Sub CopyGamePartitionOnlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyGamePartitionOnlyToolStripMenuItem.Click
        ' Copy option codes: 0 copies the game partition only, 1 copies all partitions, 2 is the
        ' 1:1 copy.
        myset_copy_option = 0
        Save_Settings()
        Select_Checked_Menus()
    End Sub
    Private Sub CopyAllPartitionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyAllPartitionsToolStripMenuItem.Click
        myset_copy_option = 1
        Save_Settings()
        Select_Checked_Menus()
    End Sub
    Private Sub Copy11ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Copy11ToolStripMenuItem.Click
        myset_copy_option = 2
        Save_Settings()
        Select_Checked_Menus()
    End Sub

    'Menu Change Disc / Full Cover Download
    Private Sub DownloadNormalCustomToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadNormalCustomToolStripMenuItem1.Click
        ' Disc cover download mode: 0 is normal or custom, 1 is custom.
        myset_disc_download = 0
        Save_Settings()
        Select_Checked_Menus()
    End Sub
    Private Sub DownloadCustomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadCustomToolStripMenuItem.Click
        myset_disc_download = 1
        Save_Settings()
        Select_Checked_Menus()
    End Sub
    Private Sub DownloadNormalQualityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadNormalQualityToolStripMenuItem.Click
        ' Full cover download quality: 0 is normal, 1 is high.
        myset_full_download = 0
        Save_Settings()
        Select_Checked_Menus()
    End Sub
    Private Sub DownloadHighQualityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadHighQualityToolStripMenuItem.Click
        myset_full_download = 1
        Save_Settings()
        Select_Checked_Menus()
    End Sub

    'Menu Change Cover Folders (each Set_*_Covers_Location saves the settings)
    Private Sub FlatCoversToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCoversToolStripMenuItem.Click
        Set_Flat_Covers_Location()
        Select_Checked_Menus()
    End Sub
    Private Sub DCoversToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DCoversToolStripMenuItem.Click
        Set_3d_Covers_Location()
        Select_Checked_Menus()
    End Sub
    Private Sub DiscCoversToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiscCoversToolStripMenuItem.Click
        Set_Disc_Covers_Location()
        Select_Checked_Menus()
    End Sub
    Private Sub FullCoversToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullCoversToolStripMenuItem1.Click
        Set_Full_Covers_Location()
        Select_Checked_Menus()
    End Sub

    'Menu Change Titles Language (the item's Tag is the code that goes into the titles.txt download address)
    Private Sub TitlesLanguageToolStripMenuItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem1.Click, SpanishToolStripMenuItem1.Click, DutchToolStripMenuItem1.Click, FrenchToolStripMenuItem1.Click, PortugueseToolStripMenuItem1.Click, ItalianToolStripMenuItem1.Click, GermanToolStripMenuItem1.Click, KoreanToolStripMenuItem1.Click, JapaneseToolStripMenuItem1.Click
        myset_titles_language = CType(sender, ToolStripMenuItem).Tag
        Save_Settings()
        Select_Checked_Menus()
    End Sub

#Region "ToolStripMenuItems3_BG"

    'Menu export all/selected games
    Private Sub AllToCsvToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllToCsvToolStripMenuItem.Click
        ' Export works only for the two game tabs. Mode 0 exports all games and mode 1 exports the
        ' selected games.
        If MyTabControl1.SelectedIndex > 1 Then MsgBox(langconst60, vbInformation, langConst02) : Exit Sub
        Export_Games_To_Csv(0)
    End Sub
    Private Sub SelectedToCsvToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedToCsvToolStripMenuItem.Click
        If MyTabControl1.SelectedIndex > 1 Then MsgBox(langconst60, vbInformation, langConst02) : Exit Sub
        Export_Games_To_Csv(1)
    End Sub

    'Menu export selected/all missing covers 
    Private Sub AllMissingCoversToCsvToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllMissingCoversToCsvToolStripMenuItem.Click
        Dim LV_Name As Object
        If MyTabControl1.SelectedIndex = 0 Then
            LV_Name = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            LV_Name = lv6
        Else
            MsgBox(langconst60, vbInformation, langConst02)
            Exit Sub
        End If
        ' The report below needs rows to work on, so an empty list stops here with a message.
        If Not LV_Name.Items.Count > 0 Then
            MsgBox(LangConst04, vbInformation, langConst02)
            Exit Sub
        End If
        ' The missing-covers report runs first and fills the list that export mode 2 then writes
        ' out.
        ShowMissingCoversReportToolStripMenuItem_Click(Nothing, Nothing)

        'This is made off of the Missing Covers Query. Check that routine to make 
        'sure that the first column is which section to apply to.
        Export_Games_To_Csv(2)
    End Sub
    Private Sub SelectedMissingCoversToCsvToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedMissingCoversToCsvToolStripMenuItem.Click
        Dim LV_Name As Object
        If MyTabControl1.SelectedIndex = 0 Then
            LV_Name = lv1
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            LV_Name = lv6
        Else
            MsgBox(langconst60, vbInformation, langConst02)
            Exit Sub
        End If
        If Not LV_Name.Items.Count > 0 Then
            MsgBox(LangConst04, vbInformation, langConst02)
            Exit Sub
        End If
        ' The selected-only report needs at least one selected row.
        If Not LV_Name.SelectedItems.Count > 0 Then
            MsgBox(LangConst05, vbInformation, langConst02)
            Exit Sub
        End If
        ShowSelectedMissingCoversReportToolStripMenuItem_Click(Nothing, Nothing)

        'This is made off of the Missing Covers Query. Check that routine to make 
        'sure that the first column is which section to apply to.
        Export_Games_To_Csv(2)
    End Sub
    Private Sub LogFileToCSVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogFileToCSVToolStripMenuItem.Click
        ' Mode 3 exports the log, so an empty log shows a message instead.
        If lv4.Items.Count <= 0 Then
            MsgBox(langConst06, vbInformation, langConst02)
            Exit Sub
        End If
        Export_Games_To_Csv(3)
    End Sub
    Private Sub ClearLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearLogToolStripMenuItem.Click
        lv4.Items.Clear()
    End Sub

#End Region

#Region "wbfs_file"

#Region "Run_Processes"

    ''' <summary>
    ''' procNum 0 starts the tool and returns at once, while procNum 1 waits until the tool ends or
    ''' an abort is requested. Any other value runs nothing.
    ''' </summary>
    Sub WBFS_Process(ByVal Args As String, ByVal procNum As Integer)
        Select Case procNum
            Case 0
                Run_Process1(Args)
            Case 1
                Run_Process2(Args)
        End Select
    End Sub

    ''' <summary>
    ''' Starts the tool without a window and reads its standard output line by line on a background
    ''' thread through Myupdate1. The method does not wait for the tool to finish.
    ''' </summary>
    Private Sub Run_Process1(ByVal Args As String)
        Get_Wbfs_App()
        Dim qProcess As New Process()
        With qProcess
            .StartInfo.FileName = "wbfs_file.exe"
            .StartInfo.Arguments = Args
            .StartInfo.UseShellExecute = False
            .StartInfo.CreateNoWindow = True
            .StartInfo.RedirectStandardOutput = True
            .EnableRaisingEvents = True
            .StartInfo.RedirectStandardInput = True
            AddHandler qProcess.OutputDataReceived, AddressOf Myupdate1
            AddHandler qProcess.Exited, AddressOf qExited
            .Start()
            .BeginOutputReadLine()
        End With
    End Sub
    Friend Sub qExited(ByVal sender As Object, ByVal e As EventArgs)
        AccessControl1()
    End Sub
    Private Sub AccessControl1()
        If Me.InvokeRequired Then
            Dim d As New MethodInvoker(AddressOf AccessControl1)
            Me.Invoke(d)
        End If
    End Sub
    ''' <summary>
    ''' Called on a thread-pool thread for each output line, so it hands the text to UpdateTextBox,
    ''' which moves the work to the UI thread.
    ''' </summary>
    Sub Myupdate1(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        UpdateTextBox(e.Data)
    End Sub

    'second process runner
    Private Sub Run_Process2(ByVal Args As String)
        Get_Wbfs_App()
        Dim qProcess2 As New Process
        With qProcess2
            .StartInfo.FileName = "wbfs_file.exe"
            .StartInfo.Arguments = Args
            .StartInfo.UseShellExecute = False
            .StartInfo.CreateNoWindow = True
            .StartInfo.RedirectStandardOutput = True
            .StartInfo.RedirectStandardInput = True
            .EnableRaisingEvents = True
            AddHandler qProcess2.OutputDataReceived, AddressOf Myupdate2
            AddHandler qProcess2.Exited, AddressOf ProcessExited2
            .Start()
            .BeginOutputReadLine()
        End With
        ' DoEvents keeps the form responsive while waiting. abortRequested set to True elsewhere
        ' ends the wait early.
        Do
            System.Windows.Forms.Application.DoEvents()
        Loop Until abortRequested Or qProcess2.HasExited
        ' abortRequested is reset before writing so the next run does not abort at once. WriteLine
        ' sends "ABORT", the extra CR and then the line terminator to the tool's input.
        If abortRequested = True Then
            abortRequested = False
            Dim wsw As System.IO.StreamWriter = qProcess2.StandardInput
            wsw.AutoFlush = True
            wsw.WriteLine("ABORT" & vbCr)
        End If
    End Sub
    Friend Sub ProcessExited2(ByVal sender As Object, ByVal e As EventArgs)
        AccessControl2()
    End Sub
    ''' <summary>
    ''' BeginInvoke queues the call without blocking the thread that raised Exited. On the UI thread
    ''' the form's Tag is then set to "done" to mark that the tool has finished.
    ''' </summary>
    Private Sub AccessControl2()
        If Me.InvokeRequired Then
            Dim d As New MethodInvoker(AddressOf AccessControl2)
            Me.BeginInvoke(d)
        Else
            Me.Tag = "done"
        End If
    End Sub
    ''' <summary>
    ''' Called on a background thread for each output line of the waited-on tool, and forwards the
    ''' line to UpdateTextBox2.
    ''' </summary>
    Sub Myupdate2(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        UpdateTextBox2(e.Data)
    End Sub

#End Region

    ''' <summary>
    ''' Lets UpdateTextBox call itself on the UI thread with the line of text.
    ''' </summary>
    Private Delegate Sub UpdateTextBoxDelegate(ByVal texte As String)
    ''' <summary>
    ''' Invoke blocks the reader thread until the UI thread has handled the line, so progress
    ''' updates are applied in output order. At the end of the stream e.Data is Nothing, and because
    ''' InStr on Nothing returns 0 that call changes nothing.
    ''' </summary>
    Private Sub UpdateTextBox(ByVal Tex As String)
        If Me.InvokeRequired Then
            Dim d As New UpdateTextBoxDelegate(AddressOf UpdateTextBox)
            Me.Invoke(d, New Object() {Tex})
            Return
        End If
        Dim H As String = Nothing
        ' Only lines holding both "%" and "eta" are treated as progress. What comes before the "%"
        ' is read as the percent. For "45% done ETA: 00:12" the bar gets 45 and the label gets
        ' "ETA: 00:12". A line with "eta" but no "eta:" puts the whole line in the label.
        If InStr(Tex, "%") > 0 And InStr(LCase(Tex), "eta") > 0 Then

            H = Microsoft.VisualBasic.Left(Tex, InStr(Tex, "%") - 1)
            tspb1.Value = Int(H)
            ToolStripStatusLabel10.Text = Microsoft.VisualBasic.Right(Tex, Microsoft.VisualBasic.Len(Tex) - InStr(Tex.ToLower, "eta:") + 1)

        End If
    End Sub

    Private Delegate Sub UpdateTextBox2Delegate(ByVal texte As String)
    ''' <summary>
    ''' Works like UpdateTextBox and also keeps the parsed percent in curPercent. For example, "72%
    ''' ETA: 00:05" sets both the bar and curPercent to 72.
    ''' </summary>
    Private Sub UpdateTextBox2(ByVal Tex As String)
        Dim H As String
        If Me.InvokeRequired Then
            Dim d As New UpdateTextBox2Delegate(AddressOf UpdateTextBox2)
            Me.Invoke(d, New Object() {Tex})
            Return
        End If
        If InStr(Tex, "%") > 0 And InStr(LCase(Tex), "eta") > 0 Then
            H = Microsoft.VisualBasic.Left(Tex, InStr(Tex, "%") - 1)
            tspb1.Value = Int(H)
            curPercent = Int(H)
            ToolStripStatusLabel10.Text = Microsoft.VisualBasic.Right(Tex, Microsoft.VisualBasic.Len(Tex) - InStr(Tex.ToLower, "eta:") + 1)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Shows the about box as a modal dialog.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        AboutBox1.ShowDialog()
    End Sub
End Class
