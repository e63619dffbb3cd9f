' Loads and saves the program's options in a settings.ini file in the startup folder, using
' module-level public fields as the live values that the rest of the program reads. Get_Settings
' first makes sure the file exists by calling Save_Settings with the defaults, then parses it with
' IniFile and copies each recognized key into its field. It finishes by calling Save_Settings
' again, so the file on disk always ends up in the fixed layout Save_Settings writes, stamped with
' the running executable's version.
Option Strict Off
Option Explicit On

#Region "Imports"
Imports System.IO
Imports System
Imports System.Windows.Forms

#End Region

Module Settings
#Region " Settings "

    ''' <summary>
    ''' Reused for the keys of the Version section and then of the Settings section; each element's
    ''' name and value are read late-bound, which Option Strict Off permits.
    ''' </summary>
    Private mySettings As ArrayList
    Private mySettingsFile As IniFile
#End Region
    Public myset_recurse As Boolean = False
    ''' <summary>
    ''' These defaults stay in effect for any key that is absent from the file or fails to convert.
    ''' </summary>
    Public myset_flat_location As String = Handle_Backslash(Application.StartupPath, 1) & "images\"
    Public myset_3d_location As String = Handle_Backslash(Application.StartupPath, 1) & "images\3d\"
    Public myset_disc_location As String = Handle_Backslash(Application.StartupPath, 1) & "images\disc\"
    Public myset_full_location As String = Handle_Backslash(Application.StartupPath, 1) & "images\full\"
    Public myset_theme As String = "Default"
    Public myset_titles_language As String = "EN"
    Public myset_cover_display As String = "none"
    Public myset_disc_download As Integer = 0
    Public myset_full_download As Integer = 0
    Public myset_copy_option As Integer = 0
    Public myset_force_wbfs As Boolean = False
    Public myset_lastpath As String = Handle_Backslash(Application.StartupPath, 1)
    Public myset_default_path As String = Handle_Backslash(Application.StartupPath, 1)
    Public myset_sizex As Integer = 810
    Public myset_sizey As Integer = 600
    Public myset_left As Integer = 0
    Public myset_top As Integer = 0
    Public myset_savesize As Boolean = True
    Public myset_program_language As String = "English"

    Public Sub Get_Settings()
        Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
        Dim vers As String = versionInfo.FileMajorPart & "." & versionInfo.FileMinorPart & "." & versionInfo.FileBuildPart & "." & versionInfo.FilePrivatePart
        If Not File.Exists(Handle_Backslash(Application.StartupPath, 1) & "settings.ini") Then
            MsgBox("Settings File is missing" & vbCrLf & "It will be created for you in the application directory", MsgBoxStyle.Information, "Information")
            ' The window position is captured before the first save so that the new file records
            ' where frmMain is now rather than 0,0; sizex and sizey keep their defaults of 810 and
            ' 600.
            myset_top = frmMain.Top
            myset_left = frmMain.Left

            Save_Settings()
        End If
        frmMain.OpenFileDialog1.FileName = Handle_Backslash(Application.StartupPath, 1) & "settings.ini"
        ' The stream is only checked for Nothing and then closed; IniFile reads the file again by
        ' its name.
        Dim iStream As Stream = frmMain.OpenFileDialog1.OpenFile()

        If (iStream IsNot Nothing) Then
            iStream.Close()
            mySettingsFile = New IniFile(frmMain.OpenFileDialog1.FileName, False)
        End If
        Try
            'VERSION CHECKER
            mySettings = mySettingsFile.GetKeys("Version")
            ' Only the first key of the Version section is compared, and only to show a notice; an
            ' empty section shows none.
            If mySettings.Count > 0 AndAlso Not mySettings(0).value = vers Then
                MsgBox("Settings File is version " & mySettings(0).value & vbCrLf & "It will be converted to version " & vers, MsgBoxStyle.Information, "Information")
            End If

            'SETTINGS
            mySettings = mySettingsFile.GetKeys("Settings")
            ' An empty Settings section skips the loop, and every field keeps its default. If a
            ' key appears twice in the list, the later entry overwrites the earlier one.
            For j As Integer = 0 To mySettings.Count - 1

                Try
                    ' Only the name is lowercased, so "SizeX" matches "sizex" while the value is
                    ' used exactly as written. Names not listed here are ignored, and the final
                    ' save drops them from the file.
                    Select Case mySettings(j).name.ToString.ToLower
                        Case "recurse"
                            ' The text is passed through Common_Functions.isTrue instead of being
                            ' converted implicitly, as with the other flags.
                            myset_recurse = Common_Functions.isTrue(mySettings(j).value)
                        Case "flat_location"
                            myset_flat_location = mySettings(j).value
                        Case "3d_location"
                            myset_3d_location = mySettings(j).value
                        Case "disc_location"
                            myset_disc_location = mySettings(j).value
                        Case "full_location"
                            myset_full_location = mySettings(j).value
                        Case "theme"
                            myset_theme = mySettings(j).value
                        Case "titles_language"
                            myset_titles_language = mySettings(j).value
                        Case "cover_display"
                            myset_cover_display = mySettings(j).value
                        Case "disc_download"
                            ' Option Strict Off turns the text into an Integer here. Non-numeric text
                            ' throws, and only that key keeps its current value.
                            myset_disc_download = mySettings(j).value
                        Case "full_download"
                            myset_full_download = mySettings(j).value
                        Case "copy_option"
                            myset_copy_option = mySettings(j).value
                        Case "force_wbfs"
                            myset_force_wbfs = Common_Functions.isTrue(mySettings(j).value)
                        Case "lastpath"
                            myset_lastpath = mySettings(j).value
                        Case "default_path"
                            myset_default_path = mySettings(j).value
                        Case "sizex"
                            myset_sizex = mySettings(j).value
                        Case "sizey"
                            myset_sizey = mySettings(j).value
                        Case "left"
                            myset_left = mySettings(j).value
                        Case "top"
                            myset_top = mySettings(j).value
                        Case "savesize"
                            myset_savesize = Common_Functions.isTrue(mySettings(j).value)
                        Case "program_language"
                            myset_program_language = mySettings(j).value
                    End Select
                Catch
                End Try
            Next
        Catch
        End Try
        ' This closes the same stream a second time; closing an already closed stream has no
        ' further effect.
        iStream.Close()
        ' Rewriting the file updates the ver line to the current version, which is why the
        ' conversion notice shows only once per version change. It also replaces any unconvertible
        ' value with the field's current value.
        Save_Settings()
    End Sub

    Public Sub Save_Settings()
        Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
        Dim i_file As String = Handle_Backslash(Application.StartupPath, 1) & "settings.ini"
        ' This constructor creates the file or overwrites it, so every section and key not written
        ' below is lost.
        Dim i_writer As New System.IO.StreamWriter(i_file)

        'VERSION CHECK
        i_writer.Write("[Version]" & vbCrLf)
        i_writer.Write("ver=" & versionInfo.FileMajorPart & "." & versionInfo.FileMinorPart & "." & versionInfo.FileBuildPart & "." & versionInfo.FilePrivatePart & vbCrLf & vbCrLf)

        'SETTINGS
        i_writer.Write("[Settings]" & vbCrLf)
        ' Concatenating a Boolean yields "True" or "False", and reading it back passes that text
        ' through isTrue.
        i_writer.Write("recurse=" & myset_recurse & vbCrLf)
        i_writer.Write("flat_location=" & myset_flat_location & vbCrLf)
        i_writer.Write("3d_location=" & myset_3d_location & vbCrLf)
        i_writer.Write("disc_location=" & myset_disc_location & vbCrLf)
        i_writer.Write("full_location=" & myset_full_location & vbCrLf)
        i_writer.Write("theme=" & myset_theme & vbCrLf)
        i_writer.Write("titles_language=" & myset_titles_language & vbCrLf)
        i_writer.Write("cover_display=" & myset_cover_display & vbCrLf)
        ' Integers are written as plain digits, for example "disc_download=0", which the implicit
        ' conversion in Get_Settings reads back.
        i_writer.Write("disc_download=" & myset_disc_download & vbCrLf)
        i_writer.Write("full_download=" & myset_full_download & vbCrLf)
        i_writer.Write("copy_option=" & myset_copy_option & vbCrLf)
        i_writer.Write("force_wbfs=" & myset_force_wbfs & vbCrLf)
        ' Paths are written unquoted and unescaped, so everything after the first "=" is the value
        ' IniFile has to return.
        i_writer.Write("lastpath=" & myset_lastpath & vbCrLf)
        i_writer.Write("default_path=" & myset_default_path & vbCrLf)
        i_writer.Write("sizex=" & myset_sizex & vbCrLf)
        i_writer.Write("sizey=" & myset_sizey & vbCrLf)
        i_writer.Write("left=" & myset_left & vbCrLf)
        i_writer.Write("top=" & myset_top & vbCrLf)
        i_writer.Write("savesize=" & myset_savesize & vbCrLf)
        i_writer.Write("program_language=" & myset_program_language & vbCrLf)
        ' Closing the writer flushes the buffered text to disk; until then the file may be empty
        ' or partly written.
        i_writer.Close()
    End Sub

End Module
