' Reads identity fields from iso and wbfs game images, fetches cover art, and fills the lists and
' status controls of frmMain and select_drive. Get_Game_Info and Check_Magic read fixed byte
' offsets, with wbfs offsets shifted from the iso ones. Download_Covers chains
' Check_Webfile_Exists, InitiateDownload and Download_Result. The fields fileDownloader,
' downloadDone and downloadError link those calls to the WebClient event handlers, so only one
' download is tracked at a time. Copy_Files blocks inside CopyFileEx while CopyProgress updates
' the progress bar and the first row of lv2.
Option Explicit On

Imports System.IO, System.Text.RegularExpressions
Imports System.Net, System.ComponentModel

''' <summary>
''' Module members are shared program-wide, so every caller of InitiateDownload uses the same
''' WebClient and the same completion flag.
''' </summary>
Module File_Operations

    'The CopyProgressRoutine delegate copy progress routine
    Private Delegate Function CopyProgressRoutine(ByVal totalFileSize As Long, ByVal totalBytesTransferred As Long, _
    ByVal streamSize As Long, ByVal streamBytesTransferred As Long, ByVal dwStreamNumber As Int32, _
    ByVal dwCallbackReason As Int32, ByVal hSourceFile As Int32, ByVal hDestinationFile As Int32, ByVal _
    lpData As Int32) As Int32

    'The CopyFileEx API function
    Private Declare Auto Function CopyFileEx Lib "kernel32.dll" ( _
    ByVal lpExistingFileName As String, _
    ByVal lpNewFileName As String, _
    ByVal lpProgressRoutine As CopyProgressRoutine, _
    ByVal lpData As Int32, ByVal lpBool As Int32, ByVal dwCopyFlags As Int32) As Int32

    'Reads game ID and Title
    Public Function Get_Game_Info(ByVal fName As String, ByRef gmID As String, ByRef gmTitle As String, ByVal gmType As String)
        ' Holds the six ID bytes.
        Dim bytRead(0 To 5) As Byte
        ' Holds the 64 title bytes.
        Dim bytRead2(0 To 63) As Byte
        Dim iStart As Integer = 0
        ' FileMode.Open with no access argument opens the file for read and write. The stream is
        ' created before the Try, so a missing or locked file throws to the caller instead of
        ' returning False.
        Dim fs As New FileStream(fName, FileMode.Open)
        Dim iStart2 As Integer
        ' The wbfs offsets are the iso offsets plus &H200. Any other gmType leaves both offsets at
        ' 0, so the title is then read from the start of the file too.
        If gmType = "iso" Then
            iStart = 0
            iStart2 = &H20
        ElseIf gmType = "wbfs" Then
            iStart = &H200
            iStart2 = &H220
        End If
        Try
            fs.Seek(iStart, SeekOrigin.Begin)
            For index As Integer = 0 To 5
                ' ReadByte returns -1 past the end of the file, and converting -1 to Byte
                ' overflows. The Catch below turns that into a False result.
                bytRead(index) = CType(fs.ReadByte, Byte)
            Next index

            fs.Seek(iStart2, SeekOrigin.Begin)
            For index As Integer = 0 To 63
                bytRead2(index) = CType(fs.ReadByte, Byte)
            Next index

            fs.Close()
            ' Both arrays are decoded whole, so any zero bytes padding the title stay in gmTitle
            ' as NUL characters. Bytes above 127 become '?'. There is no As clause, so the True or
            ' False comes back as an Object.
            gmID = System.Text.Encoding.ASCII.GetString(bytRead)
            gmTitle = System.Text.Encoding.ASCII.GetString(bytRead2)
            Return True
        Catch ex As Exception
            fs.Close()
            Return False
        End Try
    End Function

    'Returns file at path depending on what was called
    Public Function GetFilesRecursive( _
    ByVal initial As String, _
    ByVal gmExten As String, _
    ByVal gmRecurse As Boolean) _
    As List(Of String)

        'Adding \ incase it isnt supplied
        If Right(initial, 1) <> "\" Then initial += "\"

        'Declaring vars
        Dim result As New List(Of String)
        ' The explicit stack gives a depth-first walk without recursion. Because it pops
        ' last-pushed first, subfolders are visited in reverse listing order and the result is not
        ' sorted.
        Dim stack As New Stack(Of String)
        stack.Push(initial)

        'while the stack is > 0 pop and process
        If gmRecurse = True Then
            ' Each folder is listed before its children are pushed. A folder that throws, for
            ' example on denied access, is skipped inside the Try, while the folders already
            ' queued are still processed.
            While (stack.Count > 0)
                Dim dir As String = stack.Pop
                Try
                    'Add files
                    result.AddRange(Directory.GetFiles(dir, "*." & gmExten))
                    For Each directoryName In Directory.GetDirectories(dir)
                        stack.Push(directoryName)
                    Next
                Catch ex As Exception
                End Try
            End While
        Else
            Try
                ' Without recursion, any error such as a missing folder yields an empty list
                ' rather than an exception.
                result.AddRange(Directory.GetFiles(initial, "*." & gmExten))
            Catch ex As Exception

            End Try
        End If

        'Exporting data
        Return result

    End Function

    ''' <summary>
    ''' mousePosition must be in screen coordinates. It is converted to client coordinates first,
    ''' and GetItemAt returns Nothing when no row lies under the point.
    ''' </summary>
    Function GetItemFromPoint(ByVal listView As ListView, ByVal mousePosition As Point) As ListViewItem
        Dim point As Point = listView.PointToClient(mousePosition)
        Return listView.GetItemAt(point.X, point.Y)
    End Function

    'Gets titles from Titles file
    Public Sub Refresh_Titles()
        'Initialize vars
        Dim strLine As String
        Dim strTitle As String
        Dim strID As String
        Dim dPath As String

        'Clear current items
        frmMain.lv3.Items.Clear()

        'Reading first txt file
        If File.Exists(Common_Functions.Handle_Backslash(Application.StartupPath, 1) & "custom_titles.txt") Then
            ' custom_titles.txt is read before titles.txt, so its rows come first in lv3. An ID
            ' present in both files appears twice, because nothing removes duplicates.
            dPath = Common_Functions.Handle_Backslash(Application.StartupPath, 1) & "custom_titles.txt"
            Dim oFstream As New StreamReader(dPath)
            strLine = ""
            strTitle = ""
            strID = ""
            While oFstream.Peek <> -1
                'Replacing weird characters
                strLine = oFstream.ReadLine & vbNewLine
                ' Lines without " = " are ignored. Every kept line is assumed to start with an ID
                ' of exactly six characters; a shorter ID would pull part of " = " into strID and
                ' cut the title's first letters.
                If InStr(strLine, " = ") > 0 Then
                    ' '?' characters are turned into spaces before the ID and title are sliced
                    ' out.
                    strLine = strLine.Replace("?"c, " "c)
                    strID = Common_Functions.Remove_Garbage_Chars(Left(strLine, 6))
                    strTitle = Common_Functions.Remove_Garbage_Chars(Right(strLine, Len(strLine) - 9))
                    ' A header line whose first six characters read "titles" in any case is
                    ' skipped rather than listed.
                    If LCase(strID) <> "titles" Then
                        frmMain.lv3.Items.Add(New ListViewItem(New String() {strID, strTitle}))
                    End If
                End If
            End While
            ' The reader is closed only after the whole file is read, so an exception inside the
            ' loop propagates and leaves the file open.
            oFstream.Close()
        End If

        If File.Exists(Common_Functions.Handle_Backslash(Application.StartupPath, 1) & "titles.txt") Then
            dPath = Common_Functions.Handle_Backslash(Application.StartupPath, 1) & "titles.txt"
            Dim oFstream2 As New StreamReader(dPath)
            Dim strLine2 As String = ""
            Dim strID2 As String = ""
            Dim strTitle2 As String = ""
            While oFstream2.Peek <> -1
                strLine2 = oFstream2.ReadLine & vbNewLine
                If InStr(strLine2, " = ") > 0 Then
                    strLine2 = strLine2.Replace("?"c, " "c)
                    strID2 = Common_Functions.Remove_Garbage_Chars(Left(strLine2, 6))
                    strTitle2 = Common_Functions.Remove_Garbage_Chars(Right(strLine2, Len(strLine2) - 9))
                    ' Only titles.txt gets this pass. Replace works once and non-overlapping, so
                    ' four spaces become two, not one.
                    strTitle2 = strTitle2.Replace("  ", " ")
                    If LCase(strID2) <> "titles" Then
                        frmMain.lv3.Items.Add(New ListViewItem(New String() {strID2, strTitle2}))
                    End If
                End If
            End While
            oFstream2.Close()
        End If
    End Sub

    'Checks for game magic
    Public Function Check_Magic(ByVal fName As String, ByVal rettext As String, ByVal gmType As String)
        Dim iStart As Integer
        Dim bytRead(0 To 3) As Byte

        Try
            ' Using closes the stream even when the seek or a read throws. An exception from
            ' opening the file is also caught below, so the result is False.
            Using fs As New FileStream(fName, FileMode.Open)
                If gmType = "iso" Then
                    ' The wbfs offset is the iso offset plus &H200000. Any other gmType leaves
                    ' iStart at 0.
                    iStart = &H4FFFC
                ElseIf gmType = "wbfs" Then
                    iStart = &H24FFFC
                End If
                fs.Seek(iStart, SeekOrigin.Begin)
                For index As Integer = 0 To 3
                    ' CByte of -1 at the end of the file throws, and that is reported as False
                    ' rather than as a short read.
                    bytRead(index) = CByte(fs.ReadByte)
                Next index
                fs.Close()
            End Using
            ' BitConverter.ToString writes uppercase hex pairs joined by hyphens, for example 1,
            ' 2, 10, 255 becomes "01-02-0A-FF". That is why the comparison uses that form. rettext
            ' is passed ByVal, so callers never see this text.
            rettext = BitConverter.ToString(bytRead)
            If rettext = "C3-F8-1A-8E" Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    'Get Game Region
    Public Function Get_Region(ByRef gmRegion As String)
        ' LCase makes the lookup case-insensitive. Any letter not listed, an empty string or a
        ' longer string falls through to "Other". gmRegion is ByRef but never assigned.
        Dim strRegion As String = (LCase(gmRegion))
        If strRegion = "a" Then
            Return "Region Free"
        ElseIf strRegion = "c" Then
            Return "Custom"
        ElseIf strRegion = "d" Then
            Return "PAL-German"
        ElseIf strRegion = "e" Then
            Return "NTSC/U"
        ElseIf strRegion = "f" Then
            Return "PAL-French"
        ElseIf strRegion = "j" Then
            Return "JAP"
        ElseIf strRegion = "k" Then
            Return "KOR"
        ElseIf strRegion = "l" Then
            Return "PAL-WORLD"
        ElseIf strRegion = "p" Then
            Return "PAL"
        ElseIf strRegion = "q" Then
            Return "KOR-Japanese"
        ElseIf strRegion = "t" Then
            Return "KOR-English"
        ElseIf strRegion = "x" Then
            Return "PAL-Other"
        Else
            Return "Other"
        End If
    End Function

    ''' <summary>
    ''' Declared WithEvents so the two Handles clauses below attach automatically whenever a new
    ''' WebClient is assigned.
    ''' </summary>
    Public WithEvents fileDownloader As System.Net.WebClient
    ''' <summary>
    ''' Starts True so that Download_Result called before any download returns at once instead of
    ''' spinning.
    ''' </summary>
    Private downloadDone As Boolean = True
    ''' <summary>
    ''' Holds the error of the last finished download, or Nothing after a success.
    ''' </summary>
    Private downloadError As Exception
    Public Sub InitiateDownload(ByVal remoteUrl As String, ByVal localFilePath As String)
        ' The client is created lazily and then reused for every later download.
        If fileDownloader Is Nothing Then
            fileDownloader = New WebClient
        End If

        ' The flag is cleared before starting, so Download_Result waits for this download's
        ' completion event rather than an earlier one.
        downloadDone = False
        ' DownloadFileAsync returns at once. A WebClient still busy with a previous transfer
        ' throws NotSupportedException here.
        fileDownloader.DownloadFileAsync(New Uri(remoteUrl), localFilePath)

    End Sub
    Public Sub fileDownloader_DownloadProgressChanged( _
    ByVal sender As Object, _
    ByVal e As DownloadProgressChangedEventArgs) _
    Handles fileDownloader.DownloadProgressChanged

        'Downloading code
        If e.TotalBytesToReceive > 0 Then
            ' Bytes are converted to kB with Math.Round, which rounds halves to even. 1536 bytes
            ' shows as 2 kB, and 2560 bytes also shows as 2 kB.
            frmMain.ToolStripStatusLabel10.Text = "Recieved - " & CType(CInt(Math.Round(e.BytesReceived * (1 / 1024))), String) & "kb of " & _
            CType(CInt(Math.Round(e.TotalBytesToReceive * (1 / 1024))), String) & "kb"
        Else
            ' TotalBytesToReceive is -1 when the server sends no length, so only the received
            ' amount is shown.
            frmMain.ToolStripStatusLabel10.Text = "Recieved - " & CType(CInt(Math.Round(e.BytesReceived * (1 / 1024))), String) & "kb of Unknown"
        End If
        ' ProgressPercentage stays in 0 to 100, which fits a progress bar's default range.
        frmMain.tspb1.Value = e.ProgressPercentage
    End Sub
    Public Sub fileDownloader_DownloadFileCompleted( _
    ByVal sender As Object, _
    ByVal e As AsyncCompletedEventArgs) _
    Handles fileDownloader.DownloadFileCompleted

        frmMain.ToolStripStatusLabel10.Text = Nothing
        downloadError = e.Error
        ' The error is stored before the flag is set, so a waiter that sees downloadDone = True
        ' always reads this download's error.
        downloadDone = True
    End Sub

    ' The log status of the last download, once its completion has arrived (IsBusy ends before it).
    Private Function Download_Result() As String
        ' DoEvents lets the completion event be raised and handled on the UI thread while this
        ' loop waits.
        While Not downloadDone
            Application.DoEvents()
        End While
        If downloadError Is Nothing Then Return "Success"
        Return "Error - " & downloadError.Message
    End Function

    ''' <summary>
    ''' Always works on lv2.Items(0), so the game being processed must be the first queued row.
    ''' Every finished branch logs ID, name, action, status and time to lv4, then removes that row.
    ''' A CoverType outside 0 to 3 does nothing and leaves the row queued.
    ''' </summary>
    Public Sub Download_Covers(ByVal gmID As String, ByVal CoverType As Integer, ByVal gmName As String)
        Dim coverRegion As String = ""
        ' The fourth character of the ID selects the region folder used in the remote path.
        coverRegion = Common_Functions.Cover_Download_Region(Mid(gmID, 4, 1))
        If CoverType = 0 Then
            frmMain.lv2.Items(0).SubItems(2).Text = "Checking Local"
            Application.DoEvents()
            ' Settings paths are joined directly to the ID, so each configured folder must end
            ' with a separator. An existing local file skips all network work.
            If File.Exists(Settings.myset_flat_location & gmID & ".png") = False Then
                frmMain.lv2.Items(0).SubItems(2).Text = "Checking Remote"
                Application.DoEvents()
                ' The same URL is requested twice: once to test that it exists and once to
                ' download it.
                If Check_Webfile_Exists("http://wiitdb.com/wiitdb/artwork/cover/" & coverRegion & "/" & gmID & ".png") <> False Then
                    frmMain.lv2.Items(0).SubItems(2).Text = "Downloading"
                    Application.DoEvents()
                    InitiateDownload("http://wiitdb.com/wiitdb/artwork/cover/" & coverRegion & "/" & gmID & ".png", _
                    Settings.myset_flat_location & gmID & ".png")

                    ' The loop waits for IsBusy to clear, then Download_Result waits again for the
                    ' completion event that arrives after it.
                    While fileDownloader.IsBusy
                        Application.DoEvents()
                    End While
                    frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download Flat Cover", Download_Result(), CStr(Now)}))
                    frmMain.lv2.Items(0).Remove()
                Else
                    frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download Flat Cover", "Not Found", CStr(Now)}))
                    frmMain.lv2.Items(0).Remove()
                End If
            Else
                frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download Flat Cover", "Already Exists", CStr(Now)}))
                frmMain.lv2.Items(0).Remove()
            End If
            ' Resets the bar that the download progress handler filled.
            frmMain.tspb1.Value = 0
        ElseIf CoverType = 1 Then
            frmMain.lv2.Items(0).SubItems(2).Text = "Checking Local"
            Application.DoEvents()
            If File.Exists(Settings.myset_3d_location & gmID & ".png") = False Then
                frmMain.lv2.Items(0).SubItems(2).Text = "Checking Remote"
                Application.DoEvents()
                If Check_Webfile_Exists("http://wiitdb.com/wiitdb/artwork/cover3D/" & coverRegion & "/" & gmID & ".png") <> False Then
                    frmMain.lv2.Items(0).SubItems(2).Text = "Downloading"
                    Application.DoEvents()
                    InitiateDownload("http://wiitdb.com/wiitdb/artwork/cover3D/" & coverRegion & "/" & gmID & ".png", _
                    Settings.myset_3d_location & gmID & ".png")
                    While fileDownloader.IsBusy
                        Application.DoEvents()
                    End While
                    frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download 3d Cover", Download_Result(), CStr(Now)}))
                    frmMain.lv2.Items(0).Remove()
                Else
                    frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download 3d Cover", "Not Found", CStr(Now)}))
                    frmMain.lv2.Items(0).Remove()
                End If
            Else
                frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download 3d Cover", "Already Exists", CStr(Now)}))
                frmMain.lv2.Items(0).Remove()
            End If
            frmMain.tspb1.Value = 0
        ElseIf CoverType = 2 Then
            Dim normloadloc As String = ""
            Dim cusloadloc As String = ""
            ' Setting 0 tries "disc" first and falls back to "disccustom". Any other value
            ' reverses that order.
            If Settings.myset_disc_download = 0 Then
                normloadloc = "disc"
                cusloadloc = "disccustom"
            Else
                normloadloc = "disccustom"
                cusloadloc = "disc"
            End If
            frmMain.lv2.Items(0).SubItems(2).Text = "Checking Local"
            Application.DoEvents()
            If File.Exists(Settings.myset_disc_location & gmID & ".png") = False Then
                frmMain.lv2.Items(0).SubItems(2).Text = "Checking Remote"
                Application.DoEvents()
                If Check_Webfile_Exists("http://wiitdb.com/wiitdb/artwork/" & normloadloc & "/" & coverRegion & "/" & gmID & ".png") <> False Then
                    frmMain.lv2.Items(0).SubItems(2).Text = "Downloading"
                    Application.DoEvents()
                    InitiateDownload("http://wiitdb.com/wiitdb/artwork/" & normloadloc & "/" & coverRegion & "/" & gmID & ".png", _
                    Settings.myset_disc_location & gmID & ".png")
                    While fileDownloader.IsBusy
                        Application.DoEvents()
                    End While
                    frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download Disc Cover", Download_Result(), CStr(Now)}))
                    frmMain.lv2.Items(0).Remove()
                Else
                    ' Only the disc type has a fallback folder. It is tried only when the first
                    ' folder gives no usable response.
                    If Check_Webfile_Exists("http://wiitdb.com/wiitdb/artwork/" & cusloadloc & "/" & coverRegion & "/" & gmID & ".png") <> False Then
                        frmMain.lv2.Items(0).SubItems(2).Text = "Downloading"
                        Application.DoEvents()
                        InitiateDownload("http://wiitdb.com/wiitdb/artwork/" & cusloadloc & "/" & coverRegion & "/" & gmID & ".png", _
                        Settings.myset_disc_location & gmID & ".png")
                        While fileDownloader.IsBusy
                            Application.DoEvents()
                        End While
                        frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download Disc Cover", Download_Result(), CStr(Now)}))
                        frmMain.lv2.Items(0).Remove()
                    Else
                        frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download Disc Cover", "Not Found", CStr(Now)}))
                        frmMain.lv2.Items(0).Remove()
                    End If
                End If
            Else
                frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download Disc Cover", "Already Exists", CStr(Now)}))
                frmMain.lv2.Items(0).Remove()
            End If
            frmMain.tspb1.Value = 0
        ElseIf CoverType = 3 Then
            Dim loadloc As String = ""
            ' Setting 0 picks the standard full cover and any other value the HQ one, with no
            ' fallback between them.
            If Settings.myset_full_download = 0 Then
                loadloc = "coverfull"
            Else
                loadloc = "coverfullHQ"
            End If
            frmMain.lv2.Items(0).SubItems(2).Text = "Checking Local"
            Application.DoEvents()
            If File.Exists(Settings.myset_full_location & gmID & ".png") = False Then
                frmMain.lv2.Items(0).SubItems(2).Text = "Checking Remote"
                Application.DoEvents()
                If Check_Webfile_Exists("http://wiitdb.com/wiitdb/artwork/" & loadloc & "/" & coverRegion & "/" & gmID & ".png") <> False Then
                    frmMain.lv2.Items(0).SubItems(2).Text = "Downloading"
                    Application.DoEvents()
                    InitiateDownload("http://wiitdb.com/wiitdb/artwork/" & loadloc & "/" & coverRegion & "/" & gmID & ".png", _
                    Settings.myset_full_location & gmID & ".png")
                    While fileDownloader.IsBusy
                        Application.DoEvents()
                    End While
                    frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download Full Cover", Download_Result(), CStr(Now)}))
                    frmMain.lv2.Items(0).Remove()
                Else
                    frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download Full Cover", "Not Found", CStr(Now)}))
                    frmMain.lv2.Items(0).Remove()
                End If
            Else
                frmMain.lv4.Items.Add(New ListViewItem(New String() {gmID, gmName, "Download Full Cover", "Already Exists", CStr(Now)}))
                frmMain.lv2.Items(0).Remove()
            End If
            frmMain.tspb1.Value = 0
        End If
    End Sub

    'Returns if a webpage exists or not
    Public Function Check_Webfile_Exists(ByVal url As String)

        Try
            ' Sends a full GET request, not a HEAD, and reads only the response headers.
            Dim srcRequest As WebRequest = WebRequest.Create(url)
            Dim srcResponse As WebResponse = srcRequest.GetResponse
            ' A missing Content-Length header reports -1, so a file served without a length counts
            ' as absent, as does a body of 0 or 1 bytes.
            If srcResponse.ContentLength > 1 Then
                srcResponse.Close()
                srcRequest.Abort()
                Return True
            Else
                srcResponse.Close()
                srcRequest.Abort()
                Return False
            End If
        Catch ex As WebException
            ' Error responses such as 404 are closed so their connection is released.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Return False
        Catch ex As Exception
            ' Other exceptions, such as a malformed URI, also report False.
            Return False
        End Try

    End Function

    'Exports games to csv
    Public Sub Export_Games_To_Csv(ByVal lvType As Integer)

        ' Declared as Object, so Items, SelectedItems and Columns are resolved late at run time.
        Dim lv1 As Object
        Dim itemList As Object = Nothing
        Dim sfDlg As SaveFileDialog
        Dim x As Integer = Nothing
        Dim strLine As String = ""
        Dim lv2 As Object = Nothing

        'Deteriming main listview vs alternate listview
        If frmMain.MyTabControl1.SelectedIndex = 0 Then
            lv1 = frmMain.lv1
        ElseIf frmMain.MyTabControl1.SelectedIndex = 1 Then
            lv1 = frmMain.lv6
        End If

        'For full listview
        If lvType = 0 Then
            ' lvType 0 and 1 export columns from the active tab's list, while 2 and 3 use lv5 and
            ' lv4 for both rows and columns.
            itemList = lv1.Items
            lv2 = lv1
            'For selected items
        ElseIf lvType = 1 Then
            itemList = lv1.SelectedItems
            lv2 = lv1
            'For report
        ElseIf lvType = 2 Then
            itemList = frmMain.lv5.Items
            lv2 = frmMain.lv5
            'For account
        ElseIf lvType = 3 Then
            itemList = frmMain.lv4.Items
            lv2 = frmMain.lv4
        End If

        'Getting path
        sfDlg = New SaveFileDialog
        sfDlg.Title = "Save File"
        sfDlg.Filter = "Files (*.csv)|*.csv|All Files (*.*)|*.*"
        sfDlg.DefaultExt = "csv"
        sfDlg.AddExtension = True
        ' Nothing is written if the dialog is cancelled.
        If sfDlg.ShowDialog(frmMain) = System.Windows.Forms.DialogResult.OK Then
            Dim oFSTream As New StreamWriter(sfDlg.FileName)
            strLine = ""

            'Writing headers
            For x = 0 To CType(lv2.Columns.Count - 1, Integer)
                ' Header names are written unquoted, each followed by a comma.
                strLine += lv2.Columns(x).Text & ","
            Next
            ' The trailing comma is cut off. A list with no columns leaves an empty string here,
            ' and Substring(0, -1) throws.
            strLine = strLine.Substring(0, strLine.Length - 1)
            oFSTream.Write(strLine & vbNewLine)

            'Clearing vars
            strLine = ""

            For Each lvit As ListViewItem In itemList
                For idx As Integer = 0 To CType(lv2.columns.count - 1, Integer)
                    ' Each cell is wrapped in double quotes. Every item needs a subitem for every
                    ' column, or SubItems(idx) throws.
                    strLine += """" & lvit.SubItems(idx).Text & ""","
                Next
                strLine = strLine.Substring(0, strLine.Length - 1)
                ' CR and LF are stripped so each row stays on one line in the file.
                strLine = strLine.Replace(vbCr, String.Empty)
                strLine = strLine.Replace(vbLf, String.Empty)
                strLine = strLine.Replace(vbCrLf, String.Empty)
                oFSTream.Write(strLine & vbNewLine)
                strLine = ""
            Next
            ' Closing flushes the buffered writer. Nothing is flushed if a row throws before this
            ' point.
            oFSTream.Close()
            MsgBox("Exported Items to " & sfDlg.FileName, vbInformation, "Complete")
        End If

    End Sub

    ''' <summary>
    ''' dType 1 lists ready drives formatted NTFS, FAT, FAT32 or exFAT. dType 2 lists every ready
    ''' drive. Drives that are not ready are probed with an external tool and listed only if its
    ''' output parses as a size.
    ''' </summary>
    Public Sub Populate_WBFS_Drives(ByVal dType As Integer)
        Dim drvlist As System.IO.DriveInfo() = System.IO.DriveInfo.GetDrives
        Dim totalSpa As String = Nothing
        Dim argFld As String = Nothing
        'Clear items
        select_drive.lv1.Items.Clear()
        ' Any error shows a message box, and execution then resumes at the statement after the one
        ' that failed. A bad drive therefore does not stop the loop.
        On Error GoTo errhand
        For Each drive As System.IO.DriveInfo In drvlist
            Dim driveForma As String = Nothing
            Dim myFsys As System.IO.DriveInfo = My.Computer.FileSystem.GetDriveInfo(drive.Name)
            If drive.IsReady = True Then
                driveForma = myFsys.DriveFormat
                ' The size in GB is kept as a string, and the comparison below converts it back to
                ' a number.
                totalSpa = (CType((drive.TotalSize / (1024 * 1024 * 1024)), String))
                If totalSpa < 1 Then
                    ' Drives under 1 GB are shown in MB with one decimal, for example 536870912
                    ' bytes gives 0.5 GB and so "512.0 MB".
                    totalSpa = Format(drive.TotalSize / (1024 * 1024), "0.0") & " MB"
                Else
                    ' Larger drives are floored to whole GB, for example 500107862016 bytes is
                    ' about 465.76 GB and shows as "465 GB".
                    totalSpa = Int(Math.Floor(drive.TotalSize / (1024 * 1024 * 1024))) & " GB"
                End If
                If dType = 1 Then
                    If (drive.DriveFormat.ToLower = "ntfs") Or (drive.DriveFormat.ToLower = "fat") Or (drive.DriveFormat.ToLower = "fat32") Or (drive.DriveFormat.ToLower = "exfat") Then
                        select_drive.lv1.Items.Add(New ListViewItem(New String() {drive.Name, drive.VolumeLabel, driveForma, totalSpa}))
                    End If
                ElseIf dType = 2 Then
                    select_drive.lv1.Items.Add(New ListViewItem(New String() {drive.Name, drive.VolumeLabel, driveForma, totalSpa}))
                End If
            Else
                ' The tool is run with the processed drive name followed by " df".
                argFld = Common_Functions.Handle_Backslash(drive.Name, 0) & " df"
                Dim proc As New Process
                proc.StartInfo.FileName = "wbfs_file.exe"
                proc.StartInfo.Arguments = argFld
                proc.StartInfo.UseShellExecute = False
                proc.StartInfo.CreateNoWindow = True
                proc.StartInfo.RedirectStandardOutput = True
                proc.EnableRaisingEvents = True
                proc.Start()
                ' Standard output is read to the end before WaitForExit, so the child cannot block
                ' on a full output pipe while this thread waits.
                Dim proc_out As String = proc.StandardOutput.ReadToEnd()
                proc.WaitForExit()
                proc.Dispose()
                ' Output reporting a not-ready device, output reporting use by another process,
                ' and empty output all leave the drive unlisted.
                If InStr(proc_out.ToLower, "the device is not ready") > 0 Then
                ElseIf proc_out = Nothing Then
                ElseIf InStr(proc_out.ToLower, "used by another process") > 0 Then
                Else
                    ' InStr is 1-based, so + 12 skips the 11-character "wbfs total:" and one
                    ' space. In "wbfs total: 12.5G" followed by a line break and "used:", strtpos
                    ' is 13 and lnpos is 19 - 2 = 17. Mid then gives "12.5", which formats as
                    ' "12.50 GB". The lowercased copy has the same positions as proc_out.
                    Dim strtpos As Integer = InStr(proc_out.ToLower, "wbfs total:") + 12
                    Dim lnpos As Integer = InStr(proc_out.ToLower, "used:") - 2
                    totalSpa = Mid(proc_out, strtpos, lnpos - strtpos)
                    ' Val reads the leading number and stops at the first character that is not
                    ' part of a number.
                    totalSpa = Format(Val(totalSpa), "0.00") & " GB"
                    driveForma = "WBFS"
                    select_drive.lv1.Items.Add(New ListViewItem(New String() {drive.Name, "WBFS Disk", driveForma, totalSpa}))
                End If
            End If
        Next
        Exit Sub
errhand:
        ' Resume Next returns to the statement after the failing one inside the loop.
        MsgBox(Err.Description & vbNewLine & "The program will attempt to continue", vbInformation, "Error")
        Resume Next
    End Sub

    'Copy Files
    Public Function Copy_Files(ByVal Args As String, ByVal delDest As Integer) As Object
        ' Args must be "source;destination", split at the first semicolon. For
        ' "C:\a.iso;D:\b.iso", position is 9, giving "C:\a.iso" and "D:\b.iso". Without a
        ' semicolon, position is 0 and Left(…, -1) throws.
        Dim position As Integer = 0
        Dim lspath As String = Nothing
        Dim convpath As String = Nothing
        ' The local delegate stays reachable for the whole blocking CopyFileEx call, during which
        ' CopyProgress is called back.
        Dim copyProgressDelegate As CopyProgressRoutine = AddressOf CopyProgress
        position = InStr(Args, ";")
        lspath = Left(Args, position - 1)
        convpath = Right(Args, Len(Args) - position)

        'Deleting existing destinations
        If delDest = 1 Then
            ' With copy flags 0, CopyFileEx already overwrites an existing destination. delDest =
            ' 1 just removes the file first.
            If IO.File.Exists(convpath) = True Then
                IO.File.Delete(convpath)
            End If
        End If

        ' Returns nonzero on success and 0 on failure, boxed as Object. The zero cancel pointer
        ' means the copy cannot be cancelled from outside.
        Return CopyFileEx(lspath, convpath, copyProgressDelegate, _
        0, 0, 0)
    End Function

    'Copy process callback
    Private Function CopyProgress(ByVal totalFileSize As Long, _
    ByVal totalBytesTransferred As Long, ByVal streamSize As Long, _
    ByVal streamBytesTransferred As Long, ByVal dwStreamNumber As Integer, _
    ByVal dwCallbackReason As Integer, ByVal hSourceFile As Integer, _
    ByVal hDestinationFile As Integer, ByVal lpData As Integer) As Integer

        ' Worked example: 300 of 1200 bytes gives 25. Both ways out yield 0, which CopyFileEx
        ' reads as PROGRESS_CONTINUE, so the copy always keeps going. An empty file has no percent.
        If totalFileSize = 0 Then Return 0
        ' Convert.ToInt32 rounds halves to even, so 1 of 40 bytes, which is 2.5 percent, shows as
        ' 2.
        frmMain.tspb1.Value = Convert.ToInt32(totalBytesTransferred / totalFileSize * 100)
        ' The same percentage is kept as text on frmMain, where other code can read it.
        frmMain.curPercent = CStr(Convert.ToInt32((totalBytesTransferred / totalFileSize) * 100))
        frmMain.lv2.Items(0).SubItems(2).Text = "Processing - " & frmMain.curPercent & "%"

        ' DoEvents lets the form repaint while CopyFileEx still holds this call.
        Application.DoEvents()
    End Function
End Module
