''' <summary>
''' Writes bundled helper files next to the application when they are missing. Each of the four
''' routines builds a target path under the startup folder and returns at once if that file already
''' exists. Otherwise it searches the executing assembly's embedded resources for the first name
''' that contains the file name, copies those bytes to disk, and adds a row to the main form's lv4
''' list. The routines share no state and can be called in any order; each repeats the same steps
''' with a different file name and target.
''' </summary>
Module ExtractResources
    Public Sub Get_Wbfs_App()
        Dim strAppName As String = "wbfs_file.exe"
        ' The target is the path that Handle_Backslash returns for the startup folder with
        ' argument 1, with the file name appended directly after it.
        Dim strAppPath As String = Handle_Backslash(Application.StartupPath, 1) & "wbfs_file.exe"

        ' An existing file is kept whatever its content, and nothing is logged in that case.
        If System.IO.File.Exists(strAppPath) Then
            Return
        End If

        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        For Each name As String In asm.GetManifestResourceNames()

            ' Embedded resource names normally carry a namespace prefix, such as
            ' "Root.wbfs_file.exe", so the match is a case-insensitive substring test rather than
            ' an equality test. The Exit For below makes the first matching name the only one
            ' extracted.
            If name.ToLower.IndexOf(strAppName.ToLower) <> -1 Then
                'ストリームを取得
                Using stream As System.IO.Stream = asm.GetManifestResourceStream(name)

                    If stream IsNot Nothing Then
                        Using br As New System.IO.BinaryReader(stream)
                            ' The whole resource is read into one buffer, and CInt throws an
                            ' OverflowException for streams longer than Integer.MaxValue bytes.
                            Dim bytes As Byte() = br.ReadBytes(CInt(stream.Length))

                            ' FileMode.Create makes a new file, or truncates one if it appeared
                            ' after the existence check.
                            Using fs As New System.IO.FileStream(strAppPath, System.IO.FileMode.Create)
                                Using bw As New System.IO.BinaryWriter(fs)
                                    bw.Write(bytes)
                                End Using
                            End Using
                        End Using
                    End If
                End Using
                Exit For
            End If
        Next name

        ' This row is added whenever the file was absent on entry. Its columns are a fixed id, the
        ' message, the action, the status and the current time as text.
        frmMain.lv4.Items.Add(New ListViewItem(New String() {"000000", "Missing wbfs_file.exe", "Extract", "Success", CStr(Now)}))
    End Sub

    Public Sub Get_format_App()
        Dim strAppName As String = "fat32format.exe"
        Dim strAppPath As String = Handle_Backslash(Application.StartupPath, 1) & "fat32format.exe"

        If System.IO.File.Exists(strAppPath) Then
            Return
        End If

        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        For Each name As String In asm.GetManifestResourceNames()

            ' This uses the same resource search as Get_Wbfs_App, so fat32format.exe must be
            ' embedded under a name that contains it.
            If name.ToLower.IndexOf(strAppName.ToLower) <> -1 Then
                'ストリームを取得
                Using stream As System.IO.Stream = asm.GetManifestResourceStream(name)

                    If stream IsNot Nothing Then
                        Using br As New System.IO.BinaryReader(stream)
                            Dim bytes As Byte() = br.ReadBytes(CInt(stream.Length))

                            Using fs As New System.IO.FileStream(strAppPath, System.IO.FileMode.Create)
                                Using bw As New System.IO.BinaryWriter(fs)
                                    bw.Write(bytes)
                                End Using
                            End Using
                        End Using
                    End If
                End Using
                Exit For
            End If
        Next name

        frmMain.lv4.Items.Add(New ListViewItem(New String() {"000000", "Missing fat32format.exe", "Extract", "Success", CStr(Now)}))
    End Sub

    Public Sub Get_English_Ini()
        Dim strAppName As String = "English.ini"
        ' Unlike the other targets, this file goes into a language subfolder. FileStream does not
        ' create folders, so that folder must already exist or the write throws.
        Dim strAppPath As String = Handle_Backslash(Application.StartupPath, 1) & "language\English.ini"

        If System.IO.File.Exists(strAppPath) Then
            Return
        End If

        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        For Each name As String In asm.GetManifestResourceNames()

            If name.ToLower.IndexOf(strAppName.ToLower) <> -1 Then
                'ストリームを取得
                Using stream As System.IO.Stream = asm.GetManifestResourceStream(name)

                    If stream IsNot Nothing Then
                        Using br As New System.IO.BinaryReader(stream)
                            Dim bytes As Byte() = br.ReadBytes(CInt(stream.Length))

                            Using fs As New System.IO.FileStream(strAppPath, System.IO.FileMode.Create)
                                Using bw As New System.IO.BinaryWriter(fs)
                                    bw.Write(bytes)
                                End Using
                            End Using
                        End Using
                    End If
                End Using
                Exit For
            End If
        Next name

        frmMain.lv4.Items.Add(New ListViewItem(New String() {"000000", "Missing English.ini", "Extract", "Success", CStr(Now)}))
    End Sub


    Public Sub Get_Unzip_App()
        Dim strAppName As String = "unzip.exe"
        Dim strAppPath As String = Handle_Backslash(Application.StartupPath, 1) & "unzip.exe"

        If System.IO.File.Exists(strAppPath) Then
            Return
        End If

        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        For Each name As String In asm.GetManifestResourceNames()

            If name.ToLower.IndexOf(strAppName.ToLower) <> -1 Then
                'ストリームを取得
                Using stream As System.IO.Stream = asm.GetManifestResourceStream(name)

                    If stream IsNot Nothing Then
                        Using br As New System.IO.BinaryReader(stream)
                            Dim bytes As Byte() = br.ReadBytes(CInt(stream.Length))

                            Using fs As New System.IO.FileStream(strAppPath, System.IO.FileMode.Create)
                                Using bw As New System.IO.BinaryWriter(fs)
                                    bw.Write(bytes)
                                End Using
                            End Using
                        End Using
                    End If
                End Using
                Exit For
            End If
        Next name

        frmMain.lv4.Items.Add(New ListViewItem(New String() {"000000", "Missing unzip.exe", "Extract", "Success", CStr(Now)}))
    End Sub
End Module
