''' <summary>
''' Shared helpers for a desktop tool that manages game image files and their cover pictures, with a
''' work queue kept as rows of the list lv2. Other routines add rows whose fourth column names an
''' action. Process_Queue then handles only the first row per call: it runs a download, a file copy
''' or an external tool, waits for it while pumping window messages, and removes the row. Tool jobs
''' report progress through frmMain.curPercent and signal the end by setting frmMain.Tag to "done".
''' Cover and title paths live in myset_* settings, kept with a trailing backslash by
''' Handle_Backslash and written out by Save_Settings.
''' </summary>
Module Common_Functions
    ''' <summary>
    ''' Picks one of two prompts depending on whether titles.txt is already in the program folder. A
    ''' Yes answer only adds a queue row; the download itself happens later, when Process_Queue
    ''' reaches the "Update Titles" row.
    ''' </summary>
    Public Sub Check_For_Titles()
        ' Handle_Backslash in mode 1 makes sure there is exactly one separator between the startup
        ' folder and the file name, whether or not StartupPath already ends in a backslash.
        If Not IO.File.Exists(Handle_Backslash(Application.StartupPath, 1) & "titles.txt") Then
            If Ask_For_Titles(1) = True Then
                'Add titles.txt update to queue
                Queue_Titles_For_Download()
            End If
        Else
            If Ask_For_Titles(2) = True Then
                'Add titles.txt update to queue
                Queue_Titles_For_Download()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only for a Yes answer. The argument picks the prompt: 1 for a missing file and
    ''' 2 for an existing one. Any other value returns False without showing a message box.
    ''' </summary>
    Private Function Ask_For_Titles(ByVal fileExists As Integer)

        Select Case fileExists
            Case 1
                'Title file 'titles.txt' doesn't exist
                If MsgBox(langconst63, MsgBoxStyle.YesNo, langConst37) = MsgBoxResult.Yes Then
                    Ask_For_Titles = True
                Else
                    Ask_For_Titles = False
                End If
            Case 2
                'Title file 'titles.txt' does exist
                If MsgBox(langconst64, MsgBoxStyle.YesNo, langConst37) = MsgBoxResult.Yes Then
                    Ask_For_Titles = True
                Else
                    Ask_For_Titles = False
                End If
            Case Else
                Ask_For_Titles = False
        End Select

    End Function

    Private Sub Queue_Titles_For_Download()
        ' The row layout is ID, name, status and action. Process_Queue dispatches on the action
        ' column (index 3), so "Update Titles" must match its Case text exactly. "N/A" fills the
        ' ID column because this job belongs to no game.
        frmMain.lv2.Items.Add(New ListViewItem(New String() {"N/A", "titles.txt", "Queued", "Update Titles"}))
    End Sub

    ''' <summary>
    ''' Called by Process_Queue for an "Update Titles" row, which must be item 0 of the queue. It
    ''' blocks until the download is done, logs the result, removes that row itself and reloads the
    ''' titles.
    ''' </summary>
    Public Sub Titles_Update()
        Dim txtUrl As String

        ' The language code is appended as given. Program_Start turns an empty setting into "EN",
        ' so the query value is filled whenever Program_Start has already run.
        txtUrl = "http://wiitdb.com/titles.txt?LANG=" & myset_titles_language

        frmMain.tspb1.Maximum = 100
        frmMain.tspb1.Value = 0

        Call InitiateDownload(txtUrl, Handle_Backslash(Application.StartupPath, 1) & "titles.txt")

        ' The busy-wait pumps window messages with DoEvents, so the form keeps repainting during
        ' the download. Returning before IsBusy clears would reload titles from a file that is
        ' still being written.
        While fileDownloader.IsBusy
            Application.DoEvents()
        End While

        ' Log rows in lv4 have five columns: a placeholder ID, the item, the action, the result
        ' and a timestamp. Missing_Covers_Report writes the same shape.
        frmMain.lv4.Items.Add(New ListViewItem(New String() {"000000", "Titles.txt", "Update", "Complete", Now()}))
        ' The head row is removed here rather than in Process_Queue, which is why the "Update
        ' Titles" Case there does no removal of its own.
        frmMain.lv2.Items(0).Remove()

        frmMain.tspb1.Value = 0
        Call Refresh_Titles()
    End Sub

    ''' <summary>
    ''' Maps a one-letter region code to a two-letter code for cover downloads, ignoring case. For
    ''' example, "E" or "e" gives "US" and "K" gives "KO". Any other letter, and also an empty
    ''' string, falls through to "EN"; "P" gives "EN".
    ''' </summary>
    Public Function Cover_Download_Region(ByVal gmRegion As String)
        Select Case LCase(gmRegion)
            Case "e"
                Return "US"
            Case "j"
                Return "JA"
            Case "k"
                Return "KO"
            Case "x"
                Return "ZH"
            Case Else
                Return "EN"
        End Select
    End Function

    ''' <summary>
    ''' Mode 0 (the default) strips one trailing backslash and mode 1 adds one when it is missing;
    ''' any other mode returns the text unchanged. For example, ("C:\games", 1) gives "C:\games\".
    ''' Only the last character is checked, so "C:\x\\" in mode 0 keeps one backslash. An empty
    ''' string stays empty in mode 0 but becomes "\" in mode 1.
    ''' </summary>
    Public Function Handle_Backslash(ByVal procText As String, Optional ByVal Add_Rem As Integer = 0)
        Select Case Add_Rem
            Case 0
                If Right(procText, 1) = "\" Then
                    procText = procText.Remove(procText.Length - 1)
                End If
            Case 1
                If Right(procText, 1) <> "\" Then
                    procText &= "\"
                End If
        End Select
        Return procText
    End Function

    ''' <summary>
    ''' Loads a picture through .NET file IO (which follows MONO_IOMAP; Image.FromFile hands the path
    ''' to GDI+) and returns a copy, so neither the file nor a stream stays open.
    ''' </summary>
    Public Function ImageFromFile(ByVal fName As String) As Image
        ' Both the stream and the decoded image are disposed when the Using block ends, even
        ' though Return sits inside it. The new Bitmap is built before that happens, while img is
        ' still readable.
        Using ms As New IO.MemoryStream(IO.File.ReadAllBytes(fName)), img As Image = Image.FromStream(ms)
            Return New Bitmap(img)
        End Using
    End Function

    ''' <summary>
    ''' Every character that is not in the allow list becomes a space, and runs of spaces are then
    ''' collapsed to one. For example, "Mario: Kart!!" becomes "Mario  Kart  " and then "Mario Kart
    ''' ". Leading and trailing spaces are not trimmed.
    ''' </summary>
    Public Function Remove_Garbage_Chars(ByVal procText As String)
        ' The allow list holds ASCII letters, digits, underscore, space and a fixed set of
        ' accented letters and currency signs. Matching is exact and case-sensitive, so any
        ' accented letter not listed here turns into a space.
        Dim allowedChars As Char() = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_ ÇüéâäàåçêëèïîìÄÅÉæÆôöòûùÿÖÜ¢£¥₧ƒáíóúñÑªº¿".ToCharArray()
        Dim cleanText As String
        Dim sb As New System.Text.StringBuilder()

        procText = procText.Replace(Chr(160), " ")

        For Each ch As Char In procText
            If Array.IndexOf(allowedChars, ch) <> -1 Then
                sb.Append(ch)
            Else
                sb.Append(" "c)
            End If
        Next

        cleanText = sb.ToString()
        ' A single Replace pass is not enough for long runs. Four spaces become two after the
        ' first pass and one after the second, so the loop repeats until no double space is left.
        Do While InStr(cleanText, "  ") <> 0
            cleanText = Replace(cleanText, "  ", " ")
        Loop
        Return cleanText
    End Function

    ''' <summary>
    ''' This works like Remove_Garbage_Chars, except that "=" is also kept. Text such as "Size=4"
    ''' therefore survives unchanged instead of becoming "Size 4".
    ''' </summary>
    Public Function Remove_Garbage_Chars2(ByVal procText As String)
        Dim allowedChars As Char() = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_ =ÇüéâäàåçêëèïîìÄÅÉæÆôöòûùÿÖÜ¢£¥₧ƒáíóúñÑªº¿".ToCharArray()
        Dim cleanText As String
        Dim sb As New System.Text.StringBuilder()

        procText = procText.Replace(Chr(160), " ")

        For Each ch As Char In procText
            If Array.IndexOf(allowedChars, ch) <> -1 Then
                sb.Append(ch)
            Else
                sb.Append(" "c)
            End If
        Next

        cleanText = sb.ToString()
        Do While InStr(cleanText, "  ") <> 0
            cleanText = Replace(cleanText, "  ", " ")
        Loop
        Return cleanText
    End Function

    ''' <summary>
    ''' The allow list has no underscore, space or "=", so each of those becomes a space; an
    ''' original space comes out as a space anyway. For example, "Super_Mario" gives "Super Mario".
    ''' </summary>
    Public Function Remove_Garbage_Chars3(ByVal procText As String)
        Dim allowedChars As Char() = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789ÇüéâäàåçêëèïîìÄÅÉæÆôöòûùÿÖÜ¢£¥₧ƒáíóúñÑªº¿".ToCharArray()
        Dim cleanText As String
        Dim sb As New System.Text.StringBuilder()

        For Each ch As Char In procText
            If Array.IndexOf(allowedChars, ch) <> -1 Then
                sb.Append(ch)
            Else
                sb.Append(" "c)
            End If
        Next

        cleanText = sb.ToString()
        Do While InStr(cleanText, "  ") <> 0
            cleanText = Replace(cleanText, "  ", " ")
        Loop
        Return cleanText
    End Function

    ''' <summary>
    ''' This works like Remove_Garbage_Chars, with the hyphen added to the allow list. Characters
    ''' outside the list, including Chr(160), still become spaces through the Else branch.
    ''' </summary>
    Public Function Remove_Garbage_Chars4(ByVal procText As String)
        Dim allowedChars As Char() = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_ -ÇüéâäàåçêëèïîìÄÅÉæÆôöòûùÿÖÜ¢£¥₧ƒáíóúñÑªº¿".ToCharArray()
        Dim cleanText As String
        Dim sb As New System.Text.StringBuilder()

        For Each ch As Char In procText
            If Array.IndexOf(allowedChars, ch) <> -1 Then
                sb.Append(ch)
            Else
                sb.Append(" "c)
            End If
        Next

        cleanText = sb.ToString()
        Do While InStr(cleanText, "  ") <> 0
            cleanText = Replace(cleanText, "  ", " ")
        Loop
        Return cleanText
    End Function

    ''' <summary>
    ''' Keeps only digits and dots and drops everything else without leaving a gap. For example,
    ''' "v1.2b" gives "1.2" and "3,5 GB" gives "35". The result is not checked as a number, so
    ''' "1.2.3" stays as it is, and text with no digits gives an empty string.
    ''' </summary>
    Public Function Remove_Alpha_Chars(ByVal procText As String)
        Dim allowedChars As Char() = "0123456789.".ToCharArray()
        Dim sb As New System.Text.StringBuilder()

        For Each ch As Char In procText
            If Array.IndexOf(allowedChars, ch) <> -1 Then
                sb.Append(ch)
            End If
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' A cancelled dialog returns before any setting changes. Otherwise the flat location is stored
    ''' and saved. The user is then offered subfolders 3d, disc and full under it, and on Yes the
    ''' other three locations are pointed at them and saved again.
    ''' </summary>
    Public Sub Set_Flat_Covers_Location()
        ' Clearing SelectedPath first keeps the dialog from opening on whatever folder was picked
        ' last time.
        frmMain.fbd2.SelectedPath = Nothing
        frmMain.fbd2.Description = langconst65
        If frmMain.fbd2.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If

        ' The trailing backslash lets later code append a file name directly, as
        ' Missing_Covers_Report does with myset_flat_location & ID & ".png".
        frmMain.fbd2.SelectedPath = Handle_Backslash(frmMain.fbd2.SelectedPath, 1)
        myset_flat_location = frmMain.fbd2.SelectedPath
        Save_Settings()

        ' On No, the 3d, disc and full locations keep their previous values, even if those pointed
        ' somewhere under the old flat folder.
        If MsgBox(langconst66, MsgBoxStyle.YesNo, langConst37) = MsgBoxResult.Yes Then
            If Not IO.Directory.Exists(frmMain.fbd2.SelectedPath & "3d\") Then
                IO.Directory.CreateDirectory(frmMain.fbd2.SelectedPath & "3d\")
            End If
            If Not IO.Directory.Exists(frmMain.fbd2.SelectedPath & "disc\") Then
                IO.Directory.CreateDirectory(frmMain.fbd2.SelectedPath & "disc\")
            End If
            If Not IO.Directory.Exists(frmMain.fbd2.SelectedPath & "full\") Then
                IO.Directory.CreateDirectory(frmMain.fbd2.SelectedPath & "full\")
            End If

            ' These settings are assigned only after each folder has been created or found, so
            ' they never point to a folder this routine failed to create.
            myset_3d_location = frmMain.fbd2.SelectedPath & "3d\"
            myset_disc_location = frmMain.fbd2.SelectedPath & "disc\"
            myset_full_location = frmMain.fbd2.SelectedPath & "full\"
            Save_Settings()
        End If
    End Sub

    ''' <summary>
    ''' Same dialog flow as the flat location, but it writes a single setting. The disc and full
    ''' variants below differ only in the prompt constant and in which myset_ location they store.
    ''' </summary>
    Public Sub Set_3d_Covers_Location()
        frmMain.fbd2.SelectedPath = Nothing
        frmMain.fbd2.Description = langconst67
        If frmMain.fbd2.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If

        frmMain.fbd2.SelectedPath = Handle_Backslash(frmMain.fbd2.SelectedPath, 1)
        myset_3d_location = frmMain.fbd2.SelectedPath
        Save_Settings()
    End Sub

    Public Sub Set_Disc_Covers_Location()
        frmMain.fbd2.SelectedPath = Nothing
        frmMain.fbd2.Description = langconst68
        If frmMain.fbd2.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If

        frmMain.fbd2.SelectedPath = Handle_Backslash(frmMain.fbd2.SelectedPath, 1)
        myset_disc_location = frmMain.fbd2.SelectedPath
        Save_Settings()
    End Sub

    Public Sub Set_Full_Covers_Location()
        frmMain.fbd2.SelectedPath = Nothing
        frmMain.fbd2.Description = langconst69
        If frmMain.fbd2.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If

        frmMain.fbd2.SelectedPath = Handle_Backslash(frmMain.fbd2.SelectedPath, 1)
        myset_full_location = frmMain.fbd2.SelectedPath
        Save_Settings()
    End Sub

    ''' <summary>
    ''' Returns the logical negation of its argument as a plain Boolean value.
    ''' </summary>
    Public Function Swap_Boolean(ByVal tmpVar As Boolean)
        If tmpVar Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' lvType 0 reports on every row of the given list and 1 on its selected rows only. For each
    ''' game ID (column 0), the routine looks for "&lt;ID&gt;.png" in the four cover folders and
    ''' writes "XXXX" in the column of each missing file.
    ''' </summary>
    Public Sub Missing_Covers_Report(ByVal lvType As Integer, ByVal lvNum As Object)
        Dim lvItems As Object = Nothing

        If lvType = 0 Then
            lvItems = lvNum.Items
        ElseIf lvType = 1 Then
            lvItems = lvNum.SelectedItems
        End If

        ' The guard counts all rows, not the chosen set. With lvType 1 and nothing selected, the
        ' report tab still opens with an empty report and a success log row.
        If lvNum.Items.Count > 0 Then
            ' TempTab is the page Program_Start detached at startup. Inserting it back at index 4
            ' restores its place, and SelectedIndex = 4 below then shows it.
            frmMain.MyTabControl1.TabPages.Insert(4, frmMain.TempTab)
            ' Clearing lv5 first means the report only reflects this run. The duplicate check
            ' below also relies on it, since it scans lv5.
            frmMain.lv5.Items.Clear()

            Dim flatStatus As String, threeDStatus As String, discStatus As String, fullStatus As String

            For Each srcItem As ListViewItem In lvItems
                flatStatus = ""
                threeDStatus = ""
                discStatus = ""
                fullStatus = ""

                ' A game ID that is already in the report is skipped, so each ID appears once even
                ' if the source holds it twice. The scan of lv5 for every source row makes the
                ' work grow with the square of the row count.
                For Each reportItem As ListViewItem In frmMain.lv5.Items
                    If srcItem.SubItems(0).Text = reportItem.SubItems(0).Text Then
                        GoTo NextItem
                    End If
                Next

                ' Each path is the folder setting plus the ID, so the settings must end in a
                ' backslash. Create_Paths and the Set_*_Location routines make sure of that. Only
                ' the ".png" extension is checked.
                If Not IO.File.Exists(myset_flat_location & srcItem.SubItems(0).Text & ".png") Then
                    flatStatus = "XXXX"
                Else
                    flatStatus = ""
                End If
                If Not IO.File.Exists(myset_3d_location & srcItem.SubItems(0).Text & ".png") Then
                    threeDStatus = "XXXX"
                Else
                    threeDStatus = ""
                End If
                If Not IO.File.Exists(myset_disc_location & srcItem.SubItems(0).Text & ".png") Then
                    discStatus = "XXXX"
                Else
                    discStatus = ""
                End If
                If Not IO.File.Exists(myset_full_location & srcItem.SubItems(0).Text & ".png") Then
                    fullStatus = "XXXX"
                Else
                    fullStatus = ""
                End If

                ' The report row holds the ID and name (source columns 0 and 1), followed by the
                ' flat, 3d, disc and full status columns in that order. An empty status means the
                ' file was found.
                frmMain.lv5.Items.Add(New ListViewItem(New String() {srcItem.SubItems(0).Text, srcItem.SubItems(1).Text, flatStatus, threeDStatus, discStatus, fullStatus}))
NextItem:
            Next

            frmMain.lv4.Items.Add(New ListViewItem(New String() {"000000", "Missing Covers", "Generate Report", "Success", Now()}))
            frmMain.MyTabControl1.SelectedIndex = 4
        End If
    End Sub

    ''' <summary>
    ''' Must run before Missing_Covers_Report, because it detaches tab page 4 into TempTab. It then
    ''' fills empty settings with defaults, restores the saved window bounds and lays out the tab
    ''' control and lists. Finally it saves the settings so that the defaults persist.
    ''' </summary>
    Public Sub Program_Start()
        ' TabPages(4) must exist when this runs. After RemoveAt the page lives only in TempTab
        ' until Missing_Covers_Report inserts it again.
        frmMain.TempTab = frmMain.MyTabControl1.TabPages(4)
        frmMain.MyTabControl1.TabPages.RemoveAt(4)
        frmMain.MyTabControl1.BackColor = Color.Transparent

        If myset_theme = "" Then
            myset_theme = "Default"
        End If
        If myset_titles_language = "" Then
            myset_titles_language = "EN"
        End If
        If myset_cover_display = "" Then
            myset_cover_display = "none"
        End If
        If myset_disc_download <= 0 And Not myset_disc_download = 1 Then
            myset_disc_download = 0
        End If
        ' Any stored value other than 0 or 1 is reset to 0.
        If Not myset_full_download = 0 And Not myset_full_download = 1 Then
            myset_full_download = 0
        End If

        ' The bounds are applied before the layout below, because every width and height there is
        ' derived from frmMain.Width and frmMain.Height.
        If myset_savesize Then
            frmMain.Width = myset_sizex
            frmMain.Height = myset_sizey
            frmMain.Left = myset_left
            frmMain.Top = myset_top
        End If

        ' With a cover pane, 230 px of the form width are left free for it; without one, only 35
        ' px are. For example, a 1000 px form gives a 770 px tab control and 762 px lists with the
        ' pane, or 965 px and 957 px without it. Heights and lv2's top are the same in both
        ' branches.
        If myset_cover_display <> "none" Then
            frmMain.MyTabControl1.Width = frmMain.Width - 230
            frmMain.lv1.Width = frmMain.MyTabControl1.Width - 8
            frmMain.lv2.Width = frmMain.MyTabControl1.Width - 8
            frmMain.lv4.Width = frmMain.MyTabControl1.Width - 8
            frmMain.lv5.Width = frmMain.MyTabControl1.Width - 8
            frmMain.MyTabControl1.Height = frmMain.Height - 250
            frmMain.lv1.Height = frmMain.MyTabControl1.Height - 26
            frmMain.lv4.Height = frmMain.MyTabControl1.Height - 26
            frmMain.lv5.Height = frmMain.MyTabControl1.Height - 26
            ' lv2 keeps its own height; only its top moves, so it stays 210 px above the form's
            ' bottom edge.
            frmMain.lv2.Top = frmMain.Height - 210
        Else
            frmMain.MyTabControl1.Width = frmMain.Width - 35
            frmMain.lv1.Width = frmMain.MyTabControl1.Width - 8
            frmMain.lv2.Width = frmMain.MyTabControl1.Width - 8
            frmMain.lv4.Width = frmMain.MyTabControl1.Width - 8
            frmMain.lv5.Width = frmMain.MyTabControl1.Width - 8
            frmMain.MyTabControl1.Height = frmMain.Height - 250
            frmMain.lv1.Height = frmMain.MyTabControl1.Height - 26
            frmMain.lv4.Height = frmMain.MyTabControl1.Height - 26
            frmMain.lv5.Height = frmMain.MyTabControl1.Height - 26
            frmMain.lv2.Top = frmMain.Height - 210
        End If

        frmMain.MyTabControl1.Refresh()
        Save_Settings()
    End Sub

    ''' <summary>
    ''' imgType picks "flat", "3d", "disc", "full" or "all"; any other string queues nothing. lvType
    ''' works as in Missing_Covers_Report. For each source game, one row is added per image kind,
    ''' unless a row with the same ID and the same action text is already queued.
    ''' </summary>
    Public Sub Queue_Images_To_Download(ByVal imgType As String, ByVal lvType As Integer, ByVal lvNum As Object)
        Dim lvItems As Object = Nothing

        If lvType = 0 Then
            lvItems = lvNum.Items
        ElseIf lvType = 1 Then
            lvItems = lvNum.SelectedItems
        End If

        Select Case imgType
            Case "flat"
                For Each srcItem As ListViewItem In lvItems
                    For Each queueItem As ListViewItem In frmMain.lv2.Items
                        ' A match needs both the ID and the action text, so a game can have flat
                        ' and 3d rows queued at the same time but not two flat rows. "And"
                        ' evaluates both comparisons; both are cheap string tests.
                        If srcItem.SubItems(0).Text = queueItem.SubItems(0).Text And queueItem.SubItems(3).Text = "Download Flat Cover" Then
                            GoTo SkipFlat
                        End If
                    Next
                    ' The action text must match a Case in Process_Queue exactly. Process_Queue
                    ' passes the name in column 1 as the third argument to Download_Covers.
                    frmMain.lv2.Items.Add(New ListViewItem(New String() {srcItem.SubItems(0).Text, srcItem.SubItems(1).Text, "Queued", "Download Flat Cover"}))
SkipFlat:
                Next
            Case "3d"
                For Each srcItem As ListViewItem In lvItems
                    For Each queueItem As ListViewItem In frmMain.lv2.Items
                        If srcItem.SubItems(0).Text = queueItem.SubItems(0).Text And queueItem.SubItems(3).Text = "Download 3d Cover" Then
                            GoTo Skip3d
                        End If
                    Next
                    frmMain.lv2.Items.Add(New ListViewItem(New String() {srcItem.SubItems(0).Text, srcItem.SubItems(1).Text, "Queued", "Download 3d Cover"}))
Skip3d:
                Next
            Case "disc"
                For Each srcItem As ListViewItem In lvItems
                    For Each queueItem As ListViewItem In frmMain.lv2.Items
                        If srcItem.SubItems(0).Text = queueItem.SubItems(0).Text And queueItem.SubItems(3).Text = "Download Disc Cover" Then
                            GoTo SkipDisc
                        End If
                    Next
                    frmMain.lv2.Items.Add(New ListViewItem(New String() {srcItem.SubItems(0).Text, srcItem.SubItems(1).Text, "Queued", "Download Disc Cover"}))
SkipDisc:
                Next
            Case "full"
                For Each srcItem As ListViewItem In lvItems
                    For Each queueItem As ListViewItem In frmMain.lv2.Items
                        If srcItem.SubItems(0).Text = queueItem.SubItems(0).Text And queueItem.SubItems(3).Text = "Download Full Cover" Then
                            GoTo SkipFull
                        End If
                    Next
                    frmMain.lv2.Items.Add(New ListViewItem(New String() {srcItem.SubItems(0).Text, srcItem.SubItems(1).Text, "Queued", "Download Full Cover"}))
SkipFull:
                Next
            Case "all"
                For Each srcItem As ListViewItem In lvItems
                    For Each queueItem As ListViewItem In frmMain.lv2.Items
                        If srcItem.SubItems(0).Text = queueItem.SubItems(0).Text And queueItem.SubItems(3).Text = "Download Flat Cover" Then
                            GoTo SkipAllFlat
                        End If
                    Next
                    frmMain.lv2.Items.Add(New ListViewItem(New String() {srcItem.SubItems(0).Text, srcItem.SubItems(1).Text, "Queued", "Download Flat Cover"}))
' The four checks under "all" are independent: a game that already has a flat row still gets its
' missing 3d, disc and full rows queued.
SkipAllFlat:
                    For Each queueItem As ListViewItem In frmMain.lv2.Items
                        If srcItem.SubItems(0).Text = queueItem.SubItems(0).Text And queueItem.SubItems(3).Text = "Download 3d Cover" Then
                            GoTo SkipAll3d
                        End If
                    Next
                    frmMain.lv2.Items.Add(New ListViewItem(New String() {srcItem.SubItems(0).Text, srcItem.SubItems(1).Text, "Queued", "Download 3d Cover"}))
SkipAll3d:
                    For Each queueItem As ListViewItem In frmMain.lv2.Items
                        If srcItem.SubItems(0).Text = queueItem.SubItems(0).Text And queueItem.SubItems(3).Text = "Download Disc Cover" Then
                            GoTo SkipAllDisc
                        End If
                    Next
                    frmMain.lv2.Items.Add(New ListViewItem(New String() {srcItem.SubItems(0).Text, srcItem.SubItems(1).Text, "Queued", "Download Disc Cover"}))
SkipAllDisc:
                    For Each queueItem As ListViewItem In frmMain.lv2.Items
                        If srcItem.SubItems(0).Text = queueItem.SubItems(0).Text And queueItem.SubItems(3).Text = "Download Full Cover" Then
                            GoTo SkipAllFull
                        End If
                    Next
                    frmMain.lv2.Items.Add(New ListViewItem(New String() {srcItem.SubItems(0).Text, srcItem.SubItems(1).Text, "Queued", "Download Full Cover"}))
SkipAllFull:
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Maps myset_copy_option 0, 1 and 2 to "-g", "-a" and "-1", and appends " -f" when
    ''' myset_force_wbfs is set. For example, option 1 with force set gives "-a -f". Any other
    ''' option leaves the string Nothing, so with force set the result is just " -f".
    ''' </summary>
    Public Function Get_Copy_Options()
        Dim copyOptions As String = Nothing

        Select Case myset_copy_option
            Case 0
                copyOptions = "-g"
            Case 1
                copyOptions = "-a"
            Case 2
                copyOptions = "-1"
        End Select

        If myset_force_wbfs Then
            copyOptions &= " -f"
        End If

        Return copyOptions
    End Function

    ''' <summary>
    ''' Creates "&lt;gmDir&gt;\&lt;gmID&gt;.tmp" and then builds the tool arguments. For example,
    ''' gmDir "D:\wbfs", gmID "GAME01", split size 2 and options "-g" give -g -2 -b
    ''' "D:\wbfs\GAME01.wbfs" extract_wbfs_all "D:\wbfs\GAME01.tmp". Move_Resplit_Files looks for
    ''' the output in that same .tmp folder.
    ''' </summary>
    Private Function Build_Resplit_Args(ByVal gmDir As String, ByVal gmID As String, ByVal splitSize As String)
        Dim tmpArgs As String = Nothing

        ' The folder has to exist before the tool runs, because its path is the tool's last
        ' argument. CreateDirectory does not fail when the folder already exists, so any earlier
        ' contents remain.
        IO.Directory.CreateDirectory(Handle_Backslash(gmDir, 1) & gmID & ".tmp")

        ' Process_Queue passes the split size as the number 0, 2 or 4, which is converted to text
        ' here, giving "-0", "-2" or "-4".
        tmpArgs = Get_Copy_Options() & " -" & splitSize & " -b "
        tmpArgs = tmpArgs + Chr(34) & Handle_Backslash(gmDir, 1) & gmID & ".wbfs" & Chr(34)
        tmpArgs &= " extract_wbfs_all "
        tmpArgs = tmpArgs + Chr(34) & Handle_Backslash(gmDir, 1) & gmID & ".tmp" & Chr(34)

        Return tmpArgs
    End Function

    ''' <summary>
    ''' Runs after the re-split tool has finished. If the .tmp folder holds "&lt;gmid&gt;.wbfs", the
    ''' game's old parts and .txt files in the base folder are deleted, every file in .tmp is moved
    ''' up, and .tmp is removed. Otherwise only .tmp is removed.
    ''' </summary>
    Private Sub Move_Resplit_Files(ByVal baseDir As String, ByVal gmid As String)
        baseDir = Handle_Backslash(baseDir, 1)

        Dim tmpDirInfo As IO.DirectoryInfo
        ' Handle_Backslash in mode 1 does nothing when a backslash is already present, so applying
        ' it again to baseDir is harmless.
        Dim tmpDir As String = Handle_Backslash(baseDir, 1) & gmid & ".tmp\"

        ' The old files stay when the tool made no new game.
        If Not IO.File.Exists(tmpDir & gmid & ".wbfs") Then
            My.Computer.FileSystem.DeleteDirectory(tmpDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
            Exit Sub
        End If

        ' The pattern matches every name that begins with the game ID and has an extension
        ' beginning with ".wbf", so all parts of a split set are removed together.
        For Each oldFile As String In IO.Directory.GetFiles(baseDir, gmid & "*.wbf*")
            IO.File.Delete(oldFile)
        Next

        For Each oldTxt As String In IO.Directory.GetFiles(baseDir, gmid & "*.txt")
            IO.File.Delete(oldTxt)
        Next

        tmpDirInfo = My.Computer.FileSystem.GetDirectoryInfo(tmpDir)
        ' The deletions must come before this loop: IO.File.Move throws when the destination
        ' already exists, and the new files mostly share names with the old ones.
        For Each newFile As IO.FileInfo In tmpDirInfo.GetFiles("*.*")
            IO.File.Move(tmpDir & newFile.Name, baseDir & newFile.Name)
        Next

        My.Computer.FileSystem.DeleteDirectory(tmpDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
    End Sub

    ''' <summary>
    ''' Returns True only for an existing file. IO.File.Exists gives False for a folder path, which
    ''' is what Check_For_Duplicate_Dir is for.
    ''' </summary>
    Public Function Check_For_Duplicate_File(ByVal fn As String)
        If IO.File.Exists(fn) Then
            Return True
        End If
        Return False
    End Function

    Public Function Check_For_Duplicate_Dir(ByVal dn As String)
        If IO.Directory.Exists(dn) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Handles exactly one job per call, the first queue row, and does nothing when the queue is
    ''' empty. Columns are 0 ID, 1 name, 2 status (written here), 3 action, 4 arguments and 5 a key
    ''' for Remove_From_List. A row whose action matches no Case stays at the head.
    ''' </summary>
    Public Sub Process_Queue()
        If frmMain.lv2.Items.Count <> 0 Then
            Dim isoArgs As String, noSplitArgs As String, split2Args As String, split4Args As String
            Dim moveSrc As String, moveArgs As String
            Dim moveResult As Integer, movePos As Integer
            Dim moveOverSrc As String, moveOverArgs As String
            Dim moveOverResult As Integer, moveOverPos As Integer
            Dim wbfsExtArgs As Array, isoExtArgs As Array, wbfsCreateArgs As Array

            ' Every Case compares against the exact action text written by the routines that fill
            ' the queue, such as Queue_Images_To_Download.
            Select Case frmMain.lv2.Items(0).SubItems(3).Text
                Case "Update Titles"
                    ' Each job stops Timer1 and restarts it when done. The DoEvents calls in the
                    ' waits would otherwise let the timer's ticks run while the job is still in
                    ' progress.
                    frmMain.Timer1.Stop()
                    frmMain.lv2.Items(0).SubItems(2).Text = "Downloading"
                    Titles_Update()
                    frmMain.Timer1.Start()

                Case "Download Flat Cover"
                    frmMain.Timer1.Stop()
                    ' The second argument selects the image kind: 0 flat, 1 3d, 2 disc and 3 full.
                    ' This Case does not remove the queue row itself.
                    Download_Covers(frmMain.lv2.Items(0).SubItems(0).Text, 0, frmMain.lv2.Items(0).SubItems(1).Text)
                    frmMain.Timer1.Start()

                Case "Download 3d Cover"
                    frmMain.Timer1.Stop()
                    Download_Covers(frmMain.lv2.Items(0).SubItems(0).Text, 1, frmMain.lv2.Items(0).SubItems(1).Text)
                    frmMain.Timer1.Start()

                Case "Download Disc Cover"
                    frmMain.Timer1.Stop()
                    Download_Covers(frmMain.lv2.Items(0).SubItems(0).Text, 2, frmMain.lv2.Items(0).SubItems(1).Text)
                    frmMain.Timer1.Start()

                Case "Download Full Cover"
                    frmMain.Timer1.Stop()
                    Download_Covers(frmMain.lv2.Items(0).SubItems(0).Text, 3, frmMain.lv2.Items(0).SubItems(1).Text)
                    frmMain.Timer1.Start()

                Case "Create .iso File"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    ' Tag is set to "processing" before the tool starts, and the loop below only
                    ' ends once frmMain.Tag equals "done".
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    frmMain.WBFS_Process(frmMain.lv2.Items(0).SubItems(4).Text, 1)
                    While Not frmMain.Tag = "done"
                        ' The status column shows the latest frmMain.curPercent on every pass, so
                        ' the row counts up while the tool runs.
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    ' Clearing Tag afterwards matters for waits that do not set "processing"
                    ' first, such as "Delete File From WBFS". With a stale "done" still in place,
                    ' they would end at once.
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Create .iso File - Overwrite"
                    frmMain.Timer1.Stop()
                    ' Iso_Overwrite splits "toolArgs;isoPath", deletes any existing ISO and
                    ' returns only the tool arguments.
                    isoArgs = Iso_Overwrite(frmMain.lv2.Items(0).SubItems(4).Text)
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    frmMain.WBFS_Process(isoArgs, 1)
                    While Not frmMain.Tag = "done"
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Re-split to No Split"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    ' Unlike the other tool Cases, column 4 here holds the game's folder rather
                    ' than ready-made arguments; Build_Resplit_Args builds the arguments from it
                    ' and the ID.
                    noSplitArgs = Build_Resplit_Args(frmMain.lv2.Items(0).SubItems(4).Text, frmMain.lv2.Items(0).SubItems(0).Text, 0)
                    frmMain.WBFS_Process(noSplitArgs, 1)
                    While Not frmMain.Tag = "done"
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    ' The files are swapped only after the wait, so nothing is moved while the
                    ' tool may still be writing into the .tmp folder.
                    Move_Resplit_Files(frmMain.lv2.Items(0).SubItems(4).Text, frmMain.lv2.Items(0).SubItems(0).Text)
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Re-split to 2gb"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    split2Args = Build_Resplit_Args(frmMain.lv2.Items(0).SubItems(4).Text, frmMain.lv2.Items(0).SubItems(0).Text, 2)
                    frmMain.WBFS_Process(split2Args, 1)
                    While Not frmMain.Tag = "done"
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    Move_Resplit_Files(frmMain.lv2.Items(0).SubItems(4).Text, frmMain.lv2.Items(0).SubItems(0).Text)
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Re-split to 4gb"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    split4Args = Build_Resplit_Args(frmMain.lv2.Items(0).SubItems(4).Text, frmMain.lv2.Items(0).SubItems(0).Text, 4)
                    frmMain.WBFS_Process(split4Args, 1)
                    While Not frmMain.Tag = "done"
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    Move_Resplit_Files(frmMain.lv2.Items(0).SubItems(4).Text, frmMain.lv2.Items(0).SubItems(0).Text)
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Add to WBFS Drive"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    frmMain.WBFS_Process(frmMain.lv2.Items(0).SubItems(4).Text, 1)
                    While Not frmMain.Tag = "done"
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Copy File"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    ' No Tag wait follows the copy, so the row is removed as soon as Copy_Files
                    ' returns. The second argument is 0 here and 1 in the overwrite variant.
                    Copy_Files(frmMain.lv2.Items(0).SubItems(4).Text, 0)
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Create Directory"
                    ' Creating a folder needs no progress display, so this Case leaves Timer1 and
                    ' tspb1 alone.
                    IO.Directory.CreateDirectory(frmMain.lv2.Items(0).SubItems(4).Text)
                    frmMain.lv2.Items(0).Remove()

                Case "Copy File - Overwrite"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    Copy_Files(frmMain.lv2.Items(0).SubItems(4).Text, 1)
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Move File"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    ' The result of Copy_Files decides below whether the source is deleted. Column
                    ' 4 is parsed as source, then ";", then the rest.
                    moveResult = Copy_Files(frmMain.lv2.Items(0).SubItems(4).Text, 0)
                    movePos = 0
                    moveSrc = Nothing
                    moveArgs = frmMain.lv2.Items(0).SubItems(4).Text
                    movePos = InStr(moveArgs, ";")
                    ' For example, "C:\a\GAME01.wbfs;D:\b\" gives moveSrc "C:\a\GAME01.wbfs", the
                    ' text before the first ";".
                    moveSrc = Left(moveArgs, movePos - 1)
                    ' The source goes, and leaves its list, only when the copy succeeded.
                    If moveResult <> 0 AndAlso IO.File.Exists(moveSrc) Then
                        IO.File.Delete(moveSrc)
                    End If
                    frmMain.curPercent = Nothing
                    ' Comparing a string with Nothing in VB also treats "" as Nothing, so an empty
                    ' column 5 counts as having no list row to remove.
                    If moveResult <> 0 AndAlso frmMain.lv2.Items(0).SubItems(5).Text <> Nothing Then
                        Remove_From_List(frmMain.lv2.Items(0).SubItems(5).Text)
                    End If
                    frmMain.lv2.Items(0).Remove()
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Move File - Overwrite"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    moveOverResult = Copy_Files(frmMain.lv2.Items(0).SubItems(4).Text, 1)
                    moveOverPos = 0
                    moveOverSrc = Nothing
                    moveOverArgs = frmMain.lv2.Items(0).SubItems(4).Text
                    moveOverPos = InStr(moveOverArgs, ";")
                    moveOverSrc = Left(moveOverArgs, moveOverPos - 1)
                    ' The source goes, and leaves its list, only when the copy succeeded.
                    If moveOverResult <> 0 AndAlso IO.File.Exists(moveOverSrc) Then
                        IO.File.Delete(moveOverSrc)
                    End If
                    frmMain.curPercent = Nothing
                    If moveOverResult <> 0 AndAlso frmMain.lv2.Items(0).SubItems(5).Text <> Nothing Then
                        Remove_From_List(frmMain.lv2.Items(0).SubItems(5).Text)
                    End If
                    frmMain.lv2.Items(0).Remove()
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                ' The list row is removed whether or not a file was actually found at the path.
                Case "Delete File"
                    frmMain.Timer1.Stop()
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    If IO.File.Exists(frmMain.lv2.Items(0).SubItems(4).Text) Then
                        IO.File.Delete(frmMain.lv2.Items(0).SubItems(4).Text)
                    End If
                    If frmMain.lv2.Items(0).SubItems(5).Text <> Nothing Then
                        Remove_From_List(frmMain.lv2.Items(0).SubItems(5).Text)
                    End If
                    frmMain.lv2.Items(0).Remove()
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Delete File From WBFS"
                    frmMain.Timer1.Stop()
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    ' Remove_From_WBFS starts the tool but does not set Tag to "processing". The
                    ' wait relies on Tag having been cleared to Nothing by the previous job, and
                    ' it shows no percentage.
                    Remove_From_WBFS(frmMain.lv2.Items(0).SubItems(4).Text)
                    While Not frmMain.Tag = "done"
                        Application.DoEvents()
                    End While
                    frmMain.Tag = Nothing
                    If frmMain.lv2.Items(0).SubItems(5).Text <> Nothing Then
                        Remove_From_List(frmMain.lv2.Items(0).SubItems(5).Text)
                    End If
                    frmMain.lv2.Items(0).Remove()
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Create .wbfs File"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    frmMain.WBFS_Process(frmMain.lv2.Items(0).SubItems(4).Text, 1)
                    While Not frmMain.Tag = "done"
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Extract .wbfs File"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    frmMain.WBFS_Process(frmMain.lv2.Items(0).SubItems(4).Text, 1)
                    While Not frmMain.Tag = "done"
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Extract .iso File"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    frmMain.WBFS_Process(frmMain.lv2.Items(0).SubItems(4).Text, 1)
                    While Not frmMain.Tag = "done"
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Extract .wbfs File - Overwrite"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    ' Column 4 holds "toolArgs;folder". Overwrite_Wbfs first deletes this game's
                    ' old .wbf* and .txt files in that folder, and then the tool runs with the
                    ' text before ";".
                    wbfsExtArgs = Split(frmMain.lv2.Items(0).SubItems(4).Text, ";")
                    Overwrite_Wbfs(frmMain.lv2.Items(0).SubItems(0).Text, wbfsExtArgs(1))
                    frmMain.WBFS_Process(wbfsExtArgs(0), 1)
                    While Not frmMain.Tag = "done"
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Extract .iso File - Overwrite"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    isoExtArgs = Split(frmMain.lv2.Items(0).SubItems(4).Text, ";")
                    ' IO.File.Delete does not throw for a file that does not exist, so this works
                    ' whether or not the old ISO is present.
                    IO.File.Delete(isoExtArgs(1))
                    frmMain.WBFS_Process(isoExtArgs(0), 1)
                    While Not frmMain.Tag = "done"
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Create .wbfs File - Overwrite"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    wbfsCreateArgs = Split(frmMain.lv2.Items(0).SubItems(4).Text, ";")
                    Overwrite_Wbfs(frmMain.lv2.Items(0).SubItems(0).Text, wbfsCreateArgs(1))
                    frmMain.WBFS_Process(wbfsCreateArgs(0), 1)
                    While Not frmMain.Tag = "done"
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()

                Case "Update XML"
                    frmMain.Timer1.Stop()
                    ' Update_XML blocks until the download and unzip have finished. The row is
                    ' removed here even when Update_XML returned early after showing an error.
                    Update_XML()
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Timer1.Start()

                Case "WBFS To WBFS Transfer"
                    frmMain.Timer1.Stop()
                    frmMain.tspb1.Value = 0
                    frmMain.tspb1.Maximum = 100
                    frmMain.Tag = "processing"
                    frmMain.lv2.Items(0).SubItems(2).Text = "Processing"
                    frmMain.WBFS_Process(frmMain.lv2.Items(0).SubItems(4).Text, 1)
                    While Not frmMain.Tag = "done"
                        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"
                        Application.DoEvents()
                    End While
                    frmMain.curPercent = Nothing
                    frmMain.lv2.Items(0).Remove()
                    frmMain.Tag = Nothing
                    frmMain.tspb1.Value = 0
                    Application.DoEvents()
                    frmMain.Timer1.Start()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Args has the form "drive;gameId". For example, "F:;GAME01" becomes "F:" rm "GAME01", with
    ''' both parts quoted. Get_Wbfs_App is called before the tool is started, and Process_Queue then
    ''' waits for frmMain.Tag to become "done".
    ''' </summary>
    Public Sub Remove_From_WBFS(ByVal Args As String)
        Dim wbfsDrive As String, gameId As String
        Dim splitPos As Integer = 0

        wbfsDrive = Nothing
        gameId = Nothing
        splitPos = InStr(Args, ";")
        wbfsDrive = Left(Args, splitPos - 1)
        ' Right with Len(Args) - splitPos takes everything after the first ";", so any later ";"
        ' characters stay part of the game ID.
        gameId = Right(Args, Len(Args) - splitPos)

        Get_Wbfs_App()

        Args = """" & wbfsDrive & """ rm """ & gameId & """"
        frmMain.WBFS_Process(Args, 1)
    End Sub

    ''' <summary>
    ''' Splits "toolArgs;isoPath" at the first ";", deletes an existing ISO at that path and returns
    ''' the tool arguments. For example, "x y;C:\out\g.iso" returns "x y" after deleting
    ''' C:\out\g.iso.
    ''' </summary>
    Private Function Iso_Overwrite(ByVal Args As String)
        Dim wbfsArgs As String, isoFile As String
        Dim splitPos As Integer = 0

        wbfsArgs = Nothing
        isoFile = Nothing
        splitPos = InStr(Args, ";")
        wbfsArgs = Left(Args, splitPos - 1)
        isoFile = Right(Args, Len(Args) - splitPos)

        If IO.File.Exists(isoFile) Then
            IO.File.Delete(isoFile)
        End If

        Return wbfsArgs
    End Function

    ''' <summary>
    ''' Returns True when newDir contains oldDir anywhere, ignoring case. For example, old
    ''' "C:\Games" and new "c:\games\wii" match. An empty oldDir matches any non-empty newDir,
    ''' because InStr finds an empty string at position 1.
    ''' </summary>
    Public Function Compare_Dir(ByVal oldDir As String, ByVal newDir As String)
        If InStr(LCase(newDir), LCase(oldDir)) > 0 And Len(newDir) >= Len(oldDir) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' FileInfo.Length throws when the file does not exist, so the ISO branch of
    ''' Process_List_Action needs a real file at that path.
    ''' </summary>
    Private Function GetFileSize(ByVal MyFilePath As String) As Long
        Dim MyFile As New IO.FileInfo(MyFilePath)
        Return MyFile.Length
    End Function

    ''' <summary>
    ''' Action 1 adds a game row to lv1, 2 removes the row at index tmpVar(0), and 3 writes
    ''' tmpVar(1) into column 5 of that row. For action 1, tmpVar holds ID, name, an unused slot,
    ''' extension, a pass-through field, folder and file name.
    ''' </summary>
    Public Sub Process_List_Action(ByVal actToTake As String, ByVal tmpVar As Array)
        Dim totalSize As Double
        Dim partInfo As IO.FileInfo
        Dim partSize As Long
        Dim isoPath As String
        Dim removeIndex As Integer, updateIndex As Integer

        Select Case actToTake
            Case 1
                totalSize = 0
                If tmpVar(3) = ".wbfs" Then
                    ' Sums every file in the folder whose name starts with the ID and whose
                    ' extension starts with ".wbf", so a split game is counted as one total.
                    ' Handle_Backslash in mode 0 strips the folder's trailing backslash first.
                    For Each partFile As String In My.Computer.FileSystem.GetFiles(Handle_Backslash(tmpVar(5), 0), FileIO.SearchOption.SearchTopLevelOnly, tmpVar(0) + "*.wbf*")
                        partInfo = New IO.FileInfo(partFile)
                        partSize = partInfo.Length
                        totalSize += partSize
                    Next
                    ' The byte total is divided by the same fixed divisor as in the ISO branch, so
                    ' both kinds show in one unit and are formatted to two decimals. Any other
                    ' extension leaves the size at 0 and shows "0.00".
                    totalSize /= 1.07376701981982E+9
                ElseIf tmpVar(3) = ".iso" Then
                    isoPath = Handle_Backslash(tmpVar(5), 1) & tmpVar(6)
                    totalSize = GetFileSize(isoPath) / 1.07376701981982E+9
                End If

                ' Each row gets ten columns, with the last three empty. Remove_From_List matches
                ' on column 9, so a row added here cannot be found by key until something fills
                ' that column.
                frmMain.lv1.Items.Add(New ListViewItem(New String() {tmpVar(0), tmpVar(1), Format(totalSize, "0.00"), tmpVar(3), tmpVar(4), tmpVar(5), tmpVar(6), "", "", ""}))
            Case 2
                removeIndex = tmpVar(0)
                ' The index is a current position: removing a row moves every later row up by one,
                ' so a caller that stored indices must account for that.
                frmMain.lv1.Items(removeIndex).Remove()
                frmMain.lv1.Refresh()
            Case 3
                updateIndex = tmpVar(0)
                frmMain.lv1.Items(updateIndex).SubItems(5).Text = tmpVar(1)
        End Select

        ' Arrays are passed by reference, so this resets the caller's own array to default values
        ' once the action is done.
        Array.Clear(tmpVar, 0, tmpVar.Length)
    End Sub

    ''' <summary>
    ''' Deletes, in gmDir's top level only, every file that begins with the game ID and has a
    ''' ".wbf*" or ".txt" extension. The overwrite Cases in Process_Queue call it before the tool
    ''' writes new files.
    ''' </summary>
    Public Sub Overwrite_Wbfs(ByVal gmid As String, ByVal gmDir As String)
        For Each wbfsFile As String In My.Computer.FileSystem.GetFiles(gmDir, FileIO.SearchOption.SearchTopLevelOnly, gmid & "*.wbf*")
            IO.File.Delete(wbfsFile)
        Next

        For Each txtFile As String In My.Computer.FileSystem.GetFiles(gmDir, FileIO.SearchOption.SearchTopLevelOnly, gmid & "*.txt")
            IO.File.Delete(txtFile)
        Next
    End Sub

    ''' <summary>
    ''' Creates the images, images\3d, images\disc, images\full and themes folders under the program
    ''' folder. Any empty cover location is then filled with the matching default, ending in a
    ''' backslash, and the settings are saved.
    ''' </summary>
    Public Sub Create_Paths()
        If Not IO.Directory.Exists(Handle_Backslash(Application.StartupPath, 1) & "images") Then
            IO.Directory.CreateDirectory(Handle_Backslash(Application.StartupPath, 1) & "images")
        End If
        If Not IO.Directory.Exists(Handle_Backslash(Application.StartupPath, 1) & "images\3d") Then
            IO.Directory.CreateDirectory(Handle_Backslash(Application.StartupPath, 1) & "images\3d")
        End If
        If Not IO.Directory.Exists(Handle_Backslash(Application.StartupPath, 1) & "images\disc") Then
            IO.Directory.CreateDirectory(Handle_Backslash(Application.StartupPath, 1) & "images\disc")
        End If
        If Not IO.Directory.Exists(Handle_Backslash(Application.StartupPath, 1) & "images\full") Then
            IO.Directory.CreateDirectory(Handle_Backslash(Application.StartupPath, 1) & "images\full")
        End If
        If Not IO.Directory.Exists(Handle_Backslash(Application.StartupPath, 1) & "themes") Then
            IO.Directory.CreateDirectory(Handle_Backslash(Application.StartupPath, 1) & "themes")
        End If

        ' A string compared with Nothing is also equal to "", so both an unset and an empty
        ' location get the default. Locations that are already set are kept even if their folder
        ' is missing.
        If myset_flat_location = Nothing Then
            myset_flat_location = Handle_Backslash(Application.StartupPath, 1) & "images\"
        End If
        If myset_3d_location = Nothing Then
            myset_3d_location = Handle_Backslash(Application.StartupPath, 1) & "images\3d\"
        End If
        If myset_disc_location = Nothing Then
            myset_disc_location = Handle_Backslash(Application.StartupPath, 1) & "images\disc\"
        End If
        If myset_full_location = Nothing Then
            myset_full_location = Handle_Backslash(Application.StartupPath, 1) & "images\full\"
        End If

        Get_Wbfs_App()
        Save_Settings()
    End Sub

    ''' <summary>
    ''' Each subfolder of themes becomes an item in the theme menu, with its name as both text and
    ''' Tag; plain files are skipped. Every call adds the items again.
    ''' </summary>
    Public Sub Get_Custom_Themes()
        If IO.Directory.Exists(Handle_Backslash(Application.StartupPath, 1) & "themes") Then
            Dim themeDir As New IO.DirectoryInfo(Handle_Backslash(Application.StartupPath, 1) & "themes")
            Dim themeMenuItem As ToolStripMenuItem

            For Each themeEntry As IO.FileSystemInfo In themeDir.GetFileSystemInfos()
                ' The comparison is case-sensitive, so only a folder named exactly "Default" is
                ' left out of the menu.
                If themeEntry.Name <> "Default" Then
                    If (themeEntry.Attributes And IO.FileAttributes.Directory) = IO.FileAttributes.Directory Then
                        themeMenuItem = New ToolStripMenuItem(themeEntry.Name)
                        frmMain.ThemeToolStripMenuItem.DropDownItems.Add(themeMenuItem)
                        themeMenuItem.Tag = themeEntry.Name
                        AddHandler themeMenuItem.Click, AddressOf fileMenuItem_click
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Every .ini file returned for the language folder becomes an item in the language menu, named
    ''' after its file name without the extension. "English" is skipped.
    ''' </summary>
    Public Sub Get_Custom_Language()
        Dim langFiles As List(Of String)
        Dim langInfo As IO.FileInfo
        Dim langName As String
        Dim langMenuItem As ToolStripMenuItem

        If IO.Directory.Exists(Handle_Backslash(Application.StartupPath, 1) & "language") Then
            langFiles = GetFilesRecursive(Handle_Backslash(Application.StartupPath, 1) & "language", "ini", False)

            For Each langFile As String In langFiles
                langInfo = New IO.FileInfo(langFile)
                langName = langInfo.Name
                ' Dropping the last four characters strips ".ini", so "French.ini" gives "French".
                ' The routine assumes the extension is exactly four characters long.
                langName = Left(langName, Len(langName) - 4)

                If langName <> "English" Then
                    langMenuItem = New ToolStripMenuItem(langName)
                    frmMain.ProgramLanguageToolStripMenuItem.DropDownItems.Add(langMenuItem)
                    langMenuItem.Tag = langName
                    AddHandler langMenuItem.Click, AddressOf fileMenuItem1_click
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' All theme items share this handler; the Tag set in Get_Custom_Themes tells it which folder
    ''' name to pass to Set_Theme.
    ''' </summary>
    Private Sub fileMenuItem_click(ByVal sender As Object, ByVal e As EventArgs)
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Set_Theme(menuItem.Tag)
    End Sub

    ''' <summary>
    ''' The language name from Tag is saved before Apply_Language runs, and the checked menu items
    ''' are refreshed last so they reflect the new language.
    ''' </summary>
    Private Sub fileMenuItem1_click(ByVal sender As Object, ByVal e As EventArgs)
        Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        myset_program_language = menuItem.Tag
        Save_Settings()
        Apply_Language()
        Select_Checked_Menus()
    End Sub

    ''' <summary>
    ''' Downloads the archive and waits for it. It then fetches the helper programs, checks the zip
    ''' exists, runs unzip.exe hidden and waits, checks the XML exists, and deletes the zip. Either
    ''' failed check shows an error and returns early.
    ''' </summary>
    Private Sub Update_XML()
        frmMain.tspb1.Maximum = 100
        ' Each status text is followed by DoEvents so it actually gets painted. "Checking Remote"
        ' is replaced straight away, because no remote check happens in between.
        frmMain.lv2.Items(0).SubItems(2).Text = "Checking Remote"
        Application.DoEvents()

        frmMain.lv2.Items(0).SubItems(2).Text = "Downloading"
        Application.DoEvents()

        InitiateDownload("http://wiitdb.com/wiitdb.zip", Handle_Backslash(Application.StartupPath, 1) & "wiitdb.zip")

        While fileDownloader.IsBusy
            Application.DoEvents()
        End While

        frmMain.tspb1.Value = 0

        Get_Unzip_App()
        Get_Wbfs_App()

        ' A missing zip ends the routine after an error message. Process_Queue still removes the
        ' queue row afterwards.
        If Not IO.File.Exists(Handle_Backslash(Application.StartupPath, 1) & "wiitdb.zip") Then
            MsgBox(langconst70 & vbCrLf & langconst71, MsgBoxStyle.Critical, langConst02)
            Exit Sub
        End If

        Dim unzipProc As New Process()
        unzipProc.StartInfo.FileName = Handle_Backslash(Application.StartupPath, 1) & "unzip.exe"
        unzipProc.StartInfo.Arguments = "wiitdb"
        ' "wiitdb" names wiitdb.zip in the program's folder, which is where it unpacks.
        unzipProc.StartInfo.WorkingDirectory = Application.StartupPath
        unzipProc.StartInfo.UseShellExecute = False
        unzipProc.StartInfo.CreateNoWindow = True
        unzipProc.StartInfo.RedirectStandardOutput = True
        unzipProc.EnableRaisingEvents = False
        unzipProc.Start()

        ' HasExited is polled while messages are pumped, so the window stays responsive while
        ' unzip.exe runs.
        While Not unzipProc.HasExited
            Application.DoEvents()
        End While

        unzipProc.Dispose()

        ' Only the presence of wiitdb.xml is tested. A copy left over from an earlier run also
        ' passes, and in that case the zip is still deleted.
        If Not IO.File.Exists(Handle_Backslash(Application.StartupPath, 1) & "wiitdb.xml") Then
            MsgBox(langconst72, MsgBoxStyle.Critical, langConst02)
            Exit Sub
        End If

        If IO.File.Exists(Handle_Backslash(Application.StartupPath, 1) & "wiitdb.zip") Then
            IO.File.Delete(Handle_Backslash(Application.StartupPath, 1) & "wiitdb.zip")
        End If
    End Sub

    ''' <summary>
    ''' Removes the first row whose column 9 equals the key. lv6 is only searched when lv1 has no
    ''' match. Rows must have at least ten columns, as the ones from Process_List_Action do.
    ''' </summary>
    Private Sub Remove_From_List(ByVal ListIndex As String)
        For Each gameItem As ListViewItem In frmMain.lv1.Items
            If gameItem.SubItems(9).Text = ListIndex Then
                ' Leaving right after the removal matters: continuing a For Each over a collection
                ' that was just changed would throw on the next step.
                frmMain.lv1.Items(gameItem.Index).Remove()
                frmMain.lv1.Refresh()
                Exit Sub
            End If
        Next

        For Each gameItem As ListViewItem In frmMain.lv6.Items
            If gameItem.SubItems(9).Text = ListIndex Then
                frmMain.lv6.Items(gameItem.Index).Remove()
                frmMain.lv6.Refresh()
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True only for "true" in any letter case. "1", "yes" or "True " with a trailing space
    ''' all give False.
    ''' </summary>
    Public Function isTrue(ByVal tmpVal As String)
        If tmpVal.ToLower() = "true" Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Measures the text in an 8.25 pt "Microsoft Sans Serif" font and returns the width as a
    ''' string. g is late-bound and must provide MeasureString(String, Font), as a Graphics object
    ''' does. The Using block disposes the font after measuring.
    ''' </summary>
    Public Function txtSize(ByVal txt As String, ByVal g As Object)
        Dim textSize As SizeF

        Using measureFont As New Font("Microsoft Sans Serif", 8.25F)
            textSize = g.MeasureString(txt, measureFont)
        End Using

        Return textSize.Width.ToString()
    End Function

    ''' <summary>
    ''' The folder of a file path, ending in a backslash: "C:\themes\Dark\themeinfo.txt" gives
    ''' "C:\themes\Dark\".
    ''' </summary>
    Public Function GetDirFromPath(ByVal filePath As String) As String
        ' Mono's file dialogs give "/" paths; the callers split at "\" (MONO_IOMAP reads either).
        filePath = filePath.Replace("/", "\")
        ' InStrRev finds the last backslash and Left keeps everything up to and including it. A
        ' path with no separator gives position 0 and so an empty string: "file.txt" gives "".
        Return Left(filePath, InStrRev(filePath, "\"))
    End Function

End Module
