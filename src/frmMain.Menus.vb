' Handles frmMain's menu commands and window layout: selection helpers, settings toggles, the
' processing queue in lv2, menu recoloring for themes, print previews of lv1 or lv6, and drive
' formatting. Runs of wbfs_file.exe work in two ways. Run_Process4 returns at once and reports
' through list99 and process4Status. Check_WBFS_Version and Get_WBFS_Info block until the tool
' exits, and their OutputDataReceived handlers collect output into the shared tmptag2 field. The
' print commands pick a list view from the selected tab and all call PrintOrPreviewListView, which
' chooses its column layout and title from the first row's subitem 4. Both format commands first
' show the select_drive dialog and then read its choice from wbfsDrive.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Output lines from the asynchronous wbfs_file.exe run. Myupdate4 appends to it from the
    ''' output-reading thread, so the list must be created before Run_Process4 is called.
    ''' </summary>
    Public list99 As List(Of String)
    ''' <summary>
    ''' Scratch output buffer shared by Check_WBFS_Version with tmpUpdate and by Get_WBFS_Info with
    ''' infoRec. Each blocking run overwrites or adds to what the previous run left here.
    ''' </summary>
    Public tmptag2 As String
    ''' <summary>
    ''' Set to "done" by AccessControl4 when the asynchronous process exits. Nothing in this class
    ''' resets it, so a caller that polls it has to clear it before each run.
    ''' </summary>
    Public process4Status As String

    ''' <summary>
    ''' Passes the extension so Select_All_Folder works on .iso titles; the next handler does the
    ''' same for .wbfs titles.
    ''' </summary>
    Private Sub SelectAllisoTitlesNotInFolderXToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SelectAllisoTitlesNotInFolderXToolStripMenuItem.Click
        Select_All_Folder(".iso")
    End Sub
    Private Sub SelectAllTitlesNotInFolderXToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles SelectAllTitlesNotInFolderXToolStripMenuItem2.Click
        Select_All_Folder(".wbfs")
    End Sub
    Private Sub SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem2.Click
        Select_All_WBFS()
    End Sub
    ''' <summary>
    ''' Starts wbfs_file.exe without waiting. Output lines collect in list99 and process4Status
    ''' becomes "done" on exit, so callers must poll those fields. list99 must already exist, since
    ''' Myupdate4 adds to it.
    ''' </summary>
    Sub Run_Process4(ByVal Args As String)
        ' Get_Wbfs_App is called before starting, which is also what Check_WBFS_Version does when
        ' the executable is missing from the startup folder.
        Get_Wbfs_App()
        Dim rrr As New Process
        rrr.StartInfo.FileName = "wbfs_file.exe"
        rrr.StartInfo.Arguments = Args
        ' UseShellExecute must be False for output redirection to be allowed, and CreateNoWindow
        ' keeps the console window hidden.
        rrr.StartInfo.UseShellExecute = False
        rrr.StartInfo.CreateNoWindow = True
        rrr.StartInfo.RedirectStandardOutput = True
        ' Without EnableRaisingEvents the Exited event never fires, and process4Status would never
        ' become "done".
        rrr.EnableRaisingEvents = True
        AddHandler rrr.OutputDataReceived, AddressOf Myupdate4
        AddHandler rrr.Exited, AddressOf rrExited
        rrr.Start()
        ' BeginOutputReadLine starts background line reads that raise OutputDataReceived off the
        ' UI thread. The method then returns without waiting, and the Process object is not stored
        ' anywhere.
        rrr.BeginOutputReadLine()
    End Sub
    ''' <summary>
    ''' Exited is raised on a worker thread, which is why AccessControl4 checks InvokeRequired.
    ''' </summary>
    Friend Sub rrExited(sender As Object, e As System.EventArgs)
        AccessControl4()
    End Sub
    Private Sub AccessControl4()
        ' On a non-UI thread, Invoke runs this same method on the UI thread and waits for it to
        ' finish.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf AccessControl4))
        End If
        process4Status = "done"
    End Sub
    Public Sub Myupdate4(ByVal sender As Object, ByVal e As System.Diagnostics.DataReceivedEventArgs)
        ' When the stream ends, OutputDataReceived fires once more with Data = Nothing. In VB,
        ' Nothing compares equal to "", so this test drops that final event and any empty lines.
        If Not e.Data = Nothing Then
            ' This runs on the reader thread and List(Of String) has no locking, so other code
            ' should read list99 only after process4Status says "done".
            list99.Add(e.Data)
        End If
    End Sub

    ''' <summary>
    ''' Sizes the tab control, the lists and the labels to the form. The two branches differ only in
    ''' the tab width: 220 pixels are left for the cover picture when covers are shown, and 60 when
    ''' they are not. Example: a 1000x700 form with covers gives a tab width of 780, list widths of
    ''' 772, a tab height of 425, list heights of 399, and an lv2 top of 490.
    ''' </summary>
    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Not myset_cover_display = "none" Then
            MyTabControl1.Width = Me.Width - 220
            lv1.Width = MyTabControl1.Width - 8
            lv2.Width = MyTabControl1.Width - 8
            lv4.Width = MyTabControl1.Width - 8
            lv5.Width = MyTabControl1.Width - 8
            lv6.Width = MyTabControl1.Width - 8
            MyTabControl1.Height = Me.Height - 275
            lv1.Height = MyTabControl1.Height - 26
            lv4.Height = MyTabControl1.Height - 26
            lv5.Height = MyTabControl1.Height - 26
            lv6.Height = MyTabControl1.Height - 26
            lv2.Top = Me.Height - 210
            Panel1.Height = MyTabControl1.Height - 26
            Panel1.Width = MyTabControl1.Width - 8
            ' Labels 5 and 6, and labels 1 and 7, are placed from Panel1's right edge so they stay
            ' right-aligned. For example, a Panel1 width of 772 puts Label5 at 577 and Label1 at
            ' 632.
            rtb1.Height = MyTabControl1.Height - 96
            rtb1.Width = MyTabControl1.Width - 227
            Label5.Left = Panel1.Width - 195
            Label1.Left = Panel1.Width - 140

            Label6.Left = Panel1.Width - 195
            Label7.Left = Panel1.Width - 140
        Else
            MyTabControl1.Width = Me.Width - 60
            lv1.Width = MyTabControl1.Width - 8
            lv2.Width = MyTabControl1.Width - 8
            lv4.Width = MyTabControl1.Width - 8
            lv5.Width = MyTabControl1.Width - 8
            lv6.Width = MyTabControl1.Width - 8
            MyTabControl1.Height = Me.Height - 275
            lv1.Height = MyTabControl1.Height - 26
            lv4.Height = MyTabControl1.Height - 26
            lv5.Height = MyTabControl1.Height - 26
            lv6.Height = MyTabControl1.Height - 26
            lv2.Top = Me.Height - 210
            Panel1.Height = MyTabControl1.Height - 26
            Panel1.Width = MyTabControl1.Width - 8
            rtb1.Height = MyTabControl1.Height - 96
            rtb1.Width = MyTabControl1.Width - 227
            Label5.Left = Panel1.Width - 195
            Label1.Left = Panel1.Width - 140

            Label6.Left = Panel1.Width - 195
            Label7.Left = Panel1.Width - 140
        End If

        ' The status strips follow lv2 after it moves. StatusStrip1 sits 2 pixels below lv2, and
        ' StatusStrip2 sits 8 pixels above it, both with lv2's left edge and width. lv2's height
        ' is never changed here, so only its top tracks the form.
        StatusStrip1.Left = lv2.Left
        StatusStrip1.Width = lv2.Width
        StatusStrip1.Top = (lv2.Top + lv2.Height) + 2
        StatusStrip2.Left = lv2.Left
        StatusStrip2.Width = lv2.Width
        StatusStrip2.Top = lv2.Top - StatusStrip2.Height - 8

    End Sub

    ''' <summary>
    ''' Cancel leaves the saved path unchanged. Any other dialog result stores the chosen folder and
    ''' saves settings at once.
    ''' </summary>
    Private Sub SetDefaultOpenPathToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SetDefaultOpenPathToolStripMenuItem.Click
        If Not fbdTmp.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            myset_default_path = fbdTmp.SelectedPath
            Save_Settings()
        End If
    End Sub

    ''' <summary>
    ''' ResizeBegin and ResizeEnd fire only when the user drags the window, so PictureBox1 is hidden
    ''' just for the length of that drag.
    ''' </summary>
    Private Sub frmMain_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        PictureBox1.Visible = False
    End Sub
    Private Sub frmMain_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        PictureBox1.Visible = True
    End Sub
    Private Sub SaveWindowSizeAndPositionOnExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SaveWindowSizeAndPositionOnExitToolStripMenuItem.Click
        ' Flips the flag and saves it, then Select_Checked_Menus refreshes the menu check marks to
        ' match.
        myset_savesize = Swap_Boolean(myset_savesize)
        Save_Settings()
        Select_Checked_Menus()
    End Sub


    ''' <summary>
    ''' Fills the genre, players and synopsis controls from wiitdb.xml in the startup folder for the
    ''' game whose id is gmid. If the file is missing, an error box is shown and nothing is loaded.
    ''' If the game or any child node is missing, the matching control keeps its earlier text.
    ''' </summary>
    Private Sub XML_Parse(gmid As String)
        Dim filepath As String = Handle_Backslash(Application.StartupPath, 1) & "wiitdb.xml"
        If Not IO.File.Exists(filepath) Then
            MsgBox(langConst24, MsgBoxStyle.Critical, langConst02)
            Exit Sub
        End If
        ' load the document into an xml document object.
        Dim xd As New Xml.XmlDocument()
        ' With XmlResolver set to Nothing, Load does not fetch external DTDs or entities that the
        ' file refers to.
        xd.XmlResolver = Nothing
        xd.Load(filepath)
        ' Matches the first game element anywhere in the document whose id child text equals gmid
        ' exactly.
        Dim gameNode As Xml.XmlNode = xd.SelectSingleNode("//game[id = '" & gmid & "']")
        If Not gameNode Is Nothing Then
            Dim ipt As Xml.XmlNode

            Dim gen As Xml.XmlNode = gameNode.SelectSingleNode("genre")
            If Not gen Is Nothing Then
                ' InnerXml is used, so any entities or markup inside the genre node appear as raw
                ' text before ProperCase capitalizes each word.
                Label7.Text = StrConv(gen.InnerXml, VbStrConv.ProperCase)
            End If
            ipt = gameNode.SelectSingleNode("input")
            If Not ipt Is Nothing Then
                Label1.Text = ipt.Attributes("players").Value
            End If
            ' Only the synopsis of the locale with lang 'EN' is read, and other locales are
            ' ignored.
            Dim locNode As Xml.XmlNode = gameNode.SelectSingleNode("locale[@lang='EN']/synopsis")
            If Not locNode Is Nothing Then
                rtb1.Text = locNode.InnerXml
            End If
        End If
    End Sub

    Private Sub DownloadUpdatedTitlestxtToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadUpdatedTitlestxtToolStripMenuItem.Click
        Check_For_Titles()
    End Sub

    Private Sub DownloadUpdatedWiitdbxmlToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DownloadUpdatedWiitdbxmlToolStripMenuItem.Click
        ' Nothing is downloaded here; the request is only added to lv2 as a row with status
        ' "Queued" and the job name in its fourth column.
        lv2.Items.Add(New ListViewItem(New String() {"N/A", "wiitdb.xml", "Queued", "Update XML"}))
    End Sub

    Private Sub EdToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EdToolStripMenuItem.Click
        ' Timer1 is paused while the dialog is open and restarted on both exits. The titles are
        ' refreshed only when the dialog is not cancelled.
        Timer1.Stop()
        If Custom_Titles.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then Timer1.Start() : Exit Sub
        Refresh_Titles()
        Timer1.Start()
    End Sub

#Region "Listview4 - Processing"
    Private Sub lv2_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles lv2.MouseClick
        ' The menu appears only for rows after the first. Row 0 of lv2 is never offered for
        ' cancelling, in line with Cancel All stopping at index 1.
        If e.Button = Windows.Forms.MouseButtons.Right And lv2.SelectedItems(0).Index > 0 Then
            cmsProc.Show(MousePosition)
        End If
    End Sub
    Private Sub CancelThisProcessToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CancelThisProcessToolStripMenuItem.Click
        If lv2.SelectedItems.Count > 0 Then
            Dim tid As Integer = lv2.SelectedItems(0).Index
            Dim strid As String = lv2.SelectedItems(0).SubItems(0).Text
            Dim stridz As String = lv2.SelectedItems(0).SubItems(3).Text
            ' Only a row whose status is still "Queued" is removed; a row in any other state stays
            ' in the list.
            If lv2.Items(tid).SubItems(2).Text = "Queued" AndAlso (lv2.Items(tid).SubItems(0).Text = strid And lv2.Items(tid).SubItems(3).Text = stridz) Then lv2.Items(tid).Remove()
            lv2.Refresh()
        End If
    End Sub

    Private Sub CancelAllToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CancelAllToolStripMenuItem.Click
        ' Counts down so each removal does not shift rows that are still to be visited. Stopping
        ' at 1 keeps row 0.
        For outp As Integer = lv2.Items.Count - 1 To 1 Step -1
            lv2.Items(outp).Remove()
        Next
        lv2.Refresh()
    End Sub

#End Region
#Region "Theme Creator"
    ''' <summary>
    ''' Sets the ForeColor of a menu item and of every nested drop-down item, children before
    ''' parent. The exact type check skips separators, other ToolStrip item types and subclasses of
    ''' ToolStripMenuItem, together with everything under them.
    ''' </summary>
    Private Sub search(tsi As ToolStripItem, mnuForecolor As Color)
        If tsi.GetType.Equals(GetType(ToolStripMenuItem)) Then
            For Each item As ToolStripItem In (CType(tsi, ToolStripMenuItem)).DropDownItems
                Call search(item, mnuForecolor)
            Next
            tsi.ForeColor = mnuForecolor
        End If
    End Sub

    Private Sub MenuStrip1_MouseEnter(sender As System.Object, e As System.EventArgs) Handles MenuStrip1.MouseEnter
        ' Each top item and its whole subtree gets the menu bar's ForeColor again, so the themed
        ' color is reapplied whenever the mouse enters the bar.
        For Each mnuitem As ToolStripItem In MenuStrip1.Items
            Call search(mnuitem, MenuStrip1.ForeColor)
        Next
    End Sub
    ''' <summary>
    ''' The same for the drop-down items of a top menu item when the mouse enters it.
    ''' </summary>
    Private Sub TopMenuItems_MouseEnter(sender As System.Object, e As System.EventArgs) Handles OpenToolStripMenuItem.MouseEnter, CoversToolStripMenuItem.MouseEnter, TitlesToolStripMenuItem.MouseEnter, ExportToolStripMenuItem.MouseEnter, OptionsToolStripMenuItem.MouseEnter, HelpToolStripMenuItem.MouseEnter
        Call search(CType(sender, ToolStripItem), MenuStrip1.ForeColor)
    End Sub
    Private Sub ThemeCreatorToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ThemeCreatorToolStripMenuItem.Click
        CustomThemeCreator.ShowDialog(Me)
    End Sub


    Private Sub DefaultToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DefaultToolStripMenuItem.Click
        ' Applies the built-in "Default" theme by name through Set_Theme.
        Set_Theme("Default")
    End Sub
#End Region
#Region "Print"
    Private Sub PrintCurrentListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrintCurrentListToolStripMenuItem.Click
        ' Tab 0 prints lv1, tab 1 prints lv6, and any other tab shows a message instead. All four
        ' print commands use Preview. A lstType of 0 means the whole list and 1 means only the
        ' selected items; the separator variants pass True for colGrid.
        If MyTabControl1.SelectedIndex = 0 Then
            PrintOrPreviewListView(CPrintReportString.PrintPreview.Preview, 0, False, lv1)
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            PrintOrPreviewListView(CPrintReportString.PrintPreview.Preview, 0, False, lv6)
        Else
            MsgBox(langconst60, MsgBoxStyle.Information, langConst02)
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Stops with a message if the list is empty, or if a selected-items print has no selection. It
    ''' then builds four columns: subitem 0 (8 chars), subitem 1 (44), subitem 3 or 2 (15) and
    ''' subitem 5 (13). These add up to exactly 80, which matches CPL80 below.
    ''' </summary>
    Private Sub PrintOrPreviewListView(Preview As CPrintReportString.PrintPreview, lstType As Integer, colGrid As Boolean, lvNum As MyListView)
        If Not lvNum.Items.Count > 0 Then
            MsgBox(langConst25, MsgBoxStyle.Information, langConst02)
            Exit Sub
        End If

        If Not lstType = 0 And Not lvNum.SelectedItems.Count > 0 Then
            MsgBox(langConst26, MsgBoxStyle.Information, langConst02)
            Exit Sub

        End If
        'Construct the PrintStructureCollection that will provide the information about 
        'the column settings.
        Dim PrintStructurePerColumn As New CPrintReportString.PrintListViewCollection
        ' Objects are specific to each column.
        Dim PrintStructureLV As CPrintReportString.PrintStructureListView
        ' Set the properties for each column.
        'Properties include what column of data should be printed in what column.
        'Properties include the Maximum number of chars that the column will wordwrap
        'if wordwrap is needed.
        PrintStructureLV = New CPrintReportString.PrintStructureListView
        PrintStructureLV.Column = 0
        PrintStructureLV.NumberDataColumnChars = 8
        PrintStructureLV.Alignment = CPrintReportString.Align.Left
        PrintStructureLV.PrintColumnWidth = 8
        PrintStructurePerColumn.Add(PrintStructureLV)

        PrintStructureLV = New CPrintReportString.PrintStructureListView
        PrintStructureLV.Column = 1
        PrintStructureLV.NumberDataColumnChars = 44
        PrintStructureLV.Alignment = CPrintReportString.Align.Left
        PrintStructureLV.PrintColumnWidth = 44
        PrintStructurePerColumn.Add(PrintStructureLV)

        ' The first row's subitem 4 decides the layout for the whole printout. For example, when
        ' it is ".iso", subitem 3 is printed under langConst29; for any other value, subitem 2 is
        ' printed under langConst31.
        If lvNum.Items(0).SubItems(4).Text = ".iso" Then
            PrintStructureLV = New CPrintReportString.PrintStructureListView
            PrintStructureLV.Column = 3
            PrintStructureLV.NumberDataColumnChars = 15
            PrintStructureLV.Alignment = CPrintReportString.Align.Left
            PrintStructureLV.PrintColumnWidth = 15
            PrintStructurePerColumn.Add(PrintStructureLV)
        Else
            PrintStructureLV = New CPrintReportString.PrintStructureListView
            PrintStructureLV.Column = 2
            PrintStructureLV.NumberDataColumnChars = 15
            PrintStructureLV.Alignment = CPrintReportString.Align.Left
            PrintStructureLV.PrintColumnWidth = 15
            PrintStructurePerColumn.Add(PrintStructureLV)
        End If


        PrintStructureLV = New CPrintReportString.PrintStructureListView
        PrintStructureLV.Column = 5
        PrintStructureLV.NumberDataColumnChars = 13
        PrintStructureLV.Alignment = CPrintReportString.Align.Left
        PrintStructureLV.PrintColumnWidth = 13
        PrintStructurePerColumn.Add(PrintStructureLV)

        ' Objects are specific to a given ListView
        Dim printOptions As CPrintReportString.PrintOptions

        ' Set the specs for the whole list.
        printOptions = New CPrintReportString.PrintOptions

        ' Specify Maximum of how many chars can fit in every column PER LINE.
        ' Remember that one char is typically about 1/10th of an inch. Using that as a guide,
        ' make sure user knows that the total chars of all columns cannot exceed
        ' 130 or so chars for PORTRAIT mode or 225 chars for Landscape mode. 
        printOptions.CharsPerLine = CPrintReportString.CharsPerLine.CPL80

        'Specify the Column Header strings to print.
        'Use the same widths here as in the column Max sizes.
        If lvNum.Items(0).SubItems(4).Text = ".iso" Then
            ' The header parts are padded to the same 8, 44, 15 and 13 widths so that they line up
            ' with the data columns.
            printOptions.ColHdr1 = langConst27.PadRight(8) & langConst28.PadRight(44) & langConst29.PadRight(15) & langConst30.PadRight(13)
        Else
            printOptions.ColHdr1 = langConst27.PadRight(8) & langConst28.PadRight(44) & langConst31.PadRight(15) & langConst30.PadRight(13)
        End If
        ' Specify whether the printout should be Landscape or Portrait.

        printOptions.Portrait = CPrintReportString.PrintOrientation.Portrait

        ' The title follows the first row's marker: ".wbfs", ".iso" and "WBFS" each have their own
        ' title, and any other value gets langConst35.
        If lvNum.Items(0).SubItems(4).Text = ".wbfs" Then
            printOptions.Title = langConst32
        Else
            If lvNum.Items(0).SubItems(4).Text = ".iso" Then
                printOptions.Title = langConst33
            Else
                If lvNum.Items(0).SubItems(4).Text = "WBFS" Then
                    printOptions.Title = langConst34
                Else
                    printOptions.Title = langConst35
                End If
            End If
        End If
        ' Specify whether the printout should be to Printer or to the Preview Screen.
        printOptions.PrintOrPreview = Preview
        printOptions.Boxed = True
        printOptions.LeftMarginExtender = CPrintReportString.MarginExtender.FiveOneHunderdthsInch
        printOptions.RightMarginExtender = CPrintReportString.MarginExtender.None
        printOptions.TopMarginExtender = CPrintReportString.MarginExtender.OneHalfInch
        printOptions.BottomMarginExtender = CPrintReportString.MarginExtender.OneHalfInch

        Dim cpg As New CPrintReportString.CPrintGrid
        ' Send the Listview and various objects to the print Class, cpg.
        If lstType = 0 Then
            cpg.PrintGrid(lvNum, PrintStructurePerColumn, printOptions, colGrid)
        Else
            cpg.PrintGrid2(lvNum, PrintStructurePerColumn, printOptions, colGrid)
        End If
    End Sub

    Private Sub PrintSelectedItemsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrintSelectedItemsToolStripMenuItem.Click
        If MyTabControl1.SelectedIndex = 0 Then
            PrintOrPreviewListView(CPrintReportString.PrintPreview.Preview, 1, False, lv1)
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            PrintOrPreviewListView(CPrintReportString.PrintPreview.Preview, 1, False, lv6)
        Else
            MsgBox(langconst60, MsgBoxStyle.Information, langConst02)
            Exit Sub
        End If
    End Sub

    Private Sub PrintCurrentListWithSeperatorsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrintCurrentListWithSeperatorsToolStripMenuItem.Click
        If MyTabControl1.SelectedIndex = 0 Then
            PrintOrPreviewListView(CPrintReportString.PrintPreview.Preview, 0, True, lv1)
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            PrintOrPreviewListView(CPrintReportString.PrintPreview.Preview, 0, True, lv6)
        Else
            MsgBox(langconst60, MsgBoxStyle.Information, langConst02)
            Exit Sub
        End If
    End Sub

    Private Sub PrintSelectedItemsWithSeperatorsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PrintSelectedItemsWithSeperatorsToolStripMenuItem.Click
        If MyTabControl1.SelectedIndex = 0 Then
            PrintOrPreviewListView(CPrintReportString.PrintPreview.Preview, 1, True, lv1)
        ElseIf MyTabControl1.SelectedIndex = 1 Then
            PrintOrPreviewListView(CPrintReportString.PrintPreview.Preview, 1, True, lv6)
        Else
            MsgBox(langconst60, MsgBoxStyle.Information, langConst02)
            Exit Sub
        End If
    End Sub
