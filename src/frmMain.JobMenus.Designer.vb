Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddFilesToWBFSPartitionToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents fbd3 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ColumnHeader32 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CopyToCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToCreateSubdirectoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreatewbfsFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoSplitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Gb32kSplitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Gb32kSplitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreatewbfsFilesWithSubdirectoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoSplitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Gb32kSplitToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Gb32kSplitToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoSubdirectoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WithSubdirectoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractToisoFilesWithSubdirectoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractTowbfsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractTowbfsFilesWithSubdirectoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GameidisoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GameidgametitleisoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoSplitToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Gb32kSplitToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Gb32kSplitToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoSplitToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Gb32kSplitToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Gb32kSplitToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToWithSubdirectoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToCreateSubdirectoriesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GameidisoToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GameidgametitleisoToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateisoFilesWithSubdirectoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GameidisoToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GameidgametitleisoToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResplitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoSplitToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Gb32kSplitToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Gb32kSplitToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvTmp As Wii_Game_Manager.MyListView
    Friend WithEvents ColumnHeader33 As System.Windows.Forms.ColumnHeader
End Class
