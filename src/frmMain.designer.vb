Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ss1 = New System.Windows.Forms.StatusStrip
        Me.MenuStrip1 = New Wii_Game_Manager.CustomizableMenuStrip
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WbfsIsoFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WBFSPartitionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HideCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowFlatCoverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Show3dCoverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowDiscCoverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowFullCoverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadAllMissingCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadAllMissingFlatCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadAllMissing3dCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadAllMissingDiscCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadAllMissingFullCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TitlesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadUpdatedTitlestxtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllToCsvToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectedToCsvToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.PreferencesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lv2 = New Wii_Game_Manager.MyListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ThemeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.fbd1 = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.DownloadSelectedMissingCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadSelectedMissingFlatCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadSelectedMissing3dCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WBFSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Fat32ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenwbfsFilesListBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenisoFilesListBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenWBFSPartitionListBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TransferToAnotherWBFSPartitionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DonateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowAllCoversAvailableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel12 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel14 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel16 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.DownloadSelectedMissingDiscCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadSelectedMissingFullCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyGamePartitionOnlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyAllPartitionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Copy11ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.ForceWBFSModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SubdirectoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.CoverDownloadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DiscCoversToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadNormalCustomToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadCustomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FullCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadNormalQualityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadHighQualityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TitlesLanguageToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SpanishToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DutchToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.FrenchToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.PortugueseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ItalianToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.GermanToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.KoreanToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.JapaneseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.lv3 = New Wii_Game_Manager.MyListView
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.cmsiso = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FlatCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DiscCoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FullCoversToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.fbd2 = New System.Windows.Forms.FolderBrowserDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ShowMissingCoversReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ShowSelectedMissingCoversReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllMissingCoversToCsvToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectedMissingCoversToCsvToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.lv1 = New Wii_Game_Manager.MyListView
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.lv4 = New Wii_Game_Manager.MyListView
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader22 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.MyTabControl1 = New Wii_Game_Manager.MyTabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.lv5 = New Wii_Game_Manager.MyListView
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader24 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader25 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader23 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader26 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader27 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader28 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader29 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader30 = New System.Windows.Forms.ColumnHeader
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.LogFileToCSVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ColumnHeader31 = New System.Windows.Forms.ColumnHeader
        Me.IsoFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.cmswbfs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CreateisoFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.CopyToToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveToToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.cmswbfsdrive = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExtractToisoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.AddFilesToWBFSPartitionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.AddFilesToWBFSPartitionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.fbd3 = New System.Windows.Forms.FolderBrowserDialog
        Me.ColumnHeader32 = New System.Windows.Forms.ColumnHeader
        Me.CopyToCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveToCreateSubdirectoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CreatewbfsFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NoSplitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Gb32kSplitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Gb32kSplitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CreatewbfsFilesWithSubdirectoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NoSplitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Gb32kSplitToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.Gb32kSplitToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.NoSubdirectoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WithSubdirectoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExtractToisoFilesWithSubdirectoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExtractTowbfsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExtractTowbfsFilesWithSubdirectoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GameidisoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GameidgametitleisoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NoSplitToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.Gb32kSplitToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.Gb32kSplitToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.NoSplitToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.Gb32kSplitToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.Gb32kSplitToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToWithSubdirectoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveToCreateSubdirectoriesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.GameidisoToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.GameidgametitleisoToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateisoFilesWithSubdirectoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GameidisoToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.GameidgametitleisoToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ResplitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NoSplitToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.Gb32kSplitToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.Gb32kSplitToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.lvTmp = New Wii_Game_Manager.MyListView
        Me.ColumnHeader33 = New System.Windows.Forms.ColumnHeader
        Me.SelectAllTitlesNotInFolderXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.fbdTmp = New System.Windows.Forms.FolderBrowserDialog
        Me.SelectAllTitlesNotInFolderXToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectAllisoTitlesNotInFolderXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllTitlesNotInFolderXToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveWindowSizeAndPositionOnExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetDefaultOpenPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspb1 = New System.Windows.Forms.ToolStripProgressBar
        Me.DownloadUpdatedWiitdbxmlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsProc = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CancelThisProcessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CancelAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rtb1 = New System.Windows.Forms.RichTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.EnglishToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mainMenu = New Wii_Game_Manager.AppearanceControl
        Me.ThemeCreatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.ProgramLanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintCurrentListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintSelectedItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintCurrentListWithSeperatorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintSelectedItemsWithSeperatorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ColumnHeader34 = New System.Windows.Forms.ColumnHeader
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel10 = New System.Windows.Forms.ToolStripStatusLabel
        Me.lv6 = New Wii_Game_Manager.MyListView
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip
        Me.SelectAllTitlesNotInListBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllTitlesNotInListBToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllTitlesNotInListAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllTitlesNotInListBToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllTitlesNotInListAToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllTitlesNotInListBToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripStatusLabel13 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel15 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel17 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ColumnHeader35 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader36 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader37 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader38 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader39 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader40 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader41 = New System.Windows.Forms.ColumnHeader
        Me.MenuStrip1.SuspendLayout()
        Me.cmswbfs.SuspendLayout()
        Me.cmsiso.SuspendLayout()
        Me.cmswbfsdrive.SuspendLayout()
        Me.cmsProc.SuspendLayout()
        Me.ss1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.MyTabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Appearance = Me.mainMenu
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.CoversToolStripMenuItem, Me.TitlesToolStripMenuItem, Me.ExportToolStripMenuItem, Me.PrintToolStripMenuItem, Me.FormatToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem, Me.DonateToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(794, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'mainMenu
        '
        Me.mainMenu.Preset = AppearanceControl.enumPresetStyles.Custom
        Me.mainMenu.Renderer.RoundedEdges = True
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WbfsIsoFilesToolStripMenuItem, Me.IsoFilesToolStripMenuItem, Me.WBFSPartitionToolStripMenuItem, Me.ToolStripSeparator17, Me.OpenwbfsFilesListBToolStripMenuItem, Me.OpenisoFilesListBToolStripMenuItem, Me.OpenWBFSPartitionListBToolStripMenuItem})
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'WbfsIsoFilesToolStripMenuItem
        '
        Me.WbfsIsoFilesToolStripMenuItem.Name = "WbfsIsoFilesToolStripMenuItem"
        Me.WbfsIsoFilesToolStripMenuItem.Text = ".wbfs Files"
        '
        'IsoFilesToolStripMenuItem
        '
        Me.IsoFilesToolStripMenuItem.Name = "IsoFilesToolStripMenuItem"
        Me.IsoFilesToolStripMenuItem.Text = ".iso Files"
        '
        'WBFSPartitionToolStripMenuItem
        '
        Me.WBFSPartitionToolStripMenuItem.Name = "WBFSPartitionToolStripMenuItem"
        Me.WBFSPartitionToolStripMenuItem.Text = "WBFS Partition"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        '
        'OpenwbfsFilesListBToolStripMenuItem
        '
        Me.OpenwbfsFilesListBToolStripMenuItem.Name = "OpenwbfsFilesListBToolStripMenuItem"
        Me.OpenwbfsFilesListBToolStripMenuItem.Text = ".wbfs Files (List B)"
        '
        'OpenisoFilesListBToolStripMenuItem
        '
        Me.OpenisoFilesListBToolStripMenuItem.Name = "OpenisoFilesListBToolStripMenuItem"
        Me.OpenisoFilesListBToolStripMenuItem.Text = ".iso Files (List B)"
        '
        'OpenWBFSPartitionListBToolStripMenuItem
        '
        Me.OpenWBFSPartitionListBToolStripMenuItem.Name = "OpenWBFSPartitionListBToolStripMenuItem"
        Me.OpenWBFSPartitionListBToolStripMenuItem.Text = "WBFS Partition (List B)"
        '
        'CoversToolStripMenuItem
        '
        Me.CoversToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HideCoversToolStripMenuItem, Me.ShowFlatCoverToolStripMenuItem, Me.Show3dCoverToolStripMenuItem, Me.ShowDiscCoverToolStripMenuItem, Me.ShowFullCoverToolStripMenuItem, Me.ShowAllCoversAvailableToolStripMenuItem, Me.ToolStripSeparator2, Me.DownloadAllMissingCoversToolStripMenuItem, Me.DownloadAllMissingFlatCoversToolStripMenuItem, Me.DownloadAllMissing3dCoversToolStripMenuItem, Me.DownloadAllMissingDiscCoversToolStripMenuItem, Me.DownloadAllMissingFullCoversToolStripMenuItem, Me.ToolStripSeparator10, Me.DownloadSelectedMissingCoversToolStripMenuItem, Me.DownloadSelectedMissingFlatCoversToolStripMenuItem, Me.DownloadSelectedMissing3dCoversToolStripMenuItem, Me.DownloadSelectedMissingDiscCoversToolStripMenuItem, Me.DownloadSelectedMissingFullCoversToolStripMenuItem, Me.ToolStripSeparator1, Me.ShowMissingCoversReportToolStripMenuItem, Me.ShowSelectedMissingCoversReportToolStripMenuItem})
        Me.CoversToolStripMenuItem.Name = "CoversToolStripMenuItem"
        Me.CoversToolStripMenuItem.Text = "Covers"
        '
        'HideCoversToolStripMenuItem
        '
        Me.HideCoversToolStripMenuItem.Name = "HideCoversToolStripMenuItem"
        Me.HideCoversToolStripMenuItem.Tag = "none"
        Me.HideCoversToolStripMenuItem.Text = "Hide Covers"
        '
        'ShowFlatCoverToolStripMenuItem
        '
        Me.ShowFlatCoverToolStripMenuItem.Name = "ShowFlatCoverToolStripMenuItem"
        Me.ShowFlatCoverToolStripMenuItem.Tag = "flat"
        Me.ShowFlatCoverToolStripMenuItem.Text = "Show Flat Cover"
        '
        'Show3dCoverToolStripMenuItem
        '
        Me.Show3dCoverToolStripMenuItem.Name = "Show3dCoverToolStripMenuItem"
        Me.Show3dCoverToolStripMenuItem.Tag = "3d"
        Me.Show3dCoverToolStripMenuItem.Text = "Show 3D Cover"
        '
        'ShowDiscCoverToolStripMenuItem
        '
        Me.ShowDiscCoverToolStripMenuItem.Name = "ShowDiscCoverToolStripMenuItem"
        Me.ShowDiscCoverToolStripMenuItem.Tag = "disc"
        Me.ShowDiscCoverToolStripMenuItem.Text = "Show Disc Cover"
        '
        'ShowFullCoverToolStripMenuItem
        '
        Me.ShowFullCoverToolStripMenuItem.Name = "ShowFullCoverToolStripMenuItem"
        Me.ShowFullCoverToolStripMenuItem.Tag = "full"
        Me.ShowFullCoverToolStripMenuItem.Text = "Show Full Cover"
        '
        'ShowAllCoversAvailableToolStripMenuItem
        '
        Me.ShowAllCoversAvailableToolStripMenuItem.Name = "ShowAllCoversAvailableToolStripMenuItem"
        Me.ShowAllCoversAvailableToolStripMenuItem.Text = "Show All Covers Available"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'DownloadAllMissingCoversToolStripMenuItem
        '
        Me.DownloadAllMissingCoversToolStripMenuItem.Name = "DownloadAllMissingCoversToolStripMenuItem"
        Me.DownloadAllMissingCoversToolStripMenuItem.Text = "Download All Missing Covers"
        '
        'DownloadAllMissingFlatCoversToolStripMenuItem
        '
        Me.DownloadAllMissingFlatCoversToolStripMenuItem.Name = "DownloadAllMissingFlatCoversToolStripMenuItem"
        Me.DownloadAllMissingFlatCoversToolStripMenuItem.Text = "Download All Missing Flat Covers"
        '
        'DownloadAllMissing3dCoversToolStripMenuItem
        '
        Me.DownloadAllMissing3dCoversToolStripMenuItem.Name = "DownloadAllMissing3dCoversToolStripMenuItem"
        Me.DownloadAllMissing3dCoversToolStripMenuItem.Text = "Download All Missing 3D Covers"
        '
        'DownloadAllMissingDiscCoversToolStripMenuItem
        '
        Me.DownloadAllMissingDiscCoversToolStripMenuItem.Name = "DownloadAllMissingDiscCoversToolStripMenuItem"
        Me.DownloadAllMissingDiscCoversToolStripMenuItem.Text = "Download All Missing Disc Covers"
        '
        'DownloadAllMissingFullCoversToolStripMenuItem
        '
        Me.DownloadAllMissingFullCoversToolStripMenuItem.Name = "DownloadAllMissingFullCoversToolStripMenuItem"
        Me.DownloadAllMissingFullCoversToolStripMenuItem.Text = "Download All Missing Full Covers"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        '
        'DownloadSelectedMissingCoversToolStripMenuItem
        '
        Me.DownloadSelectedMissingCoversToolStripMenuItem.Name = "DownloadSelectedMissingCoversToolStripMenuItem"
        Me.DownloadSelectedMissingCoversToolStripMenuItem.Text = "Download Selected Missing Covers"
        '
        'DownloadSelectedMissingFlatCoversToolStripMenuItem
        '
        Me.DownloadSelectedMissingFlatCoversToolStripMenuItem.Name = "DownloadSelectedMissingFlatCoversToolStripMenuItem"
        Me.DownloadSelectedMissingFlatCoversToolStripMenuItem.Text = "Download Selected Missing Flat Covers"
        '
        'DownloadSelectedMissing3dCoversToolStripMenuItem
        '
        Me.DownloadSelectedMissing3dCoversToolStripMenuItem.Name = "DownloadSelectedMissing3dCoversToolStripMenuItem"
        Me.DownloadSelectedMissing3dCoversToolStripMenuItem.Text = "Download Selected Missing 3D Covers"
        '
        'DownloadSelectedMissingDiscCoversToolStripMenuItem
        '
        Me.DownloadSelectedMissingDiscCoversToolStripMenuItem.Name = "DownloadSelectedMissingDiscCoversToolStripMenuItem"
        Me.DownloadSelectedMissingDiscCoversToolStripMenuItem.Text = "Download Selected Missing Disc Covers"
        '
        'DownloadSelectedMissingFullCoversToolStripMenuItem
        '
        Me.DownloadSelectedMissingFullCoversToolStripMenuItem.Name = "DownloadSelectedMissingFullCoversToolStripMenuItem"
        Me.DownloadSelectedMissingFullCoversToolStripMenuItem.Text = "Download Selected Missing Full Covers"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ShowMissingCoversReportToolStripMenuItem
        '
        Me.ShowMissingCoversReportToolStripMenuItem.Name = "ShowMissingCoversReportToolStripMenuItem"
        Me.ShowMissingCoversReportToolStripMenuItem.Text = "Show Missing Covers Report"
        '
        'ShowSelectedMissingCoversReportToolStripMenuItem
        '
        Me.ShowSelectedMissingCoversReportToolStripMenuItem.Name = "ShowSelectedMissingCoversReportToolStripMenuItem"
        Me.ShowSelectedMissingCoversReportToolStripMenuItem.Text = "Show Selected Missing Covers Report"
        '
        'TitlesToolStripMenuItem
        '
        Me.TitlesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EdToolStripMenuItem, Me.DownloadUpdatedTitlestxtToolStripMenuItem, Me.DownloadUpdatedWiitdbxmlToolStripMenuItem})
        Me.TitlesToolStripMenuItem.Name = "TitlesToolStripMenuItem"
        Me.TitlesToolStripMenuItem.Text = "Titles"
        '
        'EdToolStripMenuItem
        '
        Me.EdToolStripMenuItem.Name = "EdToolStripMenuItem"
        Me.EdToolStripMenuItem.Text = "Edit Custom Titles"
        '
        'DownloadUpdatedTitlestxtToolStripMenuItem
        '
        Me.DownloadUpdatedTitlestxtToolStripMenuItem.Name = "DownloadUpdatedTitlestxtToolStripMenuItem"
        Me.DownloadUpdatedTitlestxtToolStripMenuItem.Text = "Download Updated titles.txt"
        '
        'DownloadUpdatedWiitdbxmlToolStripMenuItem
        '
        Me.DownloadUpdatedWiitdbxmlToolStripMenuItem.Name = "DownloadUpdatedWiitdbxmlToolStripMenuItem"
        Me.DownloadUpdatedWiitdbxmlToolStripMenuItem.Text = "Download Updated wiitdb.xml"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllToCsvToolStripMenuItem, Me.SelectedToCsvToolStripMenuItem, Me.ToolStripSeparator15, Me.AllMissingCoversToCsvToolStripMenuItem, Me.SelectedMissingCoversToCsvToolStripMenuItem, Me.ToolStripSeparator16, Me.LogFileToCSVToolStripMenuItem, Me.ClearLogToolStripMenuItem})
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Text = "Export"
        '
        'AllToCsvToolStripMenuItem
        '
        Me.AllToCsvToolStripMenuItem.Name = "AllToCsvToolStripMenuItem"
        Me.AllToCsvToolStripMenuItem.Text = "All To CSV"
        '
        'SelectedToCsvToolStripMenuItem
        '
        Me.SelectedToCsvToolStripMenuItem.Name = "SelectedToCsvToolStripMenuItem"
        Me.SelectedToCsvToolStripMenuItem.Text = "Selected To CSV"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        '
        'AllMissingCoversToCsvToolStripMenuItem
        '
        Me.AllMissingCoversToCsvToolStripMenuItem.Name = "AllMissingCoversToCsvToolStripMenuItem"
        Me.AllMissingCoversToCsvToolStripMenuItem.Text = "All Missing Covers To CSV"
        '
        'SelectedMissingCoversToCsvToolStripMenuItem
        '
        Me.SelectedMissingCoversToCsvToolStripMenuItem.Name = "SelectedMissingCoversToCsvToolStripMenuItem"
        Me.SelectedMissingCoversToCsvToolStripMenuItem.Text = "Selected Missing Covers To CSV"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        '
        'LogFileToCSVToolStripMenuItem
        '
        Me.LogFileToCSVToolStripMenuItem.Name = "LogFileToCSVToolStripMenuItem"
        Me.LogFileToCSVToolStripMenuItem.Text = "Log File To CSV"
        '
        'ClearLogToolStripMenuItem
        '
        Me.ClearLogToolStripMenuItem.Name = "ClearLogToolStripMenuItem"
        Me.ClearLogToolStripMenuItem.Text = "Clear Log"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintCurrentListToolStripMenuItem, Me.PrintSelectedItemsToolStripMenuItem, Me.ToolStripSeparator6, Me.PrintCurrentListWithSeperatorsToolStripMenuItem, Me.PrintSelectedItemsWithSeperatorsToolStripMenuItem})
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Text = "Print"
        '
        'PrintCurrentListToolStripMenuItem
        '
        Me.PrintCurrentListToolStripMenuItem.Name = "PrintCurrentListToolStripMenuItem"
        Me.PrintCurrentListToolStripMenuItem.Text = "Print Current List"
        '
        'PrintSelectedItemsToolStripMenuItem
        '
        Me.PrintSelectedItemsToolStripMenuItem.Name = "PrintSelectedItemsToolStripMenuItem"
        Me.PrintSelectedItemsToolStripMenuItem.Text = "Print Selected Items"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        '
        'PrintCurrentListWithSeperatorsToolStripMenuItem
        '
        Me.PrintCurrentListWithSeperatorsToolStripMenuItem.Name = "PrintCurrentListWithSeperatorsToolStripMenuItem"
        Me.PrintCurrentListWithSeperatorsToolStripMenuItem.Text = "Print Current List With Separators"
        '
        'PrintSelectedItemsWithSeperatorsToolStripMenuItem
        '
        Me.PrintSelectedItemsWithSeperatorsToolStripMenuItem.Name = "PrintSelectedItemsWithSeperatorsToolStripMenuItem"
        Me.PrintSelectedItemsWithSeperatorsToolStripMenuItem.Text = "Print Selected Items With Separators"
        '
        'FormatToolStripMenuItem
        '
        Me.FormatToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WBFSToolStripMenuItem, Me.Fat32ToolStripMenuItem})
        Me.FormatToolStripMenuItem.Name = "FormatToolStripMenuItem"
        Me.FormatToolStripMenuItem.Text = "Format"
        '
        'WBFSToolStripMenuItem
        '
        Me.WBFSToolStripMenuItem.Name = "WBFSToolStripMenuItem"
        Me.WBFSToolStripMenuItem.Text = "WBFS"
        '
        'Fat32ToolStripMenuItem
        '
        Me.Fat32ToolStripMenuItem.Name = "Fat32ToolStripMenuItem"
        Me.Fat32ToolStripMenuItem.Text = "FAT32"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyOptionsToolStripMenuItem, Me.SubdirectoriesToolStripMenuItem, Me.SaveWindowSizeAndPositionOnExitToolStripMenuItem, Me.SetDefaultOpenPathToolStripMenuItem, Me.ToolStripSeparator13, Me.CoverDownloadToolStripMenuItem, Me.TitlesLanguageToolStripMenuItem1, Me.ProgramLanguageToolStripMenuItem, Me.ThemeToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'CopyOptionsToolStripMenuItem
        '
        Me.CopyOptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyGamePartitionOnlyToolStripMenuItem, Me.CopyAllPartitionsToolStripMenuItem, Me.Copy11ToolStripMenuItem, Me.ToolStripSeparator12, Me.ForceWBFSModeToolStripMenuItem})
        Me.CopyOptionsToolStripMenuItem.Name = "CopyOptionsToolStripMenuItem"
        Me.CopyOptionsToolStripMenuItem.Text = "Copy Options"
        '
        'CopyGamePartitionOnlyToolStripMenuItem
        '
        Me.CopyGamePartitionOnlyToolStripMenuItem.Name = "CopyGamePartitionOnlyToolStripMenuItem"
        Me.CopyGamePartitionOnlyToolStripMenuItem.Text = "Copy Game Partition Only"
        '
        'CopyAllPartitionsToolStripMenuItem
        '
        Me.CopyAllPartitionsToolStripMenuItem.Name = "CopyAllPartitionsToolStripMenuItem"
        Me.CopyAllPartitionsToolStripMenuItem.Text = "Copy All Partitions"
        '
        'Copy11ToolStripMenuItem
        '
        Me.Copy11ToolStripMenuItem.Name = "Copy11ToolStripMenuItem"
        Me.Copy11ToolStripMenuItem.Text = "1:1 Copy"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        '
        'ForceWBFSModeToolStripMenuItem
        '
        Me.ForceWBFSModeToolStripMenuItem.Name = "ForceWBFSModeToolStripMenuItem"
        Me.ForceWBFSModeToolStripMenuItem.Text = "Force WBFS Mode"
        '
        'SubdirectoriesToolStripMenuItem
        '
        Me.SubdirectoriesToolStripMenuItem.Name = "SubdirectoriesToolStripMenuItem"
        Me.SubdirectoriesToolStripMenuItem.Text = "Subdirectories"
        '
        'SaveWindowSizeAndPositionOnExitToolStripMenuItem
        '
        Me.SaveWindowSizeAndPositionOnExitToolStripMenuItem.Name = "SaveWindowSizeAndPositionOnExitToolStripMenuItem"
        Me.SaveWindowSizeAndPositionOnExitToolStripMenuItem.Text = "Save Window Size And Position On Exit"
        '
        'SetDefaultOpenPathToolStripMenuItem
        '
        Me.SetDefaultOpenPathToolStripMenuItem.Name = "SetDefaultOpenPathToolStripMenuItem"
        Me.SetDefaultOpenPathToolStripMenuItem.Text = "Set Default Open Path"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        '
        'CoverDownloadToolStripMenuItem
        '
        Me.CoverDownloadToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DiscCoversToolStripMenuItem1, Me.FullCoversToolStripMenuItem, Me.ToolStripSeparator4, Me.FlatCoversToolStripMenuItem, Me.DCoversToolStripMenuItem, Me.DiscCoversToolStripMenuItem, Me.FullCoversToolStripMenuItem1})
        Me.CoverDownloadToolStripMenuItem.Name = "CoverDownloadToolStripMenuItem"
        Me.CoverDownloadToolStripMenuItem.Text = "Cover Download"
        '
        'DiscCoversToolStripMenuItem1
        '
        Me.DiscCoversToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadNormalCustomToolStripMenuItem1, Me.DownloadCustomToolStripMenuItem})
        Me.DiscCoversToolStripMenuItem1.Name = "DiscCoversToolStripMenuItem1"
        Me.DiscCoversToolStripMenuItem1.Text = "Disc Covers"
        '
        'DownloadNormalCustomToolStripMenuItem1
        '
        Me.DownloadNormalCustomToolStripMenuItem1.Name = "DownloadNormalCustomToolStripMenuItem1"
        Me.DownloadNormalCustomToolStripMenuItem1.Text = "Normal"
        '
        'DownloadCustomToolStripMenuItem
        '
        Me.DownloadCustomToolStripMenuItem.Name = "DownloadCustomToolStripMenuItem"
        Me.DownloadCustomToolStripMenuItem.Text = "Custom"
        '
        'FullCoversToolStripMenuItem
        '
        Me.FullCoversToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadNormalQualityToolStripMenuItem, Me.DownloadHighQualityToolStripMenuItem})
        Me.FullCoversToolStripMenuItem.Name = "FullCoversToolStripMenuItem"
        Me.FullCoversToolStripMenuItem.Text = "Full Covers"
        '
        'DownloadNormalQualityToolStripMenuItem
        '
        Me.DownloadNormalQualityToolStripMenuItem.Name = "DownloadNormalQualityToolStripMenuItem"
        Me.DownloadNormalQualityToolStripMenuItem.Text = "Normal"
        '
        'DownloadHighQualityToolStripMenuItem
        '
        Me.DownloadHighQualityToolStripMenuItem.Name = "DownloadHighQualityToolStripMenuItem"
        Me.DownloadHighQualityToolStripMenuItem.Text = "High Quality"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'FlatCoversToolStripMenuItem
        '
        Me.FlatCoversToolStripMenuItem.Name = "FlatCoversToolStripMenuItem"
        Me.FlatCoversToolStripMenuItem.Text = "Flat Covers"
        '
        'DCoversToolStripMenuItem
        '
        Me.DCoversToolStripMenuItem.Name = "DCoversToolStripMenuItem"
        Me.DCoversToolStripMenuItem.Text = "3D Covers"
        '
        'DiscCoversToolStripMenuItem
        '
        Me.DiscCoversToolStripMenuItem.Name = "DiscCoversToolStripMenuItem"
        Me.DiscCoversToolStripMenuItem.Text = "Disc Covers"
        '
        'FullCoversToolStripMenuItem1
        '
        Me.FullCoversToolStripMenuItem1.Name = "FullCoversToolStripMenuItem1"
        Me.FullCoversToolStripMenuItem1.Text = "Full Covers"
        '
        'TitlesLanguageToolStripMenuItem1
        '
        Me.TitlesLanguageToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem1, Me.SpanishToolStripMenuItem1, Me.DutchToolStripMenuItem1, Me.FrenchToolStripMenuItem1, Me.PortugueseToolStripMenuItem1, Me.ItalianToolStripMenuItem1, Me.GermanToolStripMenuItem1, Me.KoreanToolStripMenuItem1, Me.JapaneseToolStripMenuItem1})
        Me.TitlesLanguageToolStripMenuItem1.Name = "TitlesLanguageToolStripMenuItem1"
        Me.TitlesLanguageToolStripMenuItem1.Text = "Titles Language"
        '
        'EnglishToolStripMenuItem1
        '
        Me.EnglishToolStripMenuItem1.Name = "EnglishToolStripMenuItem1"
        Me.EnglishToolStripMenuItem1.Tag = "EN"
        Me.EnglishToolStripMenuItem1.Text = "English"
        '
        'SpanishToolStripMenuItem1
        '
        Me.SpanishToolStripMenuItem1.Name = "SpanishToolStripMenuItem1"
        Me.SpanishToolStripMenuItem1.Tag = "ES"
        Me.SpanishToolStripMenuItem1.Text = "Spanish"
        '
        'DutchToolStripMenuItem1
        '
        Me.DutchToolStripMenuItem1.Name = "DutchToolStripMenuItem1"
        Me.DutchToolStripMenuItem1.Tag = "NL"
        Me.DutchToolStripMenuItem1.Text = "Dutch"
        '
        'FrenchToolStripMenuItem1
        '
        Me.FrenchToolStripMenuItem1.Name = "FrenchToolStripMenuItem1"
        Me.FrenchToolStripMenuItem1.Tag = "FR"
        Me.FrenchToolStripMenuItem1.Text = "French"
        '
        'PortugueseToolStripMenuItem1
        '
        Me.PortugueseToolStripMenuItem1.Name = "PortugueseToolStripMenuItem1"
        Me.PortugueseToolStripMenuItem1.Tag = "PT"
        Me.PortugueseToolStripMenuItem1.Text = "Portuguese"
        '
        'ItalianToolStripMenuItem1
        '
        Me.ItalianToolStripMenuItem1.Name = "ItalianToolStripMenuItem1"
        Me.ItalianToolStripMenuItem1.Tag = "IT"
        Me.ItalianToolStripMenuItem1.Text = "Italian"
        '
        'GermanToolStripMenuItem1
        '
        Me.GermanToolStripMenuItem1.Name = "GermanToolStripMenuItem1"
        Me.GermanToolStripMenuItem1.Tag = "DE"
        Me.GermanToolStripMenuItem1.Text = "German"
        '
        'KoreanToolStripMenuItem1
        '
        Me.KoreanToolStripMenuItem1.Name = "KoreanToolStripMenuItem1"
        Me.KoreanToolStripMenuItem1.Tag = "KO"
        Me.KoreanToolStripMenuItem1.Text = "Korean"
        '
        'JapaneseToolStripMenuItem1
        '
        Me.JapaneseToolStripMenuItem1.Name = "JapaneseToolStripMenuItem1"
        Me.JapaneseToolStripMenuItem1.Tag = "JA"
        Me.JapaneseToolStripMenuItem1.Text = "Japanese"
        '
        'ProgramLanguageToolStripMenuItem
        '
        Me.ProgramLanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem})
        Me.ProgramLanguageToolStripMenuItem.Name = "ProgramLanguageToolStripMenuItem"
        Me.ProgramLanguageToolStripMenuItem.Text = "Program Language"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'ThemeToolStripMenuItem
        '
        Me.ThemeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DefaultToolStripMenuItem, Me.ToolStripSeparator25, Me.ThemeCreatorToolStripMenuItem})
        Me.ThemeToolStripMenuItem.Name = "ThemeToolStripMenuItem"
        Me.ThemeToolStripMenuItem.Text = "Theme"
        '
        'DefaultToolStripMenuItem
        '
        Me.DefaultToolStripMenuItem.Name = "DefaultToolStripMenuItem"
        Me.DefaultToolStripMenuItem.Text = "Default"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        '
        'ThemeCreatorToolStripMenuItem
        '
        Me.ThemeCreatorToolStripMenuItem.Name = "ThemeCreatorToolStripMenuItem"
        Me.ThemeCreatorToolStripMenuItem.Text = "Theme Creator"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "About"
        '
        'DonateToolStripMenuItem
        '
        Me.DonateToolStripMenuItem.Name = "DonateToolStripMenuItem"
        Me.DonateToolStripMenuItem.Text = "Donate"
        '
        'cmswbfs
        '
        Me.cmswbfs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToToolStripMenuItem1, Me.CopyToCToolStripMenuItem, Me.MoveToToolStripMenuItem1, Me.MoveToCreateSubdirectoriesToolStripMenuItem, Me.ToolStripSeparator11, Me.DeleteToolStripMenuItem1, Me.ToolStripSeparator14, Me.ResplitToolStripMenuItem, Me.CreateisoFilesToolStripMenuItem, Me.CreateisoFilesWithSubdirectoriesToolStripMenuItem, Me.ToolStripSeparator22, Me.AddFilesToWBFSPartitionToolStripMenuItem, Me.ToolStripSeparator27, Me.SelectAllTitlesNotInFolderXToolStripMenuItem, Me.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem, Me.SelectAllTitlesNotInListBToolStripMenuItem, Me.SelectAllTitlesNotInListBToolStripMenuItem1})
        Me.cmswbfs.Name = "cmswbfs"
        '
        'CopyToToolStripMenuItem1
        '
        Me.CopyToToolStripMenuItem1.Name = "CopyToToolStripMenuItem1"
        Me.CopyToToolStripMenuItem1.Text = "Copy To"
        '
        'CopyToCToolStripMenuItem
        '
        Me.CopyToCToolStripMenuItem.Name = "CopyToCToolStripMenuItem"
        Me.CopyToCToolStripMenuItem.Text = "Copy To (Create Subdirectories)"
        '
        'MoveToToolStripMenuItem1
        '
        Me.MoveToToolStripMenuItem1.Name = "MoveToToolStripMenuItem1"
        Me.MoveToToolStripMenuItem1.Text = "Move To"
        '
        'MoveToCreateSubdirectoriesToolStripMenuItem
        '
        Me.MoveToCreateSubdirectoriesToolStripMenuItem.Name = "MoveToCreateSubdirectoriesToolStripMenuItem"
        Me.MoveToCreateSubdirectoriesToolStripMenuItem.Text = "Move To (Create Subdirectories)"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        '
        'DeleteToolStripMenuItem1
        '
        Me.DeleteToolStripMenuItem1.Name = "DeleteToolStripMenuItem1"
        Me.DeleteToolStripMenuItem1.Text = "Delete"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        '
        'ResplitToolStripMenuItem
        '
        Me.ResplitToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoSplitToolStripMenuItem4, Me.Gb32kSplitToolStripMenuItem8, Me.Gb32kSplitToolStripMenuItem9})
        Me.ResplitToolStripMenuItem.Name = "ResplitToolStripMenuItem"
        Me.ResplitToolStripMenuItem.Text = "Re-split"
        '
        'NoSplitToolStripMenuItem4
        '
        Me.NoSplitToolStripMenuItem4.Name = "NoSplitToolStripMenuItem4"
        Me.NoSplitToolStripMenuItem4.Text = "No Split"
        '
        'Gb32kSplitToolStripMenuItem8
        '
        Me.Gb32kSplitToolStripMenuItem8.Name = "Gb32kSplitToolStripMenuItem8"
        Me.Gb32kSplitToolStripMenuItem8.Text = "2GB Split"
        '
        'Gb32kSplitToolStripMenuItem9
        '
        Me.Gb32kSplitToolStripMenuItem9.Name = "Gb32kSplitToolStripMenuItem9"
        Me.Gb32kSplitToolStripMenuItem9.Text = "4GB Split"
        '
        'CreateisoFilesToolStripMenuItem
        '
        Me.CreateisoFilesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GameidisoToolStripMenuItem3, Me.GameidgametitleisoToolStripMenuItem3})
        Me.CreateisoFilesToolStripMenuItem.Name = "CreateisoFilesToolStripMenuItem"
        Me.CreateisoFilesToolStripMenuItem.Text = "Create .iso Files"
        '
        'GameidisoToolStripMenuItem3
        '
        Me.GameidisoToolStripMenuItem3.Name = "GameidisoToolStripMenuItem3"
        Me.GameidisoToolStripMenuItem3.Text = "GAMEID.iso"
        '
        'GameidgametitleisoToolStripMenuItem3
        '
        Me.GameidgametitleisoToolStripMenuItem3.Name = "GameidgametitleisoToolStripMenuItem3"
        Me.GameidgametitleisoToolStripMenuItem3.Text = "GAMEID_GAMETITLE.iso"
        '
        'CreateisoFilesWithSubdirectoriesToolStripMenuItem
        '
        Me.CreateisoFilesWithSubdirectoriesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GameidisoToolStripMenuItem5, Me.GameidgametitleisoToolStripMenuItem5})
        Me.CreateisoFilesWithSubdirectoriesToolStripMenuItem.Name = "CreateisoFilesWithSubdirectoriesToolStripMenuItem"
        Me.CreateisoFilesWithSubdirectoriesToolStripMenuItem.Text = "Create .iso Files With Subdirectories"
        '
        'GameidisoToolStripMenuItem5
        '
        Me.GameidisoToolStripMenuItem5.Name = "GameidisoToolStripMenuItem5"
        Me.GameidisoToolStripMenuItem5.Text = "GAMEID.iso"
        '
        'GameidgametitleisoToolStripMenuItem5
        '
        Me.GameidgametitleisoToolStripMenuItem5.Name = "GameidgametitleisoToolStripMenuItem5"
        Me.GameidgametitleisoToolStripMenuItem5.Text = "GAMEID_GAMETITLE.iso"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        '
        'AddFilesToWBFSPartitionToolStripMenuItem
        '
        Me.AddFilesToWBFSPartitionToolStripMenuItem.Name = "AddFilesToWBFSPartitionToolStripMenuItem"
        Me.AddFilesToWBFSPartitionToolStripMenuItem.Text = "Add Files To WBFS Partition"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        '
        'SelectAllTitlesNotInFolderXToolStripMenuItem
        '
        Me.SelectAllTitlesNotInFolderXToolStripMenuItem.Name = "SelectAllTitlesNotInFolderXToolStripMenuItem"
        Me.SelectAllTitlesNotInFolderXToolStripMenuItem.Text = "Select All Titles Not In Folder X"
        '
        'SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem
        '
        Me.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem.Name = "SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem"
        Me.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem.Text = "Select All Titles Not On WBFS Partition"
        '
        'SelectAllTitlesNotInListBToolStripMenuItem
        '
        Me.SelectAllTitlesNotInListBToolStripMenuItem.Name = "SelectAllTitlesNotInListBToolStripMenuItem"
        Me.SelectAllTitlesNotInListBToolStripMenuItem.Text = "Select All Titles Not In List A"
        '
        'SelectAllTitlesNotInListBToolStripMenuItem1
        '
        Me.SelectAllTitlesNotInListBToolStripMenuItem1.Name = "SelectAllTitlesNotInListBToolStripMenuItem1"
        Me.SelectAllTitlesNotInListBToolStripMenuItem1.Text = "Select All Titles Not In List B"
        '
        'cmsiso
        '
        Me.cmsiso.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToToolStripMenuItem, Me.CopyToWithSubdirectoriesToolStripMenuItem, Me.MoveToToolStripMenuItem, Me.MoveToCreateSubdirectoriesToolStripMenuItem1, Me.ToolStripSeparator18, Me.DeleteToolStripMenuItem, Me.ToolStripSeparator19, Me.CreatewbfsFilesToolStripMenuItem, Me.CreatewbfsFilesWithSubdirectoriesToolStripMenuItem, Me.ToolStripSeparator23, Me.AddFilesToWBFSPartitionToolStripMenuItem1, Me.ToolStripSeparator28, Me.SelectAllTitlesNotInFolderXToolStripMenuItem1, Me.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem1, Me.SelectAllTitlesNotInListAToolStripMenuItem, Me.SelectAllTitlesNotInListBToolStripMenuItem2})
        Me.cmsiso.Name = "cmsiso"
        '
        'CopyToToolStripMenuItem
        '
        Me.CopyToToolStripMenuItem.Name = "CopyToToolStripMenuItem"
        Me.CopyToToolStripMenuItem.Text = "Copy To"
        '
        'CopyToWithSubdirectoriesToolStripMenuItem
        '
        Me.CopyToWithSubdirectoriesToolStripMenuItem.Name = "CopyToWithSubdirectoriesToolStripMenuItem"
        Me.CopyToWithSubdirectoriesToolStripMenuItem.Text = "Copy To (Create Subdirectories)"
        '
        'MoveToToolStripMenuItem
        '
        Me.MoveToToolStripMenuItem.Name = "MoveToToolStripMenuItem"
        Me.MoveToToolStripMenuItem.Text = "Move To"
        '
        'MoveToCreateSubdirectoriesToolStripMenuItem1
        '
        Me.MoveToCreateSubdirectoriesToolStripMenuItem1.Name = "MoveToCreateSubdirectoriesToolStripMenuItem1"
        Me.MoveToCreateSubdirectoriesToolStripMenuItem1.Text = "Move To (Create Subdirectories)"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        '
        'CreatewbfsFilesToolStripMenuItem
        '
        Me.CreatewbfsFilesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoSplitToolStripMenuItem, Me.Gb32kSplitToolStripMenuItem, Me.Gb32kSplitToolStripMenuItem1})
        Me.CreatewbfsFilesToolStripMenuItem.Name = "CreatewbfsFilesToolStripMenuItem"
        Me.CreatewbfsFilesToolStripMenuItem.Text = "Create .wbfs Files"
        '
        'NoSplitToolStripMenuItem
        '
        Me.NoSplitToolStripMenuItem.Name = "NoSplitToolStripMenuItem"
        Me.NoSplitToolStripMenuItem.Text = "No Split"
        '
        'Gb32kSplitToolStripMenuItem
        '
        Me.Gb32kSplitToolStripMenuItem.Name = "Gb32kSplitToolStripMenuItem"
        Me.Gb32kSplitToolStripMenuItem.Text = "2GB Split"
        '
        'Gb32kSplitToolStripMenuItem1
        '
        Me.Gb32kSplitToolStripMenuItem1.Name = "Gb32kSplitToolStripMenuItem1"
        Me.Gb32kSplitToolStripMenuItem1.Text = "4GB Split"
        '
        'CreatewbfsFilesWithSubdirectoriesToolStripMenuItem
        '
        Me.CreatewbfsFilesWithSubdirectoriesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoSplitToolStripMenuItem1, Me.Gb32kSplitToolStripMenuItem2, Me.Gb32kSplitToolStripMenuItem3})
        Me.CreatewbfsFilesWithSubdirectoriesToolStripMenuItem.Name = "CreatewbfsFilesWithSubdirectoriesToolStripMenuItem"
        Me.CreatewbfsFilesWithSubdirectoriesToolStripMenuItem.Text = "Create .wbfs Files With Subdirectories"
        '
        'NoSplitToolStripMenuItem1
        '
        Me.NoSplitToolStripMenuItem1.Name = "NoSplitToolStripMenuItem1"
        Me.NoSplitToolStripMenuItem1.Text = "No Split"
        '
        'Gb32kSplitToolStripMenuItem2
        '
        Me.Gb32kSplitToolStripMenuItem2.Name = "Gb32kSplitToolStripMenuItem2"
        Me.Gb32kSplitToolStripMenuItem2.Text = "2GB Split"
        '
        'Gb32kSplitToolStripMenuItem3
        '
        Me.Gb32kSplitToolStripMenuItem3.Name = "Gb32kSplitToolStripMenuItem3"
        Me.Gb32kSplitToolStripMenuItem3.Text = "4GB Split"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        '
        'AddFilesToWBFSPartitionToolStripMenuItem1
        '
        Me.AddFilesToWBFSPartitionToolStripMenuItem1.Name = "AddFilesToWBFSPartitionToolStripMenuItem1"
        Me.AddFilesToWBFSPartitionToolStripMenuItem1.Text = "Add Files To WBFS Partition"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        '
        'SelectAllTitlesNotInFolderXToolStripMenuItem1
        '
        Me.SelectAllTitlesNotInFolderXToolStripMenuItem1.Name = "SelectAllTitlesNotInFolderXToolStripMenuItem1"
        Me.SelectAllTitlesNotInFolderXToolStripMenuItem1.Text = "Select All Titles Not In Folder X"
        '
        'SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem1
        '
        Me.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem1.Name = "SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem1"
        Me.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem1.Text = "Select All Titles Not On WBFS Partition"
        '
        'SelectAllTitlesNotInListAToolStripMenuItem
        '
        Me.SelectAllTitlesNotInListAToolStripMenuItem.Name = "SelectAllTitlesNotInListAToolStripMenuItem"
        Me.SelectAllTitlesNotInListAToolStripMenuItem.Text = "Select All Titles Not In List A"
        '
        'SelectAllTitlesNotInListBToolStripMenuItem2
        '
        Me.SelectAllTitlesNotInListBToolStripMenuItem2.Name = "SelectAllTitlesNotInListBToolStripMenuItem2"
        Me.SelectAllTitlesNotInListBToolStripMenuItem2.Text = "Select All Titles Not In List B"
        '
        'cmswbfsdrive
        '
        Me.cmswbfsdrive.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExtractToisoToolStripMenuItem, Me.ExtractToisoFilesWithSubdirectoriesToolStripMenuItem, Me.ToolStripSeparator20, Me.ExtractTowbfsToolStripMenuItem, Me.ExtractTowbfsFilesWithSubdirectoriesToolStripMenuItem, Me.ToolStripSeparator21, Me.DeleteToolStripMenuItem2, Me.ToolStripSeparator24, Me.TransferToAnotherWBFSPartitionToolStripMenuItem, Me.ToolStripSeparator29, Me.SelectAllisoTitlesNotInFolderXToolStripMenuItem, Me.SelectAllTitlesNotInFolderXToolStripMenuItem2, Me.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem2, Me.SelectAllTitlesNotInListAToolStripMenuItem1, Me.SelectAllTitlesNotInListBToolStripMenuItem3})
        Me.cmswbfsdrive.Name = "cmswbfsdrive"
        '
        'ExtractToisoToolStripMenuItem
        '
        Me.ExtractToisoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoSubdirectoriesToolStripMenuItem, Me.WithSubdirectoriesToolStripMenuItem})
        Me.ExtractToisoToolStripMenuItem.Name = "ExtractToisoToolStripMenuItem"
        Me.ExtractToisoToolStripMenuItem.Text = "Extract To .iso"
        '
        'NoSubdirectoriesToolStripMenuItem
        '
        Me.NoSubdirectoriesToolStripMenuItem.Name = "NoSubdirectoriesToolStripMenuItem"
        Me.NoSubdirectoriesToolStripMenuItem.Text = "GAMEID.iso"
        '
        'WithSubdirectoriesToolStripMenuItem
        '
        Me.WithSubdirectoriesToolStripMenuItem.Name = "WithSubdirectoriesToolStripMenuItem"
        Me.WithSubdirectoriesToolStripMenuItem.Text = "GAMEID_GAMETITLE.iso"
        '
        'ExtractToisoFilesWithSubdirectoriesToolStripMenuItem
        '
        Me.ExtractToisoFilesWithSubdirectoriesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GameidisoToolStripMenuItem, Me.GameidgametitleisoToolStripMenuItem})
        Me.ExtractToisoFilesWithSubdirectoriesToolStripMenuItem.Name = "ExtractToisoFilesWithSubdirectoriesToolStripMenuItem"
        Me.ExtractToisoFilesWithSubdirectoriesToolStripMenuItem.Text = "Extract To .iso Files With Subdirectories"
        '
        'GameidisoToolStripMenuItem
        '
        Me.GameidisoToolStripMenuItem.Name = "GameidisoToolStripMenuItem"
        Me.GameidisoToolStripMenuItem.Text = "GAMEID.iso"
        '
        'GameidgametitleisoToolStripMenuItem
        '
        Me.GameidgametitleisoToolStripMenuItem.Name = "GameidgametitleisoToolStripMenuItem"
        Me.GameidgametitleisoToolStripMenuItem.Text = "GAMEID_GAMETITLE.iso"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        '
        'ExtractTowbfsToolStripMenuItem
        '
        Me.ExtractTowbfsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoSplitToolStripMenuItem3, Me.Gb32kSplitToolStripMenuItem6, Me.Gb32kSplitToolStripMenuItem7})
        Me.ExtractTowbfsToolStripMenuItem.Name = "ExtractTowbfsToolStripMenuItem"
        Me.ExtractTowbfsToolStripMenuItem.Text = "Extract To .wbfs"
        '
        'NoSplitToolStripMenuItem3
        '
        Me.NoSplitToolStripMenuItem3.Name = "NoSplitToolStripMenuItem3"
        Me.NoSplitToolStripMenuItem3.Text = "No Split"
        '
        'Gb32kSplitToolStripMenuItem6
        '
        Me.Gb32kSplitToolStripMenuItem6.Name = "Gb32kSplitToolStripMenuItem6"
        Me.Gb32kSplitToolStripMenuItem6.Text = "2GB Split"
        '
        'Gb32kSplitToolStripMenuItem7
        '
        Me.Gb32kSplitToolStripMenuItem7.Name = "Gb32kSplitToolStripMenuItem7"
        Me.Gb32kSplitToolStripMenuItem7.Text = "4GB Split"
        '
        'ExtractTowbfsFilesWithSubdirectoriesToolStripMenuItem
        '
        Me.ExtractTowbfsFilesWithSubdirectoriesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoSplitToolStripMenuItem2, Me.Gb32kSplitToolStripMenuItem4, Me.Gb32kSplitToolStripMenuItem5})
        Me.ExtractTowbfsFilesWithSubdirectoriesToolStripMenuItem.Name = "ExtractTowbfsFilesWithSubdirectoriesToolStripMenuItem"
        Me.ExtractTowbfsFilesWithSubdirectoriesToolStripMenuItem.Text = "Extract To .wbfs Files With Subdirectories"
        '
        'NoSplitToolStripMenuItem2
        '
        Me.NoSplitToolStripMenuItem2.Name = "NoSplitToolStripMenuItem2"
        Me.NoSplitToolStripMenuItem2.Text = "No Split"
        '
        'Gb32kSplitToolStripMenuItem4
        '
        Me.Gb32kSplitToolStripMenuItem4.Name = "Gb32kSplitToolStripMenuItem4"
        Me.Gb32kSplitToolStripMenuItem4.Text = "2GB Split"
        '
        'Gb32kSplitToolStripMenuItem5
        '
        Me.Gb32kSplitToolStripMenuItem5.Name = "Gb32kSplitToolStripMenuItem5"
        Me.Gb32kSplitToolStripMenuItem5.Text = "4GB Split"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        '
        'DeleteToolStripMenuItem2
        '
        Me.DeleteToolStripMenuItem2.Name = "DeleteToolStripMenuItem2"
        Me.DeleteToolStripMenuItem2.Text = "Delete From WBFS Partition"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        '
        'TransferToAnotherWBFSPartitionToolStripMenuItem
        '
        Me.TransferToAnotherWBFSPartitionToolStripMenuItem.Name = "TransferToAnotherWBFSPartitionToolStripMenuItem"
        Me.TransferToAnotherWBFSPartitionToolStripMenuItem.Text = "Transfer To Another WBFS Partition"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        '
        'SelectAllisoTitlesNotInFolderXToolStripMenuItem
        '
        Me.SelectAllisoTitlesNotInFolderXToolStripMenuItem.Name = "SelectAllisoTitlesNotInFolderXToolStripMenuItem"
        Me.SelectAllisoTitlesNotInFolderXToolStripMenuItem.Text = "Select All .iso Titles Not In Folder X"
        '
        'SelectAllTitlesNotInFolderXToolStripMenuItem2
        '
        Me.SelectAllTitlesNotInFolderXToolStripMenuItem2.Name = "SelectAllTitlesNotInFolderXToolStripMenuItem2"
        Me.SelectAllTitlesNotInFolderXToolStripMenuItem2.Text = "Select All .wbfs Titles Not In Folder X"
        '
        'SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem2
        '
        Me.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem2.Name = "SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem2"
        Me.SelectAllTitlesNotOnWBFSPartitionToolStripMenuItem2.Text = "Select All Titles Not On WBFS Partition"
        '
        'SelectAllTitlesNotInListAToolStripMenuItem1
        '
        Me.SelectAllTitlesNotInListAToolStripMenuItem1.Name = "SelectAllTitlesNotInListAToolStripMenuItem1"
        Me.SelectAllTitlesNotInListAToolStripMenuItem1.Text = "Select All Titles Not In List A"
        '
        'SelectAllTitlesNotInListBToolStripMenuItem3
        '
        Me.SelectAllTitlesNotInListBToolStripMenuItem3.Name = "SelectAllTitlesNotInListBToolStripMenuItem3"
        Me.SelectAllTitlesNotInListBToolStripMenuItem3.Text = "Select All Titles Not In List B"
        '
        'cmsProc
        '
        Me.cmsProc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CancelThisProcessToolStripMenuItem, Me.CancelAllToolStripMenuItem})
        Me.cmsProc.Name = "cmsProc"
        '
        'CancelThisProcessToolStripMenuItem
        '
        Me.CancelThisProcessToolStripMenuItem.Name = "CancelThisProcessToolStripMenuItem"
        Me.CancelThisProcessToolStripMenuItem.Text = "Cancel This Process"
        '
        'CancelAllToolStripMenuItem
        '
        Me.CancelAllToolStripMenuItem.Name = "CancelAllToolStripMenuItem"
        Me.CancelAllToolStripMenuItem.Text = "Cancel All"
        '
        'MyTabControl1
        '
        Me.MyTabControl1.Controls.Add(Me.TabPage1)
        Me.MyTabControl1.Controls.Add(Me.TabPage2)
        Me.MyTabControl1.Controls.Add(Me.TabPage3)
        Me.MyTabControl1.Controls.Add(Me.TabPage4)
        Me.MyTabControl1.Controls.Add(Me.TabPage5)
        Me.MyTabControl1.Location = New System.Drawing.Point(12, 27)
        Me.MyTabControl1.Name = "MyTabControl1"
        Me.MyTabControl1.SelectedIndex = 0
        Me.MyTabControl1.Size = New System.Drawing.Size(590, 325)
        Me.MyTabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lv1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(582, 299)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "List A"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lv6)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(582, 299)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "List B"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lv4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(582, 299)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Log"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Panel1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(582, 299)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Game Details"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.lv5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(582, 299)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Missing Covers Report"
        '
        'lv1
        '
        Me.lv1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader31, Me.ColumnHeader32, Me.ColumnHeader34})
        Me.lv1.FullRowSelect = True
        Me.lv1.HideSelection = False
        Me.lv1.Location = New System.Drawing.Point(0, 0)
        Me.lv1.Name = "lv1"
        Me.lv1.Size = New System.Drawing.Size(582, 299)
        Me.lv1.TabIndex = 0
        Me.lv1.UseCompatibleStateImageBehavior = False
        Me.lv1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "ID"
        Me.ColumnHeader5.Width = 70
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Title"
        Me.ColumnHeader6.Width = 230
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Tag = "Numeric"
        Me.ColumnHeader8.Text = "Size"
        Me.ColumnHeader8.Width = 70
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Tag = "Numeric"
        Me.ColumnHeader9.Text = "Scrubbed Size"
        Me.ColumnHeader9.Width = 90
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Type"
        Me.ColumnHeader10.Width = 50
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Region"
        Me.ColumnHeader11.Width = 60
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Folder"
        Me.ColumnHeader12.Width = 150
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.Text = "File"
        Me.ColumnHeader31.Width = 150
        '
        'ColumnHeader32
        '
        Me.ColumnHeader32.Text = "Notes"
        Me.ColumnHeader32.Width = 150
        '
        'ColumnHeader34
        '
        Me.ColumnHeader34.Text = "Index"
        Me.ColumnHeader34.Width = 40
        '
        'lv6
        '
        Me.lv6.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader23, Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29, Me.ColumnHeader30, Me.ColumnHeader35, Me.ColumnHeader36, Me.ColumnHeader37, Me.ColumnHeader38})
        Me.lv6.FullRowSelect = True
        Me.lv6.HideSelection = False
        Me.lv6.Location = New System.Drawing.Point(0, 0)
        Me.lv6.Name = "lv6"
        Me.lv6.Size = New System.Drawing.Size(582, 299)
        Me.lv6.TabIndex = 0
        Me.lv6.UseCompatibleStateImageBehavior = False
        Me.lv6.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "ID"
        Me.ColumnHeader23.Width = 70
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "Title"
        Me.ColumnHeader26.Width = 230
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Tag = "Numeric"
        Me.ColumnHeader27.Text = "Size"
        Me.ColumnHeader27.Width = 70
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Tag = "Numeric"
        Me.ColumnHeader28.Text = "Scrubbed Size"
        Me.ColumnHeader28.Width = 90
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "Type"
        Me.ColumnHeader29.Width = 50
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Region"
        Me.ColumnHeader30.Width = 60
        '
        'ColumnHeader35
        '
        Me.ColumnHeader35.Text = "Folder"
        Me.ColumnHeader35.Width = 150
        '
        'ColumnHeader36
        '
        Me.ColumnHeader36.Text = "File"
        Me.ColumnHeader36.Width = 150
        '
        'ColumnHeader37
        '
        Me.ColumnHeader37.Text = "Notes"
        Me.ColumnHeader37.Width = 150
        '
        'ColumnHeader38
        '
        Me.ColumnHeader38.Text = "Index"
        Me.ColumnHeader38.Width = 40
        '
        'lv4
        '
        Me.lv4.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader15, Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader16})
        Me.lv4.FullRowSelect = True
        Me.lv4.HideSelection = False
        Me.lv4.Location = New System.Drawing.Point(0, 0)
        Me.lv4.Name = "lv4"
        Me.lv4.Size = New System.Drawing.Size(582, 299)
        Me.lv4.TabIndex = 0
        Me.lv4.UseCompatibleStateImageBehavior = False
        Me.lv4.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "ID"
        Me.ColumnHeader7.Width = 60
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Title"
        Me.ColumnHeader15.Width = 200
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Action"
        Me.ColumnHeader21.Width = 130
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Status"
        Me.ColumnHeader22.Width = 320
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Tag = "Date"
        Me.ColumnHeader16.Text = "Time"
        Me.ColumnHeader16.Width = 145
        '
        'lv5
        '
        Me.lv5.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader20, Me.ColumnHeader24, Me.ColumnHeader25})
        Me.lv5.FullRowSelect = True
        Me.lv5.HideSelection = False
        Me.lv5.Location = New System.Drawing.Point(0, 0)
        Me.lv5.Name = "lv5"
        Me.lv5.Size = New System.Drawing.Size(582, 299)
        Me.lv5.TabIndex = 0
        Me.lv5.UseCompatibleStateImageBehavior = False
        Me.lv5.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "ID"
        Me.ColumnHeader17.Width = 70
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Title"
        Me.ColumnHeader18.Width = 230
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Flat"
        Me.ColumnHeader19.Width = 60
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "3D"
        Me.ColumnHeader20.Width = 60
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "Disc"
        Me.ColumnHeader24.Width = 60
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "Full"
        Me.ColumnHeader25.Width = 60
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.rtb1)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(582, 299)
        Me.Panel1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(3, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(570, 20)
        Me.Label2.Text = ""
        '
        'rtb1
        '
        Me.rtb1.Location = New System.Drawing.Point(3, 30)
        Me.rtb1.Name = "rtb1"
        Me.rtb1.ReadOnly = True
        Me.rtb1.Size = New System.Drawing.Size(355, 203)
        Me.rtb1.Text = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(387, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 20)
        Me.Label5.Text = "Players:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(442, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 20)
        Me.Label1.Text = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(387, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 20)
        Me.Label6.Text = "Genre:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(442, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(115, 40)
        Me.Label7.Text = ""
        '
        'lv2
        '
        Me.lv2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader39, Me.ColumnHeader40, Me.ColumnHeader41})
        Me.lv2.FullRowSelect = True
        Me.lv2.HideSelection = False
        Me.lv2.Location = New System.Drawing.Point(12, 390)
        Me.lv2.Name = "lv2"
        Me.lv2.Size = New System.Drawing.Size(582, 115)
        Me.lv2.TabIndex = 2
        Me.lv2.UseCompatibleStateImageBehavior = False
        Me.lv2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ID"
        Me.ColumnHeader1.Width = 70
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Title"
        Me.ColumnHeader2.Width = 230
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Status"
        Me.ColumnHeader3.Width = 120
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Action"
        Me.ColumnHeader4.Width = 150
        '
        'ColumnHeader39
        '
        Me.ColumnHeader39.Text = "Arguments"
        Me.ColumnHeader39.Width = 100
        '
        'ColumnHeader40
        '
        Me.ColumnHeader40.Text = "Index"
        Me.ColumnHeader40.Width = 40
        '
        'ColumnHeader41
        '
        Me.ColumnHeader41.Text = "Extra"
        Me.ColumnHeader41.Width = 40
        '
        'ss1
        '
        Me.ss1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel5, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel6, Me.ToolStripStatusLabel12, Me.ToolStripStatusLabel13, Me.ToolStripStatusLabel14, Me.ToolStripStatusLabel15, Me.ToolStripStatusLabel16, Me.ToolStripStatusLabel17})
        Me.ss1.Location = New System.Drawing.Point(0, 540)
        Me.ss1.Name = "ss1"
        Me.ss1.SizingGrip = False
        Me.ss1.Size = New System.Drawing.Size(794, 22)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Text = ""
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Text = "Location:"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Spring = True
        Me.ToolStripStatusLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Text = ""
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Text = "Total Games:"
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.Text = ""
        '
        'ToolStripStatusLabel12
        '
        Me.ToolStripStatusLabel12.Name = "ToolStripStatusLabel12"
        Me.ToolStripStatusLabel12.Text = "Size:"
        '
        'ToolStripStatusLabel13
        '
        Me.ToolStripStatusLabel13.Name = "ToolStripStatusLabel13"
        Me.ToolStripStatusLabel13.Text = ""
        '
        'ToolStripStatusLabel14
        '
        Me.ToolStripStatusLabel14.Name = "ToolStripStatusLabel14"
        Me.ToolStripStatusLabel14.Text = "Used:"
        '
        'ToolStripStatusLabel15
        '
        Me.ToolStripStatusLabel15.Name = "ToolStripStatusLabel15"
        Me.ToolStripStatusLabel15.Text = ""
        '
        'ToolStripStatusLabel16
        '
        Me.ToolStripStatusLabel16.Name = "ToolStripStatusLabel16"
        Me.ToolStripStatusLabel16.Text = "Free:"
        '
        'ToolStripStatusLabel17
        '
        Me.ToolStripStatusLabel17.Name = "ToolStripStatusLabel17"
        Me.ToolStripStatusLabel17.Text = ""
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel7, Me.ToolStripStatusLabel8, Me.ToolStripStatusLabel9, Me.ToolStripStatusLabel10})
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.SizingGrip = False
        Me.StatusStrip2.Size = New System.Drawing.Size(582, 22)
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Text = "Queue:"
        '
        'ToolStripStatusLabel8
        '
        Me.ToolStripStatusLabel8.Name = "ToolStripStatusLabel8"
        Me.ToolStripStatusLabel8.Text = "0"
        '
        'ToolStripStatusLabel9
        '
        Me.ToolStripStatusLabel9.Name = "ToolStripStatusLabel9"
        Me.ToolStripStatusLabel9.Text = "Status:"
        '
        'ToolStripStatusLabel10
        '
        Me.ToolStripStatusLabel10.Name = "ToolStripStatusLabel10"
        Me.ToolStripStatusLabel10.Spring = True
        Me.ToolStripStatusLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspb1})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.Size = New System.Drawing.Size(582, 22)
        '
        'tspb1
        '
        Me.tspb1.Name = "tspb1"
        Me.tspb1.Size = New System.Drawing.Size(300, 16)
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(615, 300)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(150, 225)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'lv3
        '
        Me.lv3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader14})
        Me.lv3.Name = "lv3"
        Me.lv3.View = System.Windows.Forms.View.Details
        '
        'lvTmp
        '
        Me.lvTmp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader33})
        Me.lvTmp.Name = "lvTmp"
        Me.lvTmp.View = System.Windows.Forms.View.Details
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 562)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.StatusStrip2)
        Me.Controls.Add(Me.lv2)
        Me.Controls.Add(Me.MyTabControl1)
        Me.Controls.Add(Me.ss1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "Wii Game Manager"
        Me.MenuStrip1.ResumeLayout(False)
        Me.cmswbfs.ResumeLayout(False)
        Me.cmsiso.ResumeLayout(False)
        Me.cmswbfsdrive.ResumeLayout(False)
        Me.cmsProc.ResumeLayout(False)
        Me.ss1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip2.ResumeLayout(False)
        Me.MyTabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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
    Friend WithEvents WBFSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Fat32ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenwbfsFilesListBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenisoFilesListBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenWBFSPartitionListBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferToAnotherWBFSPartitionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DonateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAllCoversAvailableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel9 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel12 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel14 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel16 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Public IndexCount As Integer 'index column value of the next listed game
    Friend WithEvents ColumnHeader35 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader36 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader37 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader38 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader39 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader40 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader41 As System.Windows.Forms.ColumnHeader
End Class
