''' <summary>
''' Shows cover art for the list view row under the mouse pointer. Populate_Picturebox finds the row
''' with GetItemFromPoint and uses its first column as a .png file name in each configured cover
''' folder. It fills the four Covers_Display boxes when that window is visible, then fills
''' frmMain.PictureBox1 with the cover kind named by myset_cover_display, sized through
''' Set_Picturebox_Dimensions. Every image it replaces is disposed at the end. The two other
''' routines set the Selected flag of all items in a list view.
''' </summary>
Module ListviewRoutines

    ''' <summary>
    ''' lvNum is only handed to GetItemFromPoint along with the cursor's screen position. The empty
    ''' Catch swallows any exception, so a failed load keeps whatever images were assigned up to
    ''' that point.
    ''' </summary>
    Public Sub Populate_Picturebox(ByVal lvNum)
        ' The covers shown before this call, released below once another image replaces them.
        Dim boxes() As PictureBox = {frmMain.PictureBox1, Covers_Display.PictureBox1, Covers_Display.PictureBox2, Covers_Display.PictureBox3, Covers_Display.PictureBox4}
        ' The array index pairs each earlier image with its box, which the Finally loop relies on.
        Dim oldImages() As Image = Array.ConvertAll(boxes, Function(b) b.Image)
        Try
            Dim lvi As ListViewItem
            lvi = GetItemFromPoint(lvNum, Cursor.Position)
            ' With no row under the pointer only the main cover is cleared, and the Covers_Display
            ' boxes keep their images.
            If lvi Is Nothing Then
                'Do nothing and just go on
                frmMain.PictureBox1.Image = Nothing
            Else
                If lvi.SubItems(0).Text = "" Then    'if this is the mouse leaving, then exit
                    ' Finally still runs on this exit, but no box has changed yet, so nothing is
                    ' disposed.
                    Exit Sub
                End If
                'Do Picturebox from Covers Download Window
                If Covers_Display.Visible = True Then
                    ' The folder string is joined straight to the name with no separator added. A
                    ' missing file falls back to an embedded placeholder of the same kind. Box 3
                    ' takes the full cover and box 4 the disc cover.
                    If System.IO.File.Exists(myset_flat_location & lvi.SubItems(0).Text & ".png") Then
                        Covers_Display.PictureBox1.Image = ImageFromFile(myset_flat_location & lvi.SubItems(0).Text & ".png")
                    Else
                        Covers_Display.PictureBox1.Image = EmbeddedImage("Wii_Game_Manager.noimageflat.png")
                    End If
                    If System.IO.File.Exists(myset_3d_location & lvi.SubItems(0).Text & ".png") Then
                        Covers_Display.PictureBox2.Image = ImageFromFile(myset_3d_location & lvi.SubItems(0).Text & ".png")
                    Else
                        Covers_Display.PictureBox2.Image = EmbeddedImage("Wii_Game_Manager.noimage3d.png")
                    End If
                    If System.IO.File.Exists(myset_disc_location & lvi.SubItems(0).Text & ".png") Then
                        Covers_Display.PictureBox4.Image = ImageFromFile(myset_disc_location & lvi.SubItems(0).Text & ".png")
                    Else
                        Covers_Display.PictureBox4.Image = EmbeddedImage("Wii_Game_Manager.noimagedisc.png")
                    End If
                    If System.IO.File.Exists(myset_full_location & lvi.SubItems(0).Text & ".png") Then
                        Covers_Display.PictureBox3.Image = ImageFromFile(myset_full_location & lvi.SubItems(0).Text & ".png")
                    Else
                        Covers_Display.PictureBox3.Image = EmbeddedImage("Wii_Game_Manager.noimagefull.png")
                    End If
                Else
                    ' Emptying the hidden window's boxes lets Finally dispose the covers they
                    ' held.
                    Covers_Display.PictureBox1.Image = Nothing
                    Covers_Display.PictureBox2.Image = Nothing
                    Covers_Display.PictureBox3.Image = Nothing
                    Covers_Display.PictureBox4.Image = Nothing
                End If
                Dim cover_padding As Integer
                ' Each known kind calls Set_Picturebox_Dimensions, which also moves and shows the
                ' box and saves settings on every call that reaches here. An unrecognised value
                ' leaves the old main image in place.
                Select Case myset_cover_display
                    Case "none"
                        ' This skips the padding step, and Finally still runs.
                        Exit Sub
                    Case "flat"
                        If System.IO.File.Exists(myset_flat_location & lvi.SubItems(0).Text & ".png") Then
                            frmMain.PictureBox1.Image = ImageFromFile(myset_flat_location & lvi.SubItems(0).Text & ".png")
                            Set_Picturebox_Dimensions("flat")
                        Else
                            frmMain.PictureBox1.Image = EmbeddedImage("Wii_Game_Manager.noimageflat.png")
                            Set_Picturebox_Dimensions("flat")
                        End If
                    Case "3d"
                        If System.IO.File.Exists(myset_3d_location & lvi.SubItems(0).Text & ".png") Then
                            frmMain.PictureBox1.Image = ImageFromFile(myset_3d_location & lvi.SubItems(0).Text & ".png")
                            Set_Picturebox_Dimensions("3d")
                        Else
                            frmMain.PictureBox1.Image = EmbeddedImage("Wii_Game_Manager.noimage3d.png")
                            Set_Picturebox_Dimensions("3d")
                        End If
                    Case "disc"
                        If System.IO.File.Exists(myset_disc_location & lvi.SubItems(0).Text & ".png") Then
                            frmMain.PictureBox1.Image = ImageFromFile(myset_disc_location & lvi.SubItems(0).Text & ".png")
                            Set_Picturebox_Dimensions("disc")
                        Else
                            frmMain.PictureBox1.Image = EmbeddedImage("Wii_Game_Manager.noimagedisc.png")
                            Set_Picturebox_Dimensions("disc")
                        End If
                    Case "full"
                        If System.IO.File.Exists(myset_full_location & lvi.SubItems(0).Text & ".png") Then
                            frmMain.PictureBox1.Image = ImageFromFile(myset_full_location & lvi.SubItems(0).Text & ".png")
                            Set_Picturebox_Dimensions("full")
                        Else
                            frmMain.PictureBox1.Image = EmbeddedImage("Wii_Game_Manager.noimagefull.png")
                            Set_Picturebox_Dimensions("full")
                        End If
                End Select
                'Set padding of Picturebox1
                cover_padding = frmMain.PictureBox1.Height - frmMain.PictureBox1.Image.Height
                ' Top padding equal to the spare height puts the image at the bottom of the box.
                ' For example, a 225-pixel flat box holding a 200-pixel image gets 25 pixels.
                frmMain.PictureBox1.Padding = New Padding(0, cover_padding, 0, 0)
            End If
        Catch
        Finally
            For i As Integer = 0 To boxes.Length - 1
                ' Reference comparison: an image still shown by its box is not disposed.
                If oldImages(i) IsNot Nothing AndAlso boxes(i).Image IsNot oldImages(i) Then oldImages(i).Dispose()
            Next
        End Try
    End Sub

    Public Sub SelectAllItems(ByVal lv As ListView)
        For Each item As ListViewItem In lv.Items
            item.Selected = True
        Next
    End Sub

    Public Sub DeselectAllItems(ByVal lv As ListView)
        For Each item As ListViewItem In lv.Items
            item.Selected = False
        Next
    End Sub

End Module
