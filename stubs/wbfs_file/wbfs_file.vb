' Stands in for wbfs_file.exe, the outside WBFS tool. It does the same work on .iso and .wbfs image
' files; a folder marked by "init -f" stands in for a WBFS partition, given by path in place of a drive.
' A .wbfs file here is a 2 MB header ("WBFS", the disc header at &H200) followed by the whole disc.
Imports System.IO

Module wbfs_file
    Const HeadSize As Integer = &H200000
    Const Marker As String = "wbfs_partition"
    Dim SplitAt As Long = 4L * 1024 * 1024 * 1024 - 32768

    Function Main(ByVal cmdArgs() As String) As Integer
        Dim a As New List(Of String)
        ' Options come as "-x"; of them only the split size changes the work here.
        For Each s As String In cmdArgs
            If s = "-0" Then
                SplitAt = Long.MaxValue
            ElseIf s = "-2" Then
                SplitAt = 2L * 1024 * 1024 * 1024 - 32768
            ElseIf Not (s.Length = 2 And s.StartsWith("-")) Then
                a.Add(s.Replace("\", "/"))
            End If
        Next
        If a.Count < 2 Then
            Console.WriteLine("wbfs_file.exe 2.9 by toolmaker (stand-in)")
            Console.WriteLine("usage: wbfs_file.exe [-0|-2|-4] [-b] [-g|-a|-1] [-f] <file or drive> <command> [args]")
            Return 0
        End If
        Try
            Select Case a(1)
                Case "iso_info"
                    Return Iso_Info(a(0))
                Case "convert"
                    If a(0).ToLower.EndsWith(".iso") Then Return To_Wbfs(a(0), a(2), SplitAt, True)
                    Copy(Parts(a(0)), HeadSize, New Byte() {}, a(2), Long.MaxValue)
                Case "extract_wbfs_all"
                    Write_Game(New Byte() {}, Parts(a(0)), a(2), SplitAt, True)
                Case "init"
                    Directory.CreateDirectory(a(0))
                    For Each game As String In Directory.GetFiles(a(0), "*.wbfs")
                        File.Delete(game)
                    Next
                    File.WriteAllText(Path.Combine(a(0), Marker), "WBFS")
                Case Else
                    Return Partition(a(0), a)
            End Select
        Catch ex As Exception
            Console.WriteLine("error: " & ex.Message)
            Return 1
        End Try
        Return 0
    End Function

    ' The commands on a partition: one <ID>.wbfs file per game in the folder.
    Function Partition(ByVal drive As String, ByVal a As List(Of String)) As Integer
        If Not File.Exists(Path.Combine(drive, Marker)) Then
            Console.WriteLine("bad magic")
            Return 1
        End If
        Dim game As String = Nothing, id As String = Nothing, title As String = Nothing
        If a.Count > 2 Then game = Path.Combine(drive, a(2) & ".wbfs")
        Select Case a(1)
            Case "df"
                Totals(drive)
            Case "ls"
                Dim games() As String = Directory.GetFiles(drive, "*.wbfs")
                For Each g As String In games
                    Read_Info(g, &H200, id, title)
                    Console.WriteLine(id & " : " & title.PadRight(41).Substring(0, 41) & GB(New FileInfo(g).Length).PadLeft(7))
                Next
                If games.Length = 0 Then Console.WriteLine("wbfs empty")
                Totals(drive)
            Case "add_iso"
                Return To_Wbfs(a(2), drive, Long.MaxValue, False)
            Case "add_wbfs"
                Write_Game(New Byte() {}, Parts(a(2)), drive, Long.MaxValue, False)
            Case "rm"
                If Not File.Exists(game) Then Throw New FileNotFoundException(a(2) & " is not on " & drive)
                File.Delete(game)
            Case "extract_iso"
                Copy(Parts(game), HeadSize, New Byte() {}, a(3), Long.MaxValue)
            Case "extract_wbfs"
                Write_Game(New Byte() {}, Parts(game), a(3), SplitAt, True)
            Case "wbfs_copy"
                Return Partition(a(3), New List(Of String) From {a(3), "add_wbfs", game})
            Case Else
                Console.WriteLine("unknown command " & a(1))
                Return 1
        End Select
        Return 0
    End Function

    Function Iso_Info(ByVal iso As String) As Integer
        If Not Is_Wii(iso) Then Return 1
        Dim id As String = Nothing, title As String = Nothing
        Dim used As Long, buf(32767) As Byte, n As Integer
        Read_Info(iso, 0, id, title)
        ' The scrubbed size counts the 32 KB blocks that hold anything but zeros.
        Using fs As FileStream = File.OpenRead(iso)
            n = fs.Read(buf, 0, buf.Length)
            Do While n > 0
                If Array.FindIndex(buf, 0, n, Function(b) b <> 0) >= 0 Then used += 1
                n = fs.Read(buf, 0, buf.Length)
            Loop
        End Using
        Console.WriteLine("id: " & id)
        Console.WriteLine("title: " & title)
        Console.WriteLine("size: " & New FileInfo(iso).Length)
        Console.WriteLine("scrub size: " & used * 32768)
        Console.WriteLine("scrub sect: " & used)
        Return 0
    End Function

    Function To_Wbfs(ByVal iso As String, ByVal dir As String, ByVal splitSize As Long, ByVal txt As Boolean) As Integer
        If Not Is_Wii(iso) Then Return 1
        Dim head(HeadSize - 1) As Byte
        Text.Encoding.ASCII.GetBytes("WBFS").CopyTo(head, 0)
        Using fs As FileStream = File.OpenRead(iso)
            fs.Read(head, &H200, &H100)
        End Using
        Write_Game(head, New List(Of String) From {iso}, dir, splitSize, txt)
        Return 0
    End Function

    ' Writes the game as <dir>/<ID>.wbfs (.wbf1, .wbf2 … past splitSize) and, when txt, <ID>_<Title>.txt.
    Sub Write_Game(ByVal head() As Byte, ByVal files As List(Of String), ByVal dir As String, ByVal splitSize As Long, ByVal txt As Boolean)
        Dim id As String = Nothing, title As String = Nothing
        Read_Info(files(0), If(head.Length > 0, 0, &H200), id, title)
        Copy(files, 0, head, Path.Combine(dir, id & ".wbfs"), splitSize)
        If txt Then
            Dim name As String = title
            For Each c As Char In "\/:*?""<>|"
                name = name.Replace(c, "_"c)
            Next
            File.WriteAllText(Path.Combine(dir, id & "_" & name & ".txt"), title & vbNewLine)
        End If
    End Sub

    ' Copies head, then the files one after another (the first from byte skip), into dest, going on
    ' into its .wbf1, .wbf2 … parts every splitSize bytes, and prints the progress lines.
    Sub Copy(ByVal files As List(Of String), ByVal skip As Long, ByVal head() As Byte, ByVal dest As String, ByVal splitSize As Long)
        Dim ins As New List(Of Stream) From {New MemoryStream(head)}
        Dim total As Long = head.Length - skip
        For Each f As String In files
            ins.Add(File.OpenRead(f))
            total += ins(ins.Count - 1).Length
        Next
        ins(1).Position = skip
        Dim buf(65535) As Byte, n As Integer, done As Long, inPart As Long, part As Integer, shown As Long = -1
        Dim outs As FileStream = Nothing, clock As Stopwatch = Stopwatch.StartNew()
        For Each s As Stream In ins
            n = s.Read(buf, 0, CInt(Math.Min(buf.Length, splitSize - inPart)))
            Do While n > 0
                If outs Is Nothing Then outs = File.Create(If(part = 0, dest, dest.Remove(dest.Length - 1) & part))
                outs.Write(buf, 0, n)
                done += n
                inPart += n
                If inPart = splitSize Then
                    outs.Close()
                    outs = Nothing
                    part += 1
                    inPart = 0
                End If
                If done * 100 \ total > shown And done < total Then
                    shown = done * 100 \ total
                    Console.WriteLine("{0,2}% copied  ETA: {1:mm\:ss}", shown, TimeSpan.FromTicks(clock.Elapsed.Ticks * (total - done) \ done))
                End If
                n = s.Read(buf, 0, CInt(Math.Min(buf.Length, splitSize - inPart)))
            Loop
            s.Close()
        Next
        If outs IsNot Nothing Then outs.Close()
    End Sub

    ' The parts of a split .wbfs file: X.wbfs, X.wbf1, X.wbf2 …
    Function Parts(ByVal wbfs As String) As List(Of String)
        Dim names As New List(Of String) From {wbfs}
        Do While File.Exists(wbfs.Remove(wbfs.Length - 1) & names.Count)
            names.Add(wbfs.Remove(wbfs.Length - 1) & names.Count)
        Loop
        Return names
    End Function

    ' ID (6 characters) and title (up to 64, ended by a zero) of the disc header at offset.
    Sub Read_Info(ByVal file As String, ByVal offset As Integer, ByRef id As String, ByRef title As String)
        Dim b(&H5F) As Byte
        Using fs As FileStream = IO.File.OpenRead(file)
            fs.Position = offset
            fs.Read(b, 0, b.Length)
        End Using
        id = Text.Encoding.ASCII.GetString(b, 0, 6).TrimEnd(Chr(0))
        title = Text.Encoding.ASCII.GetString(b, &H20, &H40).Split(Chr(0))(0)
    End Sub

    Function Is_Wii(ByVal iso As String) As Boolean
        Dim b(3) As Byte
        Using fs As FileStream = File.OpenRead(iso)
            fs.Position = &H4FFFC
            fs.Read(b, 0, 4)
        End Using
        If BitConverter.ToString(b) = "C3-F8-1A-8E" Then Return True
        Console.WriteLine("error: " & iso & " is not a Wii disc image")
        Return False
    End Function

    ' The "wbfs total: …G used: …G free: …G" line; free is the free space of the folder's file system.
    Sub Totals(ByVal drive As String)
        Dim used As Long, free As Long, mount As String = ""
        For Each game As String In Directory.GetFiles(drive, "*.wbfs")
            used += New FileInfo(game).Length
        Next
        For Each d As DriveInfo In DriveInfo.GetDrives()
            If Path.GetFullPath(drive).StartsWith(d.Name) And d.Name.Length > mount.Length Then
                mount = d.Name
                free = d.AvailableFreeSpace
            End If
        Next
        Console.WriteLine("wbfs total: " & GB(used + free) & " used: " & GB(used) & " free: " & GB(free))
    End Sub

    Function GB(ByVal bytes As Long) As String
        Return (bytes / 1073741824).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "G"
    End Function
End Module