#End Region

#Region "Change Language"
    Private Sub EnglishToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
        ' The language choice is saved first, then applied to the UI, and then the menu check
        ' marks are refreshed.
        myset_program_language = "English"
        Save_Settings()
        Apply_Language()
        Select_Checked_Menus()
    End Sub
#End Region

#Region "Format Drives"
    ''' <summary>
    ''' Runs "wbfs_file.exe -h" to completion and parses the version from the line that tmpUpdate
    ''' kept. When that line is longer than 10 characters, the text from character 14 up to just
    ''' before the credit marker is taken and trimmed. Example: if the marker starts at position 30,
    ''' Mid(s, 14, 16) returns characters 14 to 29. The function has no As clause, so it returns
    ''' Object.
    ''' </summary>
    Private Function Check_WBFS_Version()
        If Not IO.File.Exists(Handle_Backslash(Application.StartupPath, 1) & "wbfs_file.exe") Then
            Get_Wbfs_App()
        End If
        Dim versionProcess As New Process
        versionProcess.StartInfo.FileName = "wbfs_file.exe"
        versionProcess.StartInfo.Arguments = "-h"
        versionProcess.StartInfo.UseShellExecute = False
        versionProcess.StartInfo.CreateNoWindow = True
        versionProcess.StartInfo.RedirectStandardOutput = True
        versionProcess.EnableRaisingEvents = True
        AddHandler versionProcess.OutputDataReceived, AddressOf tmpUpdate
        versionProcess.Start()
        versionProcess.BeginOutputReadLine()
        ' The parameterless WaitForExit also waits for the redirected output events to finish, so
        ' tmptag2 is complete before it is parsed. It blocks the UI thread until the tool ends.
        versionProcess.WaitForExit()
        versionProcess.Dispose()
        If Len(tmptag2) > 10 Then
            tmptag2 = Mid(tmptag2, 14, InStr(tmptag2.ToLower, "by toolmaker") - 14)
        End If
        Return Trim(tmptag2)
    End Function

    Sub tmpUpdate(ByVal sender As Object, ByVal e As System.Diagnostics.DataReceivedEventArgs)
        If Not e.Data = Nothing Then
            ' Both texts are compared in lower case, and a later matching line replaces an earlier
            ' one.
            If InStr(e.Data.ToLower, "wbfs_file.exe") > 0 And InStr(e.Data.ToLower, "by toolmaker") > 0 Then
                tmptag2 = e.Data

            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the chosen drive without its trailing backslash, e.g. "E:\" gives "E: init -f".
    ''' Nothing runs if wbfs_file.exe is not in the startup folder.
    ''' </summary>
    Private Sub WBFSToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles WBFSToolStripMenuItem.Click
        ' Populate_WBFS_Drives fills the drive dialog before it is shown, and the dialog leaves
        ' its choice in wbfsDrive.
        Populate_WBFS_Drives(1)
        select_drive.Text = langConst40
        If select_drive.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim wbfsDrive2 As String = Handle_Backslash(wbfsDrive, 0)
        If MsgBox(langConst41 & " " & wbfsDrive2 & " " & langConst42, MsgBoxStyle.YesNo, langConst43) = MsgBoxResult.Yes Then
            Dim wbfsArgs As String = wbfsDrive2 & " init " & "-f"
            If IO.File.Exists(Handle_Backslash(Application.StartupPath, 1) & "wbfs_file.exe") Then
                Dim CreatePartitionProcess As New Process
                CreatePartitionProcess.StartInfo.FileName = "wbfs_file.exe"
                CreatePartitionProcess.StartInfo.Arguments = wbfsArgs
                CreatePartitionProcess.StartInfo.UseShellExecute = False
                CreatePartitionProcess.StartInfo.CreateNoWindow = True
                CreatePartitionProcess.StartInfo.RedirectStandardOutput = True
                CreatePartitionProcess.EnableRaisingEvents = True
                ' No output handler is attached, so the redirected lines are read and dropped.
                ' Success is judged only by an exit code of 0.
                CreatePartitionProcess.Start()
                CreatePartitionProcess.BeginOutputReadLine()
                CreatePartitionProcess.WaitForExit()
                If CreatePartitionProcess.ExitCode = 0 Then
                    MsgBox(langConst41 & " " & wbfsDrive2 & " " & langConst44 & vbNewLine & langConst55, MsgBoxStyle.Information, langConst50)
                Else
                    MsgBox(langConst54, MsgBoxStyle.Critical, langConst52)
                End If
                CreatePartitionProcess.Dispose()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs "&lt;drive&gt; df" to completion and gathers all of its output into tmptag2. It returns
    ''' False only when the output contains "bad magic" in any letter case. It returns True
    ''' otherwise, including when there is no output, because LCase(Nothing) gives "".
    ''' </summary>
    Private Function Get_WBFS_Info(dToFormat As String)
        Dim wbfsArgs As String = dToFormat & " " & "df"
        tmptag2 = Nothing
        Dim infoProcess As New Process
        infoProcess.StartInfo.FileName = "wbfs_file.exe"
        infoProcess.StartInfo.Arguments = wbfsArgs
        infoProcess.StartInfo.UseShellExecute = False
        infoProcess.StartInfo.CreateNoWindow = True
        infoProcess.StartInfo.RedirectStandardOutput = True
        infoProcess.EnableRaisingEvents = True
        AddHandler infoProcess.OutputDataReceived, AddressOf infoRec
        infoProcess.Start()
        infoProcess.BeginOutputReadLine()
        infoProcess.WaitForExit()
        infoProcess.Dispose()
        If InStr(LCase(tmptag2), "bad magic") > 0 Then
            Return False
        End If
        Return True
    End Function
    Sub infoRec(ByVal sender As Object, ByVal e As System.Diagnostics.DataReceivedEventArgs)
        If Not e.Data = Nothing Then
            ' Each line is appended with a newline, so tmptag2 holds the whole output.
            ' Get_WBFS_Info clears it before the run.
            tmptag2 = tmptag2 & e.Data & vbNewLine
        End If
    End Sub

    Private Sub Fat32ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Fat32ToolStripMenuItem.Click
        Populate_WBFS_Drives(1)
        select_drive.Text = langConst56
        If select_drive.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim wbfsDrive2 As String = Handle_Backslash(wbfsDrive, 0)
        ' Get_format_App is called on every run, before fat32format.exe is started from the chosen
        ' drive letter.
        Get_format_App()
        Dim format As New Process
        format.StartInfo.FileName = "fat32format.exe"
        format.StartInfo.Arguments = wbfsDrive2
        ' Shell execute with a visible window lets the user work with the formatter directly; its
        ' output is not captured, which shell execute requires anyway.
        format.StartInfo.UseShellExecute = True
        format.StartInfo.CreateNoWindow = False
        format.StartInfo.RedirectStandardOutput = False
        format.Start()
        format.WaitForExit()

        ' Exit code 0 reports success, 1 and 32 each get their own message, and any other code
        ' gets the generic failure text.
        If format.ExitCode = 0 Then
            MsgBox(langConst41 & " " & wbfsDrive2 & " " & langConst49, MsgBoxStyle.Information, langConst50)
        ElseIf format.ExitCode = 1 Then
            MsgBox(langConst51, MsgBoxStyle.Information, langConst52)
        ElseIf format.ExitCode = 32 Then
            MsgBox(langConst53, MsgBoxStyle.Critical, langConst52)
        Else
            MsgBox(langConst54, MsgBoxStyle.Critical, langConst52)
        End If
        format.Dispose()
    End Sub
