Module Program

    'starts the program with the default instance of frmMain
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.Run(frmMain)
    End Sub

End Module
