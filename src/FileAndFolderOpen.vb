Module FileAndFolderOpen
    Dim fb1 As Object = frmMain.fbd1
    Public Function fbd1_Get_Path()
        ' Preset folder is the last used one if it exists, else the default, else none.
        If IO.Directory.Exists(myset_lastpath) Then
            fb1.SelectedPath = myset_lastpath
        ElseIf IO.Directory.Exists(myset_default_path) Then
            fb1.SelectedPath = myset_default_path
        Else
            fb1.SelectedPath = Nothing
        End If
        fb1.Description = langconst57
        ' On cancel, returns the text "cancel" rather than a path and leaves the saved last path
        ' untouched.
        If fb1.ShowDialog = DialogResult.Cancel Then Return "cancel"
        myset_lastpath = fb1.SelectedPath
        Save_Settings()
        Return fb1.selectedpath
    End Function
End Module
