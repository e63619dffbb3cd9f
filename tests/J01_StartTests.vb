''' <summary>
''' Drives the main form through its first start and a close, running on the UI thread that Ui.Run
''' provides. It deletes settings.ini and the language, images and themes folders, then checks that
''' showing the form recreates them and builds four tabs. It then checks that closing with a row
''' still in lv2 is refused, and that the form is disposed once that list is empty.
''' </summary>
Public Class J01_StartTests

    <Fact>
    Public Sub Start_creates_its_files_and_close_is_refused_while_queue_has_rows()
        Ui.Run(Sub()
                   Wii_Game_Manager.My.MyProject.Forms.frmMain = Nothing
                   For Each f As String In {"settings.ini"}
                       File.Delete(Path.Combine(AppDir, f))
                   Next
                   For Each d As String In {"language", "images", "themes"}
                       If Directory.Exists(Path.Combine(AppDir, d)) Then Directory.Delete(Path.Combine(AppDir, d), True)
                   Next
                   ' The first start without settings.ini waits for an answer, so one is queued
                   ' before Show, as StartMain in the list tests also does.
                   Ui.Answer("OK")
                   Main.Show()
                   Assert.True(File.Exists(Path.Combine(AppDir, "settings.ini")))
                   Assert.True(File.Exists(Path.Combine(AppDir, "language", "English.ini")))
                   Assert.True(Directory.Exists(Path.Combine(AppDir, "images")))
                   Assert.True(File.Exists(Path.Combine(AppDir, "themes", "Default", "themeinfo.txt")))
                   Assert.Equal(4, Main.MyTabControl1.TabCount)

                   Main.Timer1.Stop()
                   Main.lv2.Items.Add(New ListViewItem(New String() {"RXXE01", "Game", "Queued", "Delete File", "x"}))
                   Main.Width = 900
                   Ui.Answer("OK")
                   Main.Close()
                   Assert.False(Main.IsDisposed, "close refused")
                   Assert.Equal("end", Main.TimeToGo)
                   ' settings.ini must hold the width of 900 set just before, even though that
                   ' close was refused.
                   Assert.Contains("900", File.ReadAllText(Path.Combine(AppDir, "settings.ini")))
                   Main.lv2.Items.Clear()
                   Main.TimeToGo = Nothing
                   Dim form As Wii_Game_Manager.frmMain = Main
                   form.Close()
                   Assert.True(WaitFor(Function() form.IsDisposed, 5), "closes once the queue is empty")
               End Sub)
    End Sub

End Class
