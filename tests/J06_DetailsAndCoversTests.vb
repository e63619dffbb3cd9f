Imports System.Drawing
Imports Wii_Game_Manager
Imports WiiGameManager.Tests.J02_OpenListsTests

Public Class J06_DetailsAndCoversTests

    ''' <summary>
    ''' Each row has nine subitems: the ID first, the title second and the file name ID.iso eighth,
    ''' with fixed values in the others.
    ''' </summary>
    Private Shared Sub AddRow(ByVal lv As ListView, ByVal id As String, ByVal title As String)
        lv.Items.Add(New ListViewItem(New String() {id, title, "0.01 GB", "0.01 GB", ".iso", "NTSC/U", "x", id & ".iso", ""}))
    End Sub

    <Fact>
    Public Sub J06_Double_click_shows_details_from_wiitdb_xml_or_an_error()
        Ui.Run(Sub()
                   StartMain()
                   Dim xml As String = Path.Combine(AppDir, "wiitdb.xml")
                   ' Any existing wiitdb.xml is kept in memory so the Finally block can put it
                   ' back; when there was none, saved stays Nothing and nothing is written back.
                   Dim saved As String = If(IO.File.Exists(xml), IO.File.ReadAllText(xml), Nothing)
                   Try
                       ' The FR locale comes before EN, so the expected English synopsis shows the
                       ' EN locale is picked and not the first one. The synopsis holds an <i>
                       ' element, which is expected to appear as literal markup in rtb1.
                       IO.File.WriteAllText(xml, "<datafile><game name=""x""><id>RDEE01</id><locale lang=""FR""><synopsis>Texte</synopsis></locale>" & _
                           "<locale lang=""EN""><synopsis>An <i>English</i> synopsis</synopsis></locale><genre>party game</genre>" & _
                           "<input players=""4""><control type=""wiimote""/></input></game></datafile>")
                       Main.lv6.Items.Clear()
                       AddRow(Main.lv6, "RNOE01", "Not In Db")
                       AddRow(Main.lv6, "RDEE01", "Detailed")
                       Main.MyTabControl1.SelectedIndex = 1
                       Main.lv6.Items(1).Selected = True
                       Raise(Main.lv6, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
                       ' The double-click is expected to switch to the details tab, index 3.
                       Assert.Equal(3, Main.MyTabControl1.SelectedIndex)
                       Assert.Equal(New String() {"RDEE01 Detailed", "Party Game", "4", "An <i>English</i> synopsis"}, _
                           {Main.Label2.Text, Main.Label7.Text, Main.Label1.Text, Main.rtb1.Text})

                       ' a game missing from the file keeps the details shown
                       Main.MyTabControl1.SelectedIndex = 1
                       Main.lv6.Items(1).Selected = False
                       Main.lv6.Items(0).Selected = True
                       Raise(Main.lv6, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
                       ' Only the heading label changes to the new ID and title; genre and players
                       ' keep the values of the previously shown game.
                       Assert.Equal(New String() {"RNOE01 Not In Db", "Party Game", "4"}, {Main.Label2.Text, Main.Label7.Text, Main.Label1.Text})

                       IO.File.Delete(xml)
                       Main.MyTabControl1.SelectedIndex = 1
                       ' The answer is queued before the double-click, so the message shown for
                       ' the missing file is closed with OK.
                       Ui.Answer("OK")
                       Raise(Main.lv6, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
                       ' The last text shown must contain langConst24, and the tab still changes
                       ' to 3.
                       Assert.Contains(langConst24, Ui.Seen.Last())
                       Assert.Equal(3, Main.MyTabControl1.SelectedIndex)
                   Finally
                       If saved IsNot Nothing Then IO.File.WriteAllText(xml, saved)
                       Main.lv6.Items.Clear()
                       Main.MyTabControl1.SelectedIndex = 0
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub J07_Hover_shows_the_cover_of_the_setting_and_all_covers_window()
        Ui.Run(Sub()
                   StartMain()
                   ' The default instance of the covers window is the one the menu item shows and
                   ' hides.
                   Dim covers As Covers_Display = Wii_Game_Manager.My.MyProject.Forms.Covers_Display
                   ' The cover display setting and both cover folders are saved here and restored
                   ' in the Finally block.
                   Dim saved As String() = {myset_cover_display, myset_flat_location, myset_3d_location}
                   Dim d As String = NewDir(), id As String = "RCVE77"
                   ' Both covers have the same name, ID.png, and differ only by folder.
                   Dim flat As String = Path.Combine(d, id & ".png"), d3 As String = Path.Combine(d, "3d", id & ".png")
                   Try
                       Directory.CreateDirectory(Path.Combine(d, "3d"))
                       ' Each folder setting is given a trailing backslash, since the file name is
                       ' appended to it.
                       myset_flat_location = d & "\"
                       myset_3d_location = d & "\3d\"
                       ' The flat cover is red and the 3D cover lime, so one pixel's colour shows
                       ' which file was loaded.
                       For Each cover In {New With {.file = flat, .colour = Color.Red}, New With {.file = d3, .colour = Color.Lime}}
                           Using b As New Bitmap(20, 30)
                               Graphics.FromImage(b).Clear(cover.colour)
                               b.Save(cover.file, Imaging.ImageFormat.Png)
                           End Using
                       Next
                       Main.lv1.Items.Clear()
                       AddRow(Main.lv1, id, "Covered")
                       Main.MyTabControl1.SelectedIndex = 0
                       Dim hover = Sub()
                                       ' Both the screen cursor and the event's coordinates point
                                       ' just inside the first row, 3 pixels below its top.
                                       Cursor.Position = Main.lv1.PointToScreen(New Point(20, Main.lv1.Items(0).Bounds.Top + 3))
                                       Raise(Main.lv1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 20, 3, 0))
                                   End Sub
                       ' Pixel (1,1) is read as an ARGB integer so it can be compared with
                       ' Color.ToArgb.
                       Dim colour = Function(p As PictureBox) DirectCast(p.Image, Bitmap).GetPixel(1, 1).ToArgb()

                       Main.ShowFlatCoverToolStripMenuItem.PerformClick()
                       hover()
                       Assert.Equal(Color.Red.ToArgb(), colour(Main.PictureBox1))
                       ' The flat image is kept so the next step can check it was released when
                       ' the 3D cover replaced it.
                       Dim replaced As Image = Main.PictureBox1.Image
                       Main.Show3dCoverToolStripMenuItem.PerformClick()
                       hover()
                       Assert.Equal(Color.Lime.ToArgb(), colour(Main.PictureBox1))
                       ' the cover it replaced is released at once
                       Assert.ThrowsAny(Of ArgumentException)(Function() replaced.Width)
                       Main.ShowDiscCoverToolStripMenuItem.PerformClick()
                       hover()
                       ' No disc cover file exists, so the embedded placeholder is expected; it is
                       ' compared by size, not by pixels.
                       Assert.Equal(EmbeddedImage("Wii_Game_Manager.noimagedisc.png").Size, Main.PictureBox1.Image.Size)
                       Raise(Main.lv1, "OnMouseLeave", EventArgs.Empty)
                       ' Leaving the list is expected to clear the picture.
                       Assert.Null(Main.PictureBox1.Image)

                       Main.ShowAllCoversAvailableToolStripMenuItem.PerformClick()
                       Assert.True(covers.Visible)
                       hover()
                       ' On hover, the covers window is expected to show the flat cover in
                       ' PictureBox1 and the 3D cover in PictureBox2, with placeholders for the
                       ' full and disc covers.
                       Assert.Equal(New Integer() {Color.Red.ToArgb(), Color.Lime.ToArgb()}, {colour(covers.PictureBox1), colour(covers.PictureBox2)})
                       Assert.Equal(EmbeddedImage("Wii_Game_Manager.noimagefull.png").Size, covers.PictureBox3.Image.Size)
                       Assert.Equal(EmbeddedImage("Wii_Game_Manager.noimagedisc.png").Size, covers.PictureBox4.Image.Size)
                       ' A second click on the same item is expected to hide the window again.
                       Main.ShowAllCoversAvailableToolStripMenuItem.PerformClick()
                       Assert.False(covers.Visible)
                   Finally
                       ' The item order matches the setting names at index 188 one to one, so the
                       ' saved setting value picks the menu item that restores it.
                       Dim items As ToolStripMenuItem() = {Main.HideCoversToolStripMenuItem, Main.ShowFlatCoverToolStripMenuItem, Main.Show3dCoverToolStripMenuItem, Main.ShowDiscCoverToolStripMenuItem, Main.ShowFullCoverToolStripMenuItem}
                       myset_flat_location = saved(1)
                       myset_3d_location = saved(2)
                       items(Array.IndexOf({"none", "flat", "3d", "disc", "full"}, saved(0))).PerformClick()
                       Main.lv1.Items.Clear()
                       Directory.Delete(d, True)
                   End Try
               End Sub)
    End Sub

End Class
