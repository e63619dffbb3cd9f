''' <summary>
''' Brings frmMain's menus in line with the current settings and places the main cover box.
''' Select_Checked_Menus reads the myset_ globals and clears each group of check marks before
''' ticking the one that matches. It also relabels the cover-folder items, marks the active theme,
''' and walks the menu tree through search to reset text colours. Set_Picturebox_Dimensions sizes
''' the cover box for a cover kind, places it with Set_Picturebox_Location, records the kind in
''' myset_cover_display and saves settings, so both menu choices and cover refreshes persist the
''' kind.
''' </summary>
Module Menu_Options

    ''' <summary>
    ''' The language and cover-display items are all unchecked first, so a value matching no case
    ''' leaves none of that group ticked. The download and copy groups are written only inside their
    ''' cases, so an unknown value there leaves their check marks as they were.
    ''' </summary>
    Public Sub Select_Checked_Menus()
        frmMain.EnglishToolStripMenuItem1.Checked = False
        frmMain.SpanishToolStripMenuItem1.Checked = False
        frmMain.DutchToolStripMenuItem1.Checked = False
        frmMain.FrenchToolStripMenuItem1.Checked = False
        frmMain.ItalianToolStripMenuItem1.Checked = False
        frmMain.GermanToolStripMenuItem1.Checked = False
        frmMain.KoreanToolStripMenuItem1.Checked = False
        frmMain.JapaneseToolStripMenuItem1.Checked = False
        frmMain.PortugueseToolStripMenuItem1.Checked = False
        Select Case myset_titles_language
            Case "EN"
                frmMain.EnglishToolStripMenuItem1.Checked = True
            Case "ES"
                frmMain.SpanishToolStripMenuItem1.Checked = True
            Case "NL"
                frmMain.DutchToolStripMenuItem1.Checked = True
            Case "FR"
                frmMain.FrenchToolStripMenuItem1.Checked = True
            Case "IT"
                frmMain.ItalianToolStripMenuItem1.Checked = True
            Case "DE"
                frmMain.GermanToolStripMenuItem1.Checked = True
            Case "KO"
                frmMain.KoreanToolStripMenuItem1.Checked = True
            Case "JA"
                frmMain.JapaneseToolStripMenuItem1.Checked = True
            Case "PT"
                frmMain.PortugueseToolStripMenuItem1.Checked = True
        End Select
        frmMain.HideCoversToolStripMenuItem.Checked = False
        frmMain.ShowFlatCoverToolStripMenuItem.Checked = False
        frmMain.Show3dCoverToolStripMenuItem.Checked = False
        frmMain.ShowDiscCoverToolStripMenuItem.Checked = False
        frmMain.ShowFullCoverToolStripMenuItem.Checked = False
        Select Case myset_cover_display
            Case "none"
                frmMain.HideCoversToolStripMenuItem.Checked = True
            Case "flat"
                frmMain.ShowFlatCoverToolStripMenuItem.Checked = True
            Case "3d"
                frmMain.Show3dCoverToolStripMenuItem.Checked = True
            Case "disc"
                frmMain.ShowDiscCoverToolStripMenuItem.Checked = True
            Case "full"
                frmMain.ShowFullCoverToolStripMenuItem.Checked = True
        End Select
        ' Each label joins a translated caption to the configured folder, so these labels only
        ' change when this routine runs.
        frmMain.FlatCoversToolStripMenuItem.Text = langCoverConst00 & " - " & myset_flat_location
        frmMain.DCoversToolStripMenuItem.Text = langCoverConst01 & " - " & myset_3d_location
        frmMain.DiscCoversToolStripMenuItem.Text = langCoverConst02 & " - " & myset_disc_location
        frmMain.FullCoversToolStripMenuItem1.Text = langCoverConst03 & " - " & myset_full_location
        frmMain.SubdirectoriesToolStripMenuItem.Checked = myset_recurse
        ' Two exclusive items. For example, myset_disc_download = 1 ticks the custom item and
        ' clears the normal one.
        Select Case myset_disc_download
            Case 0
                frmMain.DownloadNormalCustomToolStripMenuItem1.Checked = True
                frmMain.DownloadCustomToolStripMenuItem.Checked = False
            Case 1
                frmMain.DownloadNormalCustomToolStripMenuItem1.Checked = False
                frmMain.DownloadCustomToolStripMenuItem.Checked = True
        End Select
        Select Case myset_full_download
            Case 0
                frmMain.DownloadNormalQualityToolStripMenuItem.Checked = True
                frmMain.DownloadHighQualityToolStripMenuItem.Checked = False
            Case 1
                frmMain.DownloadNormalQualityToolStripMenuItem.Checked = False
                frmMain.DownloadHighQualityToolStripMenuItem.Checked = True
        End Select
        If myset_force_wbfs = True Then
            frmMain.ForceWBFSModeToolStripMenuItem.Checked = True
        Else
            frmMain.ForceWBFSModeToolStripMenuItem.Checked = False
        End If
        ' Three exclusive items: 0 is the game partition only, 1 is all partitions, 2 is the
        ' Copy11 item.
        Select Case myset_copy_option
            Case 0
                frmMain.CopyGamePartitionOnlyToolStripMenuItem.Checked = True
                frmMain.CopyAllPartitionsToolStripMenuItem.Checked = False
                frmMain.Copy11ToolStripMenuItem.Checked = False
            Case 1
                frmMain.CopyGamePartitionOnlyToolStripMenuItem.Checked = False
                frmMain.CopyAllPartitionsToolStripMenuItem.Checked = True
                frmMain.Copy11ToolStripMenuItem.Checked = False
            Case 2
                frmMain.CopyGamePartitionOnlyToolStripMenuItem.Checked = False
                frmMain.CopyAllPartitionsToolStripMenuItem.Checked = False
                frmMain.Copy11ToolStripMenuItem.Checked = True
        End Select
        frmMain.SaveWindowSizeAndPositionOnExitToolStripMenuItem.Checked = myset_savesize
        
        Dim strPNG As String = ".png"
        Dim strJPG As String = ".jpg"
        Dim strJPEG As String = ".jpeg"
        Dim strGIF As String = ".gif"
        'theme menu
        For Each mnu As ToolStripItem In frmMain.ThemeToolStripMenuItem.DropDownItems
            'remove image from all menus
            If Len(mnu.Text) > 0 Then
                ' Only items with text are cast, so an item with empty text, as a separator has,
                ' is not cast.
                DirectCast(mnu, ToolStripMenuItem).Image = Nothing
            End If
            ' The match ignores case. For a theme named Dark, the files tried are
            ' themes\Dark\Dark_mnu under the application folder with .png, .jpg, .jpeg and .gif,
            ' in that order, and the first that exists becomes the item's icon.
            If mnu.Text.ToLower = myset_theme.ToLower Then
                Dim theme_directory As String = Handle_Backslash(System.Windows.Forms.Application.StartupPath, 1) & "themes" & "\" & myset_theme & "\" & myset_theme & "_mnu"
                If System.IO.File.Exists(theme_directory & strPNG) Then
                    DirectCast(mnu, ToolStripMenuItem).Image = ImageFromFile(theme_directory & strPNG)
                ElseIf System.IO.File.Exists(theme_directory & strJPG) Then
                    DirectCast(mnu, ToolStripMenuItem).Image = ImageFromFile(theme_directory & strJPG)
                ElseIf System.IO.File.Exists(theme_directory & strJPEG) Then
                    DirectCast(mnu, ToolStripMenuItem).Image = ImageFromFile(theme_directory & strJPEG)
                ElseIf System.IO.File.Exists(theme_directory & strGIF) Then
                    DirectCast(mnu, ToolStripMenuItem).Image = ImageFromFile(theme_directory & strGIF)
                Else
                    'Do nothing if seperator
                    If mnu.GetType.ToString = "System.Windows.Forms.ToolStripSeparator" Then
                    Else
                        ' With no icon file the active theme gets a check mark instead, and this
                        ' loop never clears check marks.
                        DirectCast(mnu, ToolStripMenuItem).Checked = True
                    End If
                End If
            End If
        Next
        ' Applies the strip's own ForeColor to each top-level item and, through search, to every
        ' nested one.
        For Each tsItems In frmMain.MenuStrip1.Items
            search(tsItems, frmMain.MenuStrip1.ForeColor)
        Next
    End Sub

    ''' <summary>
    ''' Works depth-first, so children are coloured before their parent. The exact type test means
    ''' separators, other item types and subclasses of ToolStripMenuItem are neither recoloured nor
    ''' searched.
    ''' </summary>
    Private Sub search(ByVal tsi As ToolStripItem, ByVal mnuForecolor As Color)
        If tsi.GetType.Equals(GetType(ToolStripMenuItem)) Then
            For Each ts As ToolStripItem In DirectCast(tsi, ToolStripMenuItem).DropDownItems
                search(ts, mnuForecolor)
            Next
            tsi.ForeColor = mnuForecolor
        End If
    End Sub

    ''' <summary>
    ''' Sizes in pixels are 150 by 225 for flat and 3d, 150 by 150 for disc, and 180 by 145 for
    ''' full. Save_Settings runs for any input, including a kind matching no case, which changes
    ''' nothing else.
    ''' </summary>
    Public Sub Set_Picturebox_Dimensions(ByVal coverType As String)
        'If we are called from here then our options were set from the menu.  Change the settings file to reflect that.
        Select Case coverType
            Case "none"
                frmMain.PictureBox1.Image = Nothing
                myset_cover_display = "none"
                frmMain.PictureBox1.Visible = False   'we could just set the image to nothing; but if so it is impossible a right click will bring up the context menu; it would be a one pixel picturebox!
            Case "flat"
                frmMain.PictureBox1.Width = 150
                frmMain.PictureBox1.Height = 225
                Set_Picturebox_Location("flat")
                myset_cover_display = "flat"
                frmMain.PictureBox1.Visible = True
            Case "3d"
                frmMain.PictureBox1.Width = 150
                frmMain.PictureBox1.Height = 225
                Set_Picturebox_Location("3d")
                myset_cover_display = "3d"
                frmMain.PictureBox1.Visible = True
            Case "disc"
                frmMain.PictureBox1.Width = 150
                frmMain.PictureBox1.Height = 150
                Set_Picturebox_Location("disc")
                myset_cover_display = "disc"
                frmMain.PictureBox1.Visible = True
            Case "full"
                frmMain.PictureBox1.Width = 180
                frmMain.PictureBox1.Height = 145
                Set_Picturebox_Location("full")
                myset_cover_display = "full"
                frmMain.PictureBox1.Visible = True
        End Select
        Save_Settings()
    End Sub

    ''' <summary>
    ''' Offsets count from the form's outer Width and Height, which keeps the box near the
    ''' bottom-right corner. On an 800 by 600 form, flat gives Left 605 and Top 300, putting its
    ''' bottom at 525. Disc gives Top 375 and the same bottom, and full gives Left 590, Top 375 and
    ''' a bottom at 520. An unknown kind leaves the position unchanged.
    ''' </summary>
    Public Sub Set_Picturebox_Location(ByVal coverType As String)
        Select Case coverType
            Case "flat"
                frmMain.PictureBox1.Left = frmMain.Width - 195
                frmMain.PictureBox1.Top = frmMain.Height - 300
            Case "3d"
                frmMain.PictureBox1.Left = frmMain.Width - 195
                frmMain.PictureBox1.Top = frmMain.Height - 299
            Case "disc"
                frmMain.PictureBox1.Left = frmMain.Width - 195
                frmMain.PictureBox1.Top = frmMain.Height - 225
            Case "full"
                frmMain.PictureBox1.Left = frmMain.Width - 210
                frmMain.PictureBox1.Top = frmMain.Height - 225
        End Select
    End Sub

End Module
