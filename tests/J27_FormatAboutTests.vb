Imports Wii_Game_Manager

Public Class J27_FormatAboutTests

    <Fact>
    Public Sub Format_a_folder_as_WBFS_after_the_drive_is_chosen_and_confirmed()
        Ui.Run(AddressOf Wbfs)
    End Sub

    <Fact>
    Public Sub Format_a_folder_as_FAT32()
        Ui.Run(AddressOf Fat32)
    End Sub

    <Fact>
    Public Sub About_shows_title_and_version_and_Donate_its_message()
        Ui.Run(AddressOf About)
    End Sub

    Private Shared Sub Wbfs()
        Dim drive As String = DialogSteps.Temp()
        DialogSteps.Shown()
        ' Texts(n0) is the drive picker, so n0 + 1 and n0 + 2 are the Yes and OK dialogs.
        Dim n0 As Integer = DialogSteps.Texts.Count
        DialogSteps.OnModal(Pick(drive & "\"), DialogSteps.Press("Yes"), DialogSteps.Press("OK"))
        Main.WBFSToolStripMenuItem.PerformClick()
        ' The WBFS format is expected to leave a wbfs_partition file in the chosen folder.
        Assert.True(File.Exists(Path.Combine(drive, "wbfs_partition")))
        ' Deleted before the text asserts, so a failing message check does not leave the folder
        ' behind.
        Directory.Delete(drive, True)
        Assert.Contains(language.langConst41 & " " & drive & " " & language.langConst42, DialogSteps.Texts(n0 + 1))
        Assert.Contains(language.langConst41 & " " & drive & " " & language.langConst44, DialogSteps.Texts(n0 + 2))
    End Sub

    Private Shared Sub Fat32()
        Dim drive As String = DialogSteps.Temp()
        ' A file put in first, so the empty folder at 518 shows that the format cleared it.
        File.WriteAllText(Path.Combine(drive, "old.txt"), "x")
        DialogSteps.Shown()
        DialogSteps.OnModal(Pick(drive & "\"), DialogSteps.Press("OK"))
        Main.Fat32ToolStripMenuItem.PerformClick()
        Assert.Empty(Directory.GetFileSystemEntries(drive))
        Assert.Contains(language.langConst41 & " " & drive & " " & language.langConst49, DialogSteps.Texts.Last())
    End Sub

    Private Shared Sub About()
        Dim shown As String = Nothing
        DialogSteps.Shown()
        ' Caption and version are read before OK; the second step answers the Donate message box.
        DialogSteps.OnModal(Sub(f)
                         Dim a As AboutBox1 = f
                         shown = a.Text & "|" & a.LabelVersion.Text
                         a.OKButton.PerformClick()
                     End Sub, DialogSteps.Press("OK"))
        Main.HelpToolStripMenuItem.PerformClick()
        Main.DonateToolStripMenuItem.PerformClick()
        ' My.Application.Info reads the entry assembly: in use the program, here the test runner.
        Dim info As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = Wii_Game_Manager.My.MyProject.Application.Info
        ' The caption falls back to the assembly name when Title is empty.
        Assert.Equal("About " & If(info.Title <> "", info.Title, info.AssemblyName) & "|Version " & info.Version.ToString(), shown)
        Assert.StartsWith("How To Donate: If you would like to donate", DialogSteps.Texts.Last())
    End Sub

    ''' <summary>Picks this drive in the drive picker (Linux drives are not listed: a folder stands in).</summary>
    Private Shared Function Pick(ByVal drive As String) As Action(Of Form)
        Return Sub(f)
                   Dim sd As select_drive = f
                   ' Added and selected so OK_Button takes this row as the chosen drive.
                   sd.lv1.Items.Add(New ListViewItem(New String() {drive, "", "WBFS", ""})).Selected = True
                   sd.OK_Button.PerformClick()
               End Sub
    End Function

End Class
