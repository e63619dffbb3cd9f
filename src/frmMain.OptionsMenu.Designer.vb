Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents DownloadSelectedMissingDiscCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadSelectedMissingFullCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyGamePartitionOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyAllPartitionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Copy11ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ForceWBFSModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubdirectoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CoverDownloadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiscCoversToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadNormalCustomToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadCustomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadNormalQualityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadHighQualityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TitlesLanguageToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpanishToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DutchToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrenchToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PortugueseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItalianToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GermanToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KoreanToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JapaneseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lv3 As Wii_Game_Manager.MyListView
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmsiso As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FlatCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiscCoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullCoversToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents fbd2 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ShowMissingCoversReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowSelectedMissingCoversReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllMissingCoversToCsvToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedMissingCoversToCsvToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
End Class