#End Region

#Region "lv1"
    Private Sub WbfsIsoFilesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles WbfsIsoFilesToolStripMenuItem.Click
        ' Files go into lv1 with index 0. lv1 is paired with 0 and lv6 with 1 throughout, matching
        ' the tab indexes used for printing. The status bar is updated after each load.
        Add_Wbfs_Iso_Files_To_Listview(".wbfs", lv1, 0, False, Nothing)
        Update_Statusbar()
    End Sub

    Private Sub IsoFilesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles IsoFilesToolStripMenuItem.Click
        Add_Wbfs_Iso_Files_To_Listview(".iso", lv1, 0, False, Nothing)
        Update_Statusbar()
    End Sub
    Private Sub lv1_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lv1.ColumnClick
        ' Clicking a column header sorts lv1 by that column through SortMyListView.
        SortMyListView(lv1, e.Column, False, False, True)
    End Sub
    Private Sub lv1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles lv1.KeyPress
        ' Every key press is marked handled, so typed characters get no further default processing
        ' in lv1.
        e.Handled = True
    End Sub
#End Region

#Region "lv6"
    Private Sub OpenwbfsFilesListBToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenwbfsFilesListBToolStripMenuItem.Click
        ' Same as the lv1 loaders, but the files go into lv6 with index 1.
        Add_Wbfs_Iso_Files_To_Listview(".wbfs", lv6, 1, False, Nothing)
        Update_Statusbar()
    End Sub

    Private Sub OpenisoFilesListBToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenisoFilesListBToolStripMenuItem.Click
        Add_Wbfs_Iso_Files_To_Listview(".iso", lv6, 1, False, Nothing)
        Update_Statusbar()
    End Sub
    Private Sub lv6_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lv6.ColumnClick
        ' Clicking a column header sorts lv6 by that column through SortMyListView.
        SortMyListView(lv6, e.Column, False, False, True)
    End Sub
    Private Sub lv6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles lv6.KeyPress
        ' Key presses are swallowed here exactly as they are for lv1.
        e.Handled = True
    End Sub
#End Region

#Region "WBFS Partition"
    Private Sub WBFSPartitionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles WBFSPartitionToolStripMenuItem.Click
        ' The WBFS partition contents go into lv1 with index 0; the next handler loads them into
        ' lv6 with index 1.
        Add_WBFS_Partition_To_Listview(lv1, 0, False)
        Update_Statusbar()
    End Sub
    Private Sub OpenWBFSPartitionListBToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenWBFSPartitionListBToolStripMenuItem.Click
        Add_WBFS_Partition_To_Listview(lv6, 1, False)
        Update_Statusbar()
    End Sub
#End Region

End Class
