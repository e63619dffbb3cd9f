''' <summary>
''' Fills a list view with Wii game entries, either by scanning a folder tree for .wbfs or .iso
''' image files or by asking an external command-line tool to list a WBFS partition. Both routines
''' follow the same steps: select the target tab, clear and freeze the list, show the Progress form,
''' add one ten-column row per game, refresh the List_A or List_B drive figures on frmMain, and sort
''' on column 1. Each game ID is looked up in the first column of frmMain.lv3 to replace the name,
''' and an unmatched ID gets a note. frmMain.IndexCount is a running counter shared by both routines
''' and written into the last column.
''' </summary>
Module AddFilesToListview

    ''' <summary>
    ''' Taken from the main form when the module is first used; both routines switch it to the tab
    ''' whose list they fill.
    ''' </summary>
    Private tabCtrl As Object = frmMain.MyTabControl1

    ''' <summary>
    ''' Adds one row per valid game image of type gmType (".wbfs" or ".iso") found under a folder to
    ''' lvNum. tabNum 0 or 1 picks which frmMain List_A or List_B fields get the drive figures.
    ''' </summary>
    Public Sub Add_Wbfs_Iso_Files_To_Listview(ByVal gmType As String, ByVal lvNum As Object, ByVal tabNum As Integer, _
    Optional ByVal ListUpdate As Boolean = False, Optional ByVal ListPath As String = Nothing)

        Dim sDriveLetter As String = Nothing
        Dim gameID As String = Nothing
        Dim gameName As String = Nothing
        Dim gameSize As Double
        Dim gameSizeGB As String
        Dim Notes As String = Nothing
        Dim GM_Region As String = Nothing
        Dim GamePath As String
        Dim PathDialog As String
        Dim FoldName As String = Nothing
        Dim FileName As String = Nothing
        Dim fileCheck As String = Nothing
        Dim subItem As ListViewItem
        Dim Arg_Info As String
        Dim startPos As Integer
        Dim endPos As Integer

        '++ List Updating ++
        If ListUpdate = True Then

            ' In update mode the folder comes from ListPath and no dialog is shown.
            GamePath = Handle_Backslash(ListPath)

            '++ List is not updating ++
        Else
            PathDialog = FileAndFolderOpen.fbd1_Get_Path

            GamePath = Handle_Backslash(PathDialog)

            ' A cancelled dialog leaves here, before the list is cleared or the progress form
            ' appears.
            If GamePath = "cancel" Then
                GamePath = Nothing
                Exit Sub
            End If

        End If

        tabCtrl.SelectedIndex = tabNum

        ' BeginUpdate holds off redrawing while rows are added; the matching EndUpdate after the
        ' loop repaints once.
        lvNum.Items.Clear()
        lvNum.BeginUpdate()

        Progress.Label1.Text = language.langConst20
        ' The scan runs on the UI thread, so DoEvents is what lets the non-modal progress form
        ' paint.
        Progress.Show(frmMain)
        Application.DoEvents()

        Dim sCol As System.Collections.Generic.List(Of String)
        Dim extParse As String = Nothing

        ' Maps the dotted type to the bare extension used for the file search; any other gmType
        ' leaves extParse Nothing.
        Select Case gmType

            Case ".wbfs"
                extParse = "wbfs"

            Case ".iso"
                extParse = "iso"

            Case Else

        End Select

        ' The full file list is gathered before the loop so its count can size the progress bar.
        sCol = GetFilesRecursive(GamePath, extParse, myset_recurse)
        Progress.Label1.Text = language.langConst21 & " " & sCol.Count & " " & language.langConst22

        ' Every path through the loop body, including each skip, adds exactly one to Value, so the
        ' bar ends full.
        Progress.ProgressBar1.Maximum = sCol.Count
        Progress.ProgressBar1.Value = 0

        For Each sCol_item As String In sCol

            Application.DoEvents()
            ' Reset per file so a note from the previous game does not carry over.
            Notes = Nothing
            Dim fInfo As New IO.FileInfo(sCol_item)
            FoldName = fInfo.DirectoryName
            FileName = fInfo.Name
            FoldName = Handle_Backslash(FoldName)

            '++++ Check for WBFS in "other" Console Drive ++++
            If gmType = ".wbfs" Then
                ' Files that fail the content check for their type are skipped.
                If Check_Magic(sCol_item, Nothing, "wbfs") = False Then

                    Progress.ProgressBar1.Value += 1
                    Continue For

                End If

            ElseIf gmType = ".iso" Then

                '++++ Check for ISO in "other" Console Drive ++++
                If Check_Magic(sCol_item, Nothing, "iso") = False Then

                    Progress.ProgressBar1.Value += 1
                    Continue For

                End If

            End If

            If gmType = ".wbfs" Then

                ' A file whose game info cannot be read is skipped; the ID and name used below
                ' come from this step.
                If Get_Game_Info(fInfo.FullName, gameID, gameName, "wbfs") = False Then

                    Progress.ProgressBar1.Value += 1
                    Continue For

                End If

            ElseIf gmType = ".iso" Then

                If Get_Game_Info(fInfo.FullName, gameID, gameName, "iso") = False Then

                    Progress.ProgressBar1.Value += 1
                    Continue For

                End If

            End If

            If gmType = ".wbfs" Then

                ' Records whether the game's folder holds any text file whose name starts with the
                ' ID. For example, ID "ABC123" matches "ABC123_x.txt". A missing file adds a note
                ' further down.
                fileCheck = (IO.Directory.GetFiles(Handle_Backslash(FoldName, 1), gameID & "*.txt").Length > 0)

            End If

            gameSize = 0
            If gmType = ".wbfs" Then
                ' The pattern "*.wbf*" matches .wbfs and .wbf1, .wbf2 and so on, so a split
                ' image's parts are summed into one game size.
                For Each partFile As String In My.Computer.FileSystem.GetFiles(fInfo.DirectoryName, FileIO.SearchOption.SearchTopLevelOnly, gameID & "*.wbf*")

                    Dim partSizeInfo As System.IO.FileInfo = New System.IO.FileInfo(partFile)
                    Dim partFileSize As Long = partSizeInfo.Length
                    gameSize = gameSize + partFileSize

                Next

                gameSize = gameSize / 1073767019.81982

            ElseIf gmType = ".iso" Then
                gameSize = (fInfo.Length / 1073767019.81982)
            End If

            ' The fourth character of the ID is the region code; for example, "ABCDEF" gives "D".
            GM_Region = Get_Region(Mid(gameID, 4, 1))

            Dim blnFound As Boolean = False

            ' This is a linear, case-insensitive search on lv3's first column. The first match
            ' replaces gameName with lv3's second column.
            For Each subItem In frmMain.lv3.Items

                Dim x2 As Short = String.Compare(LCase(subItem.SubItems(0).Text), LCase(gameID))

                If x2 = 0 Then

                    gameName = subItem.SubItems(1).Text
                    blnFound = True
                    Exit For

                End If

            Next

            If blnFound = False Then

                Notes = language.langconst58

            End If

            If gmType = ".wbfs" Then
                ' Combines the notes. An unknown ID with no text file gives "note58, note59", and
                ' a missing text file alone gives just note59.
                If Len(Notes) > 0 And fileCheck = False Then

                    Notes = Notes & ", " & language.langconst59

                ElseIf Len(Notes) <= 0 And fileCheck = False Then

                    Notes = language.langconst59

                End If
            End If

            gameName = Remove_Garbage_Chars(gameName)
            gameSizeGB = Nothing

            If gmType = ".iso" Then

                Dim scrubStr As String = Nothing

                Try

                    ' The quotes keep a path with spaces as one argument, and "iso_info" follows
                    ' it.
                    Arg_Info = Chr(34) & Handle_Backslash(FoldName, 1) & FileName & Chr(34) & " iso_info"

                    Dim winScrub As New Process
                    winScrub.StartInfo.FileName = "wbfs_file.exe"
                    winScrub.StartInfo.Arguments = Arg_Info
                    winScrub.StartInfo.UseShellExecute = False
                    winScrub.StartInfo.CreateNoWindow = True
                    winScrub.StartInfo.RedirectStandardOutput = True
                    winScrub.EnableRaisingEvents = True
                    winScrub.Start()

                    ' Output is read to the end before WaitForExit, because waiting first can
                    ' block once the redirected output buffer fills.
                    scrubStr = winScrub.StandardOutput.ReadToEnd()

                    winScrub.WaitForExit()
                    winScrub.Dispose()

                    ' Takes the text between "scrub size:" and "scrub sect:". The +12 skips the
                    ' 11-character label and one space. For example, with the labels at 1 and 30,
                    ' startPos is 13 and endPos is 29, giving characters 13–28. If either label is
                    ' missing, the length turns negative, Mid throws, and the file goes to the
                    ' Catch.
                    startPos = InStr(scrubStr.ToLower(), "scrub size:") + 12
                    endPos = InStr(scrubStr.ToLower(), "scrub sect:") - 1
                    gameSizeGB = Mid(scrubStr, startPos, endPos - startPos)
                    ' Val reads the leading number of bytes, and dividing by 1073741824 gives GB.
                    ' For example, 4699979776 becomes "4.38 GB".
                    gameSizeGB = Format((Val(gameSizeGB) / 1073741824), "0.00") & " GB"

                Catch ex As Exception

                    ' A failure shows the tool's output, logs the file in lv4 with the current
                    ' time, and skips it, so no row is added and IndexCount is unchanged.
                    MsgBox(language.langconst61 & " " & FileName & vbCrLf & language.langconst62 & vbCrLf & scrubStr, _
                        MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")

                    frmMain.lv4.Items.Add(New ListViewItem(New String() {gameID, FileName, "wbfs_file reports an error with this file", _
                    "Corrupt File", CStr(Now)}))

                    Progress.ProgressBar1.Value += 1
                    Continue For

                End Try

            Else

                ' For WBFS, both size columns show the same summed size.
                gameSizeGB = Format(gameSize, "0.00") & " GB"

            End If

            With lvNum

                ' Columns are ID, name, size, second size, type, region, folder, file name, notes
                ' and index, in the same order the partition routine uses.
                .Items.Add(New ListViewItem(New String() {gameID, gameName, Format(gameSize, "0.00") & " GB", gameSizeGB, gmType, _
                GM_Region, fInfo.DirectoryName, FileName, Notes, frmMain.IndexCount}))

            End With

            frmMain.IndexCount += 1
            Progress.ProgressBar1.Value += 1
            Application.DoEvents()

        Next

        Progress.Close()
        Progress.ProgressBar1.Value = 0

        lvNum.EndUpdate()

        '++ Update drive info ++

        sDriveLetter = Left(GamePath, 2)
        ' The first two characters of the path name the drive, e.g. "D:", so the figures cover the
        ' whole drive rather than the folder. For example, 500107862016 bytes shows as 465.76GB.
        Dim GM_Drive As New System.IO.DriveInfo(sDriveLetter)

        ' Any other tabNum leaves both sets of drive figures untouched.
        If tabNum = 0 Then

            frmMain.List_A_Location = Handle_Backslash(GamePath, 1)
            frmMain.List_A_Size = Format((GM_Drive.TotalSize / 1024 / 1024 / 1024), "0.00") & "GB"
            frmMain.List_A_Free = Format((GM_Drive.AvailableFreeSpace / 1024 / 1024 / 1024), "0.00") & "GB"
            frmMain.List_A_Used = Format(((GM_Drive.TotalSize - GM_Drive.AvailableFreeSpace) / 1024 / 1024 / 1024), "0.00") & "GB"

        ElseIf tabNum = 1 Then

            frmMain.List_B_Location = Handle_Backslash(GamePath, 1)
            frmMain.List_B_Size = Format((GM_Drive.TotalSize / 1024 / 1024 / 1024), "0.00") & "GB"
            frmMain.List_B_Free = Format((GM_Drive.AvailableFreeSpace / 1024 / 1024 / 1024), "0.00") & "GB"
            frmMain.List_B_Used = Format(((GM_Drive.TotalSize - GM_Drive.AvailableFreeSpace) / 1024 / 1024 / 1024), "0.00") & "GB"

        End If

        '++ Sort Columns ++

        frmMain.SortMyListView(lvNum, 1, True, False, True)

    End Sub

    ''' <summary>
    ''' Lists the games on a WBFS partition by parsing each line the external tool prints for
    ''' "&lt;drive&gt; ls". Unless ListUpdate is True, the user first picks a drive.
    ''' </summary>
    Public Sub Add_WBFS_Partition_To_Listview(ByVal lvNum As Object, ByVal tabNum As Integer, Optional ByVal ListUpdate As Boolean = False)

        Dim lsArgs As String
        Dim sDriveCol As System.Collections.Generic.List(Of String)
        Dim sDriveLetter As String = Nothing

        Dim x As Integer
        Dim gameID As String
        Dim gameName As String
        Dim gameSize As String
        Dim Notes As String
        Dim GM_Region As String
        Dim subItem As ListViewItem
        Dim tot_str As Integer
        Dim use_str As Integer
        Dim free_str As Integer
        Dim totalSize As String
        Dim usedSize As String
        Dim freeSize As String

        If ListUpdate = True Then

        Else

            ' Fills select_drive.lv1; if no drive is listed, the routine shows an error and leaves
            ' before touching the list.
            Populate_WBFS_Drives(0)

            select_drive.Text = language.langConst36

            If select_drive.lv1.Items.Count <= 0 Then

                MsgBox(language.langConst07, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, language.langConst02)
                Exit Sub

            End If

            If select_drive.ShowDialog(frmMain) = Windows.Forms.DialogResult.Cancel Then

                Exit Sub

            End If

        End If

        tabCtrl.SelectedIndex = tabNum
        lvNum.Items.Clear()
        lvNum.BeginUpdate()

        Progress.Label1.Text = language.langConst20
        Progress.Show(frmMain)
        Application.DoEvents()

        ' frmMain.wbfsDrive is the drive that gets listed and later stored as the location.
        sDriveLetter = Handle_Backslash(frmMain.wbfsDrive)

        lsArgs = sDriveLetter & " ls"

        Dim winWbfsList As New Process
        winWbfsList.StartInfo.FileName = "wbfs_file.exe"
        winWbfsList.StartInfo.Arguments = lsArgs
        winWbfsList.StartInfo.UseShellExecute = False
        winWbfsList.StartInfo.CreateNoWindow = True
        winWbfsList.StartInfo.RedirectStandardOutput = True
        winWbfsList.EnableRaisingEvents = True
        winWbfsList.Start()

        sDriveCol = New System.Collections.Generic.List(Of String)
        Dim line As String

        Do

            ' Collects every output line until the end of the stream. Comparing to Nothing also
            ' drops empty lines.
            line = winWbfsList.StandardOutput.ReadLine
            If Not line = Nothing Then sDriveCol.Add(line)

        Loop Until line Is Nothing

        winWbfsList.Dispose()
        ' Clear String Variables
        gameName = Nothing
        ' These start as Nothing, so the drive figures stay Nothing unless a "wbfs total" line is
        ' parsed.
        Notes = Nothing
        GM_Region = Nothing
        totalSize = Nothing
        freeSize = Nothing
        usedSize = Nothing

        Progress.Label1.Text = language.langConst21 & " " & sDriveCol.Count & " " & language.langConst22

        Progress.ProgressBar1.Maximum = sDriveCol.Count
        Progress.ProgressBar1.Value = 0
        Application.DoEvents()

        For x = 0 To sDriveCol.Count - 1

            ' A "wbfs empty" line ends parsing, so no later line, including a total line, is read.
            If Not sDriveCol(x) = Nothing And sDriveCol(x).ToLower = "wbfs empty" Then Exit For

            ' A game line is non-empty, longer than five characters and not the total line. Its
            ' fields sit in fixed columns: characters 1–6 hold the ID, 10–50 the name, and the
            ' last seven the size.
            If (sDriveCol(x) <> Nothing) And (sDriveCol(x).Length > 5) And (Left(sDriveCol(x), 10) <> "wbfs total") Then

                ' Get Data between fields.

                gameID = Left(sDriveCol(x), 6)
                gameName = Remove_Garbage_Chars(Mid(sDriveCol(x), 10, 41))
                gameSize = Remove_Alpha_Chars(Microsoft.VisualBasic.Right(sDriveCol(x), 7))

                GM_Region = Mid(gameID, 4, 1)
                GM_Region = Get_Region(GM_Region)

                Notes = Nothing

                Dim blnFound As Boolean = False
                For Each subItem In frmMain.lv3.Items

                    Dim x2 As Short = String.Compare(LCase(subItem.SubItems(0).Text), LCase(gameID))

                    If x2 = 0 Then
                        gameName = subItem.SubItems(1).Text
                        blnFound = True
                        Exit For
                    End If

                Next

                If blnFound = False Then
                    Notes = language.langconst58
                End If

                '++ Add Game Partition Information ++

                lvNum.Items.Add(New ListViewItem(New String() {gameID, gameName, gameSize & " GB", gameSize & " GB", "WBFS", GM_Region, _
                 frmMain.wbfsDrive, Nothing, Notes, frmMain.IndexCount}))

            ElseIf (sDriveCol(x) <> Nothing) And (sDriveCol(x).Length > 5) And (Left(sDriveCol(x), 10) = "wbfs total") Then

                ' Get Values for Drive Size Info
                Try

                    ' Parses the sizes from the label positions. For a line like "wbfs total:
                    ' 465.7G used: 10.0G free: 455.7G", totalSize is Mid(12,7) "465.7G", usedSize
                    ' is Mid(25,6) "10.0G", and freeSize is the last six characters, "455.7G". Val
                    ' then turns these into "465.7GB" and so on. Any parse error is swallowed.
                    tot_str = InStr(sDriveCol(x), "total:")
                    use_str = InStr(sDriveCol(x), "used:")
                    free_str = InStr(sDriveCol(x), "free:")
                    totalSize = Trim(Mid(sDriveCol(x), tot_str + 6, use_str - tot_str - 7))
                    usedSize = Trim(Mid(sDriveCol(x), use_str + 5, free_str - use_str - 6))
                    freeSize = Trim(Microsoft.VisualBasic.Right(sDriveCol(x), Len(sDriveCol(x)) - free_str - 5))

                    totalSize = Val(totalSize).ToString & "GB"
                    usedSize = Val(usedSize).ToString & "GB"
                    freeSize = Val(freeSize).ToString & "GB"

                Catch ex As Exception
                End Try

            End If

            ' IndexCount and the bar advance for every line read, including the total line and
            ' lines that add no row.
            frmMain.IndexCount += 1
            Progress.ProgressBar1.Value += 1
            Application.DoEvents()
        Next

        sDriveCol.Clear()

        Progress.Close()
        Progress.ProgressBar1.Value = 0

        lvNum.EndUpdate()

        '++ Update drive info ++

        If tabNum = 0 Then

            ' Unlike the folder routine, these figures come from the tool's total line rather than
            ' from DriveInfo.
            frmMain.List_A_Location = Handle_Backslash(frmMain.wbfsDrive, 1)
            frmMain.List_A_Size = totalSize
            frmMain.List_A_Used = usedSize
            frmMain.List_A_Free = freeSize

        ElseIf tabNum = 1 Then

            frmMain.List_B_Location = Handle_Backslash(frmMain.wbfsDrive, 1)
            frmMain.List_B_Size = totalSize
            frmMain.List_B_Used = usedSize
            frmMain.List_B_Free = freeSize

        End If

        '++ Sort Columns ++

        frmMain.SortMyListView(lvNum, 1, True, False, True)

    End Sub

End Module
