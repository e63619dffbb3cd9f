Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ss1 As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuStrip1 As Wii_Game_Manager.CustomizableMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WbfsIsoFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBFSPartitionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HideCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowFlatCoverToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Show3dCoverToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowDiscCoverToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowFullCoverToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadAllMissingCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadAllMissingFlatCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadAllMissing3dCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadAllMissingDiscCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadAllMissingFullCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TitlesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EdToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadUpdatedTitlestxtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToCsvToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedToCsvToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PreferencesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lv2 As MyListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ThemeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents fbd1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DownloadSelectedMissingCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadSelectedMissingFlatCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadSelectedMissing3dCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
