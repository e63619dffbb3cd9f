Partial Class CustomThemeCreator
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Item A", "SubItem A"}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Item B", "SubItem B"}, -1)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Item C", "SubItem C"}, -1)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Item A", "SubItem A"}, -1)
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Item B", "SubItem B"}, -1)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Item C", "SubItem C"}, -1)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Item D", "SubItem D"}, -1)
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Item E", "SubItem E"}, -1)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomThemeCreator))
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog
        Me.MainMenu = New CustomizableMenuStrip
        Me.MainMenuAppearance = New AppearanceControl
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportExistingThemeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveCurrentAsThemeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckedItemAppearanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BorderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetTrToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectColotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.SetTransparentToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectColorToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.PressedBackgroundToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SetTransparentToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectColorToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectedBackgroundToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SetTransparentToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectColorToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.SetAllToTransparentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckedMarginAppearanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GradientBeginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GradientEndToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GradientMiddleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ForegroundToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectedBorderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetTransparentToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectColorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.BorderToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.SetTransparentToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectColorToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.PressedGradientBeginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PressedGradientEndToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectedGradientBeginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectedGradientEndToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DropdownMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.SeperatorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SetTransparentToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectColorToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.HighlightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetTransparentToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectColorToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ThemeIconToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TabBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectedToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.UnselectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ForegroundColorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.UnselectedForegroundColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ListviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ForegroundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GridlinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetTransparentToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectColorToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.HighlightToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.SetTransparentToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectColorToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem
        Me.FormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStripAppearanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetTransparentToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectColorToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ForegroundColorToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.LocationImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TotalGamesImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TestMenu = New CustomizableMenuStrip
        Me.TestMenuAppearance = New AppearanceControl
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SubitemAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ThemeIconToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.CheckedSubitemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SubSubitemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.CheckedNoSubitemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CoversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MyListView2 = New MyListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ofd2 = New System.Windows.Forms.OpenFileDialog
        Me.ofd3 = New System.Windows.Forms.OpenFileDialog
        Me.ofd4 = New System.Windows.Forms.OpenFileDialog
        Me.ofd5 = New System.Windows.Forms.OpenFileDialog
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.MyListView1 = New MyListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.MyTabControl1 = New MyTabControl
        Me.MainMenu.SuspendLayout()
        Me.TestMenu.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.MyTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.AllowMerge = False
        Me.MainMenu.Appearance = Me.MainMenuAppearance
        Me.MainMenu.AutoSize = False
        Me.MainMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.CheckedItemAppearanceToolStripMenuItem, Me.CheckedMarginAppearanceToolStripMenuItem, Me.MenuItemToolStripMenuItem, Me.DropdownMenuToolStripMenuItem, Me.TabBarToolStripMenuItem, Me.ListviewToolStripMenuItem, Me.FormToolStripMenuItem, Me.StatusStripAppearanceToolStripMenuItem})
        Me.MainMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Size = New System.Drawing.Size(203, 297)
        Me.MainMenu.TabIndex = 2
        Me.MainMenu.Text = "CustomizableMenuStrip2"
        '
        'MainMenuAppearance
        '
        Me.MainMenuAppearance.ButtonAppearance.PressedAppearance.Border = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.MainMenuAppearance.ButtonAppearance.PressedAppearance.BorderHighlight = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.MainMenuAppearance.ButtonAppearance.SelectedAppearance.Border = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.MainMenuAppearance.ButtonAppearance.SelectedAppearance.BorderHighlight = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.MainMenuAppearance.GripAppearance.Light = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MainMenuAppearance.MenuItemAppearance.Border = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.MainMenuAppearance.Preset = AppearanceControl.enumPresetStyles.Custom
        Me.MainMenuAppearance.Renderer.RoundedEdges = True
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.BackColor = System.Drawing.Color.Transparent
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportExistingThemeToolStripMenuItem, Me.SaveCurrentAsThemeToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(196, 19)
        Me.FileToolStripMenuItem.Text = "File Operations"
        '
        'ImportExistingThemeToolStripMenuItem
        '
        Me.ImportExistingThemeToolStripMenuItem.Name = "ImportExistingThemeToolStripMenuItem"
        Me.ImportExistingThemeToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ImportExistingThemeToolStripMenuItem.Text = "Import Existing Theme"
        '
        'SaveCurrentAsThemeToolStripMenuItem
        '
        Me.SaveCurrentAsThemeToolStripMenuItem.Name = "SaveCurrentAsThemeToolStripMenuItem"
        Me.SaveCurrentAsThemeToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.SaveCurrentAsThemeToolStripMenuItem.Text = "Save Current As Theme"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(194, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'CheckedItemAppearanceToolStripMenuItem
        '
        Me.CheckedItemAppearanceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BorderToolStripMenuItem, Me.BackgroundToolStripMenuItem4, Me.PressedBackgroundToolStripMenuItem1, Me.SelectedBackgroundToolStripMenuItem1, Me.ToolStripSeparator8, Me.SetAllToTransparentToolStripMenuItem})
        Me.CheckedItemAppearanceToolStripMenuItem.Name = "CheckedItemAppearanceToolStripMenuItem"
        Me.CheckedItemAppearanceToolStripMenuItem.Size = New System.Drawing.Size(196, 19)
        Me.CheckedItemAppearanceToolStripMenuItem.Text = "Checked Item Appearance"
        '
        'BorderToolStripMenuItem
        '
        Me.BorderToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetTrToolStripMenuItem, Me.SelectColotToolStripMenuItem})
        Me.BorderToolStripMenuItem.Name = "BorderToolStripMenuItem"
        Me.BorderToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.BorderToolStripMenuItem.Text = "Border"
        '
        'SetTrToolStripMenuItem
        '
        Me.SetTrToolStripMenuItem.Name = "SetTrToolStripMenuItem"
        Me.SetTrToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.SetTrToolStripMenuItem.Text = "Set Transparent"
        '
        'SelectColotToolStripMenuItem
        '
        Me.SelectColotToolStripMenuItem.Name = "SelectColotToolStripMenuItem"
        Me.SelectColotToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.SelectColotToolStripMenuItem.Text = "Select Color"
        '
        'BackgroundToolStripMenuItem4
        '
        Me.BackgroundToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetTransparentToolStripMenuItem4, Me.SelectColorToolStripMenuItem4})
        Me.BackgroundToolStripMenuItem4.Name = "BackgroundToolStripMenuItem4"
        Me.BackgroundToolStripMenuItem4.Size = New System.Drawing.Size(190, 22)
        Me.BackgroundToolStripMenuItem4.Text = "Background"
        '
        'SetTransparentToolStripMenuItem4
        '
        Me.SetTransparentToolStripMenuItem4.Name = "SetTransparentToolStripMenuItem4"
        Me.SetTransparentToolStripMenuItem4.Size = New System.Drawing.Size(156, 22)
        Me.SetTransparentToolStripMenuItem4.Text = "Set Transparent"
        '
        'SelectColorToolStripMenuItem4
        '
        Me.SelectColorToolStripMenuItem4.Name = "SelectColorToolStripMenuItem4"
        Me.SelectColorToolStripMenuItem4.Size = New System.Drawing.Size(156, 22)
        Me.SelectColorToolStripMenuItem4.Text = "Select Color"
        '
        'PressedBackgroundToolStripMenuItem1
        '
        Me.PressedBackgroundToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetTransparentToolStripMenuItem5, Me.SelectColorToolStripMenuItem5})
        Me.PressedBackgroundToolStripMenuItem1.Name = "PressedBackgroundToolStripMenuItem1"
        Me.PressedBackgroundToolStripMenuItem1.Size = New System.Drawing.Size(190, 22)
        Me.PressedBackgroundToolStripMenuItem1.Text = "Pressed Background"
        '
        'SetTransparentToolStripMenuItem5
        '
        Me.SetTransparentToolStripMenuItem5.Name = "SetTransparentToolStripMenuItem5"
        Me.SetTransparentToolStripMenuItem5.Size = New System.Drawing.Size(156, 22)
        Me.SetTransparentToolStripMenuItem5.Text = "Set Transparent"
        '
        'SelectColorToolStripMenuItem5
        '
        Me.SelectColorToolStripMenuItem5.Name = "SelectColorToolStripMenuItem5"
        Me.SelectColorToolStripMenuItem5.Size = New System.Drawing.Size(156, 22)
        Me.SelectColorToolStripMenuItem5.Text = "Select Color"
        '
        'SelectedBackgroundToolStripMenuItem1
        '
        Me.SelectedBackgroundToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetTransparentToolStripMenuItem6, Me.SelectColorToolStripMenuItem6})
        Me.SelectedBackgroundToolStripMenuItem1.Name = "SelectedBackgroundToolStripMenuItem1"
        Me.SelectedBackgroundToolStripMenuItem1.Size = New System.Drawing.Size(190, 22)
        Me.SelectedBackgroundToolStripMenuItem1.Text = "Selected Background"
        '
        'SetTransparentToolStripMenuItem6
        '
        Me.SetTransparentToolStripMenuItem6.Name = "SetTransparentToolStripMenuItem6"
        Me.SetTransparentToolStripMenuItem6.Size = New System.Drawing.Size(156, 22)
        Me.SetTransparentToolStripMenuItem6.Text = "Set Transparent"
        '
        'SelectColorToolStripMenuItem6
        '
        Me.SelectColorToolStripMenuItem6.Name = "SelectColorToolStripMenuItem6"
        Me.SelectColorToolStripMenuItem6.Size = New System.Drawing.Size(156, 22)
        Me.SelectColorToolStripMenuItem6.Text = "Select Color"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(187, 6)
        '
        'SetAllToTransparentToolStripMenuItem
        '
        Me.SetAllToTransparentToolStripMenuItem.Name = "SetAllToTransparentToolStripMenuItem"
        Me.SetAllToTransparentToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.SetAllToTransparentToolStripMenuItem.Text = "Set All To Transparent"
        '
        'CheckedMarginAppearanceToolStripMenuItem
        '
        Me.CheckedMarginAppearanceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GradientBeginToolStripMenuItem, Me.GradientEndToolStripMenuItem, Me.GradientMiddleToolStripMenuItem})
        Me.CheckedMarginAppearanceToolStripMenuItem.Name = "CheckedMarginAppearanceToolStripMenuItem"
        Me.CheckedMarginAppearanceToolStripMenuItem.Size = New System.Drawing.Size(196, 19)
        Me.CheckedMarginAppearanceToolStripMenuItem.Text = "Checked Margin Appearance"
        '
        'GradientBeginToolStripMenuItem
        '
        Me.GradientBeginToolStripMenuItem.Name = "GradientBeginToolStripMenuItem"
        Me.GradientBeginToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.GradientBeginToolStripMenuItem.Text = "Gradient Begin"
        '
        'GradientEndToolStripMenuItem
        '
        Me.GradientEndToolStripMenuItem.Name = "GradientEndToolStripMenuItem"
        Me.GradientEndToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.GradientEndToolStripMenuItem.Text = "Gradient End"
        '
        'GradientMiddleToolStripMenuItem
        '
        Me.GradientMiddleToolStripMenuItem.Name = "GradientMiddleToolStripMenuItem"
        Me.GradientMiddleToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.GradientMiddleToolStripMenuItem.Text = "Gradient Middle"
        '
        'MenuItemToolStripMenuItem
        '
        Me.MenuItemToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackgroundToolStripMenuItem, Me.ForegroundToolStripMenuItem1, Me.ToolStripSeparator5, Me.SelectedBorderToolStripMenuItem, Me.BorderToolStripMenuItem2, Me.ToolStripSeparator6, Me.PressedGradientBeginToolStripMenuItem, Me.PressedGradientEndToolStripMenuItem, Me.ToolStripSeparator7, Me.SelectedGradientBeginToolStripMenuItem, Me.SelectedGradientEndToolStripMenuItem})
        Me.MenuItemToolStripMenuItem.Name = "MenuItemToolStripMenuItem"
        Me.MenuItemToolStripMenuItem.Size = New System.Drawing.Size(196, 19)
        Me.MenuItemToolStripMenuItem.Text = "Menu Appearance"
        '
        'BackgroundToolStripMenuItem
        '
        Me.BackgroundToolStripMenuItem.Name = "BackgroundToolStripMenuItem"
        Me.BackgroundToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.BackgroundToolStripMenuItem.Text = "Background"
        '
        'ForegroundToolStripMenuItem1
        '
        Me.ForegroundToolStripMenuItem1.Name = "ForegroundToolStripMenuItem1"
        Me.ForegroundToolStripMenuItem1.Size = New System.Drawing.Size(221, 22)
        Me.ForegroundToolStripMenuItem1.Text = "Foreground"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(218, 6)
        '
        'SelectedBorderToolStripMenuItem
        '
        Me.SelectedBorderToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetTransparentToolStripMenuItem1, Me.SelectColorToolStripMenuItem1})
        Me.SelectedBorderToolStripMenuItem.Name = "SelectedBorderToolStripMenuItem"
        Me.SelectedBorderToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.SelectedBorderToolStripMenuItem.Text = "Selected Focus Rectangle"
        '
        'SetTransparentToolStripMenuItem1
        '
        Me.SetTransparentToolStripMenuItem1.Name = "SetTransparentToolStripMenuItem1"
        Me.SetTransparentToolStripMenuItem1.Size = New System.Drawing.Size(156, 22)
        Me.SetTransparentToolStripMenuItem1.Text = "Set Transparent"
        '
        'SelectColorToolStripMenuItem1
        '
        Me.SelectColorToolStripMenuItem1.Name = "SelectColorToolStripMenuItem1"
        Me.SelectColorToolStripMenuItem1.Size = New System.Drawing.Size(156, 22)
        Me.SelectColorToolStripMenuItem1.Text = "Select Color"
        '
        'BorderToolStripMenuItem2
        '
        Me.BorderToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetTransparentToolStripMenuItem2, Me.SelectColorToolStripMenuItem2})
        Me.BorderToolStripMenuItem2.Name = "BorderToolStripMenuItem2"
        Me.BorderToolStripMenuItem2.Size = New System.Drawing.Size(221, 22)
        Me.BorderToolStripMenuItem2.Text = "Unselected Focus Rectangle"
        '
        'SetTransparentToolStripMenuItem2
        '
        Me.SetTransparentToolStripMenuItem2.Name = "SetTransparentToolStripMenuItem2"
        Me.SetTransparentToolStripMenuItem2.Size = New System.Drawing.Size(156, 22)
        Me.SetTransparentToolStripMenuItem2.Text = "Set Transparent"
        '
        'SelectColorToolStripMenuItem2
        '
        Me.SelectColorToolStripMenuItem2.Name = "SelectColorToolStripMenuItem2"
        Me.SelectColorToolStripMenuItem2.Size = New System.Drawing.Size(156, 22)
        Me.SelectColorToolStripMenuItem2.Text = "Select Color"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(218, 6)
        '
        'PressedGradientBeginToolStripMenuItem
        '
        Me.PressedGradientBeginToolStripMenuItem.Name = "PressedGradientBeginToolStripMenuItem"
        Me.PressedGradientBeginToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.PressedGradientBeginToolStripMenuItem.Text = "Pressed Gradient Begin"
        '
        'PressedGradientEndToolStripMenuItem
        '
        Me.PressedGradientEndToolStripMenuItem.Name = "PressedGradientEndToolStripMenuItem"
        Me.PressedGradientEndToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.PressedGradientEndToolStripMenuItem.Text = "Pressed Gradient End"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(218, 6)
        '
        'SelectedGradientBeginToolStripMenuItem
        '
        Me.SelectedGradientBeginToolStripMenuItem.Name = "SelectedGradientBeginToolStripMenuItem"
        Me.SelectedGradientBeginToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.SelectedGradientBeginToolStripMenuItem.Text = "Selected Gradient Begin"
        '
        'SelectedGradientEndToolStripMenuItem
        '
        Me.SelectedGradientEndToolStripMenuItem.Name = "SelectedGradientEndToolStripMenuItem"
        Me.SelectedGradientEndToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.SelectedGradientEndToolStripMenuItem.Text = "Selected Gradient End"
        '
        'DropdownMenuToolStripMenuItem
        '
        Me.DropdownMenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackgroundToolStripMenuItem3, Me.SeperatorToolStripMenuItem1, Me.HighlightToolStripMenuItem, Me.ThemeIconToolStripMenuItem})
        Me.DropdownMenuToolStripMenuItem.Name = "DropdownMenuToolStripMenuItem"
        Me.DropdownMenuToolStripMenuItem.Size = New System.Drawing.Size(196, 19)
        Me.DropdownMenuToolStripMenuItem.Text = "Dropdown Menu Appearance"
        '
        'BackgroundToolStripMenuItem3
        '
        Me.BackgroundToolStripMenuItem3.Name = "BackgroundToolStripMenuItem3"
        Me.BackgroundToolStripMenuItem3.Size = New System.Drawing.Size(138, 22)
        Me.BackgroundToolStripMenuItem3.Text = "Background"
        '
        'SeperatorToolStripMenuItem1
        '
        Me.SeperatorToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetTransparentToolStripMenuItem3, Me.SelectColorToolStripMenuItem3})
        Me.SeperatorToolStripMenuItem1.Name = "SeperatorToolStripMenuItem1"
        Me.SeperatorToolStripMenuItem1.Size = New System.Drawing.Size(138, 22)
        Me.SeperatorToolStripMenuItem1.Text = "Seperator"
        '
        'SetTransparentToolStripMenuItem3
        '
        Me.SetTransparentToolStripMenuItem3.Name = "SetTransparentToolStripMenuItem3"
        Me.SetTransparentToolStripMenuItem3.Size = New System.Drawing.Size(156, 22)
        Me.SetTransparentToolStripMenuItem3.Text = "Set Transparent"
        '
        'SelectColorToolStripMenuItem3
        '
        Me.SelectColorToolStripMenuItem3.Name = "SelectColorToolStripMenuItem3"
        Me.SelectColorToolStripMenuItem3.Size = New System.Drawing.Size(156, 22)
        Me.SelectColorToolStripMenuItem3.Text = "Select Color"
        '
        'HighlightToolStripMenuItem
        '
        Me.HighlightToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetTransparentToolStripMenuItem7, Me.SelectColorToolStripMenuItem7})
        Me.HighlightToolStripMenuItem.Name = "HighlightToolStripMenuItem"
        Me.HighlightToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.HighlightToolStripMenuItem.Text = "Highlight"
        '
        'SetTransparentToolStripMenuItem7
        '
        Me.SetTransparentToolStripMenuItem7.Name = "SetTransparentToolStripMenuItem7"
        Me.SetTransparentToolStripMenuItem7.Size = New System.Drawing.Size(156, 22)
        Me.SetTransparentToolStripMenuItem7.Text = "Set Transparent"
        '
        'SelectColorToolStripMenuItem7
        '
        Me.SelectColorToolStripMenuItem7.Name = "SelectColorToolStripMenuItem7"
        Me.SelectColorToolStripMenuItem7.Size = New System.Drawing.Size(156, 22)
        Me.SelectColorToolStripMenuItem7.Text = "Select Color"
        '
        'ThemeIconToolStripMenuItem
        '
        Me.ThemeIconToolStripMenuItem.Name = "ThemeIconToolStripMenuItem"
        Me.ThemeIconToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.ThemeIconToolStripMenuItem.Text = "Theme Icon"
        '
        'TabBarToolStripMenuItem
        '
        Me.TabBarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectedToolStripMenuItem2, Me.UnselectedToolStripMenuItem, Me.ForegroundColorToolStripMenuItem1, Me.UnselectedForegroundColorToolStripMenuItem})
        Me.TabBarToolStripMenuItem.Name = "TabBarToolStripMenuItem"
        Me.TabBarToolStripMenuItem.Size = New System.Drawing.Size(196, 19)
        Me.TabBarToolStripMenuItem.Text = "Tab Bar Appearance"
        '
        'SelectedToolStripMenuItem2
        '
        Me.SelectedToolStripMenuItem2.Name = "SelectedToolStripMenuItem2"
        Me.SelectedToolStripMenuItem2.Size = New System.Drawing.Size(199, 22)
        Me.SelectedToolStripMenuItem2.Text = "Selected Background"
        '
        'UnselectedToolStripMenuItem
        '
        Me.UnselectedToolStripMenuItem.Name = "UnselectedToolStripMenuItem"
        Me.UnselectedToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.UnselectedToolStripMenuItem.Text = "Unselected Background"
        '
        'ForegroundColorToolStripMenuItem1
        '
        Me.ForegroundColorToolStripMenuItem1.Name = "ForegroundColorToolStripMenuItem1"
        Me.ForegroundColorToolStripMenuItem1.Size = New System.Drawing.Size(199, 22)
        Me.ForegroundColorToolStripMenuItem1.Text = "Selected Foreground"
        '
        'UnselectedForegroundColorToolStripMenuItem
        '
        Me.UnselectedForegroundColorToolStripMenuItem.Name = "UnselectedForegroundColorToolStripMenuItem"
        Me.UnselectedForegroundColorToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.UnselectedForegroundColorToolStripMenuItem.Text = "Unselected Foreground"
        '
        'ListviewToolStripMenuItem
        '
        Me.ListviewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackgroundToolStripMenuItem1, Me.ForegroundToolStripMenuItem, Me.GridlinesToolStripMenuItem, Me.HighlightToolStripMenuItem3})
        Me.ListviewToolStripMenuItem.Name = "ListviewToolStripMenuItem"
        Me.ListviewToolStripMenuItem.Size = New System.Drawing.Size(196, 19)
        Me.ListviewToolStripMenuItem.Text = "Listview Appearance"
        '
        'BackgroundToolStripMenuItem1
        '
        Me.BackgroundToolStripMenuItem1.Name = "BackgroundToolStripMenuItem1"
        Me.BackgroundToolStripMenuItem1.Size = New System.Drawing.Size(138, 22)
        Me.BackgroundToolStripMenuItem1.Text = "Background"
        '
        'ForegroundToolStripMenuItem
        '
        Me.ForegroundToolStripMenuItem.Name = "ForegroundToolStripMenuItem"
        Me.ForegroundToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.ForegroundToolStripMenuItem.Text = "Foreground"
        '
        'GridlinesToolStripMenuItem
        '
        Me.GridlinesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetTransparentToolStripMenuItem9, Me.SelectColorToolStripMenuItem9})
        Me.GridlinesToolStripMenuItem.Name = "GridlinesToolStripMenuItem"
        Me.GridlinesToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.GridlinesToolStripMenuItem.Text = "Gridlines"
        '
        'SetTransparentToolStripMenuItem9
        '
        Me.SetTransparentToolStripMenuItem9.Name = "SetTransparentToolStripMenuItem9"
        Me.SetTransparentToolStripMenuItem9.Size = New System.Drawing.Size(156, 22)
        Me.SetTransparentToolStripMenuItem9.Text = "Set Transparent"
        '
        'SelectColorToolStripMenuItem9
        '
        Me.SelectColorToolStripMenuItem9.Name = "SelectColorToolStripMenuItem9"
        Me.SelectColorToolStripMenuItem9.Size = New System.Drawing.Size(156, 22)
        Me.SelectColorToolStripMenuItem9.Text = "Select Color"
        '
        'HighlightToolStripMenuItem3
        '
        Me.HighlightToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetTransparentToolStripMenuItem10, Me.SelectColorToolStripMenuItem10})
        Me.HighlightToolStripMenuItem3.Name = "HighlightToolStripMenuItem3"
        Me.HighlightToolStripMenuItem3.Size = New System.Drawing.Size(138, 22)
        Me.HighlightToolStripMenuItem3.Text = "Highlight"
        '
        'SetTransparentToolStripMenuItem10
        '
        Me.SetTransparentToolStripMenuItem10.Name = "SetTransparentToolStripMenuItem10"
        Me.SetTransparentToolStripMenuItem10.Size = New System.Drawing.Size(156, 22)
        Me.SetTransparentToolStripMenuItem10.Text = "Set Transparent"
        '
        'SelectColorToolStripMenuItem10
        '
        Me.SelectColorToolStripMenuItem10.Name = "SelectColorToolStripMenuItem10"
        Me.SelectColorToolStripMenuItem10.Size = New System.Drawing.Size(156, 22)
        Me.SelectColorToolStripMenuItem10.Text = "Select Color"
        '
        'FormToolStripMenuItem
        '
        Me.FormToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackgroundToolStripMenuItem2, Me.BackgroundImageToolStripMenuItem})
        Me.FormToolStripMenuItem.Name = "FormToolStripMenuItem"
        Me.FormToolStripMenuItem.Size = New System.Drawing.Size(196, 19)
        Me.FormToolStripMenuItem.Text = "Form Appearance"
        '
        'BackgroundToolStripMenuItem2
        '
        Me.BackgroundToolStripMenuItem2.Name = "BackgroundToolStripMenuItem2"
        Me.BackgroundToolStripMenuItem2.Size = New System.Drawing.Size(174, 22)
        Me.BackgroundToolStripMenuItem2.Text = "Background Color"
        '
        'BackgroundImageToolStripMenuItem
        '
        Me.BackgroundImageToolStripMenuItem.Name = "BackgroundImageToolStripMenuItem"
        Me.BackgroundImageToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.BackgroundImageToolStripMenuItem.Text = "Background Image"
        '
        'StatusStripAppearanceToolStripMenuItem
        '
        Me.StatusStripAppearanceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackgroundColorToolStripMenuItem, Me.ForegroundColorToolStripMenuItem2, Me.LocationImageToolStripMenuItem, Me.TotalGamesImageToolStripMenuItem})
        Me.StatusStripAppearanceToolStripMenuItem.Name = "StatusStripAppearanceToolStripMenuItem"
        Me.StatusStripAppearanceToolStripMenuItem.Size = New System.Drawing.Size(196, 19)
        Me.StatusStripAppearanceToolStripMenuItem.Text = "Status Strip Appearance"
        '
        'BackgroundColorToolStripMenuItem
        '
        Me.BackgroundColorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetTransparentToolStripMenuItem8, Me.SelectColorToolStripMenuItem8})
        Me.BackgroundColorToolStripMenuItem.Name = "BackgroundColorToolStripMenuItem"
        Me.BackgroundColorToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.BackgroundColorToolStripMenuItem.Text = "Background"
        '
        'SetTransparentToolStripMenuItem8
        '
        Me.SetTransparentToolStripMenuItem8.Name = "SetTransparentToolStripMenuItem8"
        Me.SetTransparentToolStripMenuItem8.Size = New System.Drawing.Size(156, 22)
        Me.SetTransparentToolStripMenuItem8.Text = "Set Transparent"
        '
        'SelectColorToolStripMenuItem8
        '
        Me.SelectColorToolStripMenuItem8.Name = "SelectColorToolStripMenuItem8"
        Me.SelectColorToolStripMenuItem8.Size = New System.Drawing.Size(156, 22)
        Me.SelectColorToolStripMenuItem8.Text = "Select Color"
        '
        'ForegroundColorToolStripMenuItem2
        '
        Me.ForegroundColorToolStripMenuItem2.Name = "ForegroundColorToolStripMenuItem2"
        Me.ForegroundColorToolStripMenuItem2.Size = New System.Drawing.Size(176, 22)
        Me.ForegroundColorToolStripMenuItem2.Text = "Foreground"
        '
        'LocationImageToolStripMenuItem
        '
        Me.LocationImageToolStripMenuItem.Name = "LocationImageToolStripMenuItem"
        Me.LocationImageToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.LocationImageToolStripMenuItem.Text = "Location Image"
        '
        'TotalGamesImageToolStripMenuItem
        '
        Me.TotalGamesImageToolStripMenuItem.Name = "TotalGamesImageToolStripMenuItem"
        Me.TotalGamesImageToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.TotalGamesImageToolStripMenuItem.Text = "Total Games Image"
        '
        'TestMenu
        '
        Me.TestMenu.Appearance = Me.TestMenuAppearance
        Me.TestMenu.BackColor = System.Drawing.Color.Transparent
        Me.TestMenu.Dock = System.Windows.Forms.DockStyle.None
        Me.TestMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.CoversToolStripMenuItem})
        Me.TestMenu.Location = New System.Drawing.Point(210, 0)
        Me.TestMenu.Name = "TestMenu"
        Me.TestMenu.Size = New System.Drawing.Size(196, 24)
        Me.TestMenu.TabIndex = 4
        Me.TestMenu.Text = "CustomizableMenuStrip1"
        '
        'TestMenuAppearance
        '
        Me.TestMenuAppearance.ButtonAppearance.CheckedAppearance.BorderHighlight = System.Drawing.Color.Transparent
        Me.TestMenuAppearance.ButtonAppearance.CheckedAppearance.Highlight = System.Drawing.Color.Transparent
        Me.TestMenuAppearance.ButtonAppearance.PressedAppearance.Border = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TestMenuAppearance.ButtonAppearance.PressedAppearance.BorderHighlight = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TestMenuAppearance.ButtonAppearance.SelectedAppearance.Border = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TestMenuAppearance.ButtonAppearance.SelectedAppearance.BorderHighlight = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TestMenuAppearance.GripAppearance.Light = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TestMenuAppearance.MenuItemAppearance.Border = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TestMenuAppearance.Preset = AppearanceControl.enumPresetStyles.Custom
        Me.TestMenuAppearance.Renderer.RoundedEdges = True
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SubitemAToolStripMenuItem, Me.ToolStripSeparator2, Me.ThemeIconToolStripMenuItem1, Me.ToolStripSeparator3, Me.CheckedSubitemToolStripMenuItem, Me.ToolStripSeparator4, Me.CheckedNoSubitemsToolStripMenuItem})
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(93, 20)
        Me.OpenToolStripMenuItem.Text = "Normal Menu"
        '
        'SubitemAToolStripMenuItem
        '
        Me.SubitemAToolStripMenuItem.Name = "SubitemAToolStripMenuItem"
        Me.SubitemAToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.SubitemAToolStripMenuItem.Text = "Normal Subitem"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(188, 6)
        '
        'ThemeIconToolStripMenuItem1
        '
        Me.ThemeIconToolStripMenuItem1.Name = "ThemeIconToolStripMenuItem1"
        Me.ThemeIconToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.ThemeIconToolStripMenuItem1.Text = "Theme Icon"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(188, 6)
        '
        'CheckedSubitemToolStripMenuItem
        '
        Me.CheckedSubitemToolStripMenuItem.Checked = True
        Me.CheckedSubitemToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckedSubitemToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SubSubitemToolStripMenuItem})
        Me.CheckedSubitemToolStripMenuItem.Name = "CheckedSubitemToolStripMenuItem"
        Me.CheckedSubitemToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.CheckedSubitemToolStripMenuItem.Text = "Checked Subitem"
        '
        'SubSubitemToolStripMenuItem
        '
        Me.SubSubitemToolStripMenuItem.Name = "SubSubitemToolStripMenuItem"
        Me.SubSubitemToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.SubSubitemToolStripMenuItem.Text = "Sub Subitem"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(188, 6)
        '
        'CheckedNoSubitemsToolStripMenuItem
        '
        Me.CheckedNoSubitemsToolStripMenuItem.Checked = True
        Me.CheckedNoSubitemsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckedNoSubitemsToolStripMenuItem.Name = "CheckedNoSubitemsToolStripMenuItem"
        Me.CheckedNoSubitemsToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.CheckedNoSubitemsToolStripMenuItem.Text = "Checked No Subitems"
        '
        'CoversToolStripMenuItem
        '
        Me.CoversToolStripMenuItem.Name = "CoversToolStripMenuItem"
        Me.CoversToolStripMenuItem.Size = New System.Drawing.Size(95, 20)
        Me.CoversToolStripMenuItem.Text = "NoDrop Menu"
        '
        'MyListView2
        '
        Me.MyListView2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.MyListView2.FullRowSelect = True
        Me.MyListView2.GridLineColor = System.Drawing.Color.Black
        Me.MyListView2.GridLines = True
        Me.MyListView2.ItemHighlightColor = System.Drawing.SystemColors.Highlight
        Me.MyListView2.ItemNotFocusedHighlighColor = System.Drawing.SystemColors.MenuBar
        Me.MyListView2.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3})
        Me.MyListView2.Location = New System.Drawing.Point(210, 173)
        Me.MyListView2.Name = "MyListView2"
        Me.MyListView2.Size = New System.Drawing.Size(223, 83)
        Me.MyListView2.TabIndex = 5
        Me.MyListView2.UseCompatibleStateImageBehavior = False
        Me.MyListView2.UseDefaultGridLines = False
        Me.MyListView2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Item A"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Item B"
        Me.ColumnHeader4.Width = 150
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.White
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(203, 275)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(338, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(140, 17)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.Text = "Location"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(140, 17)
        Me.ToolStripStatusLabel2.Spring = True
        Me.ToolStripStatusLabel2.Text = "Total Games"
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(40, 16)
        '
        'ofd4
        '
        Me.ofd4.Title = "Select Theme File"
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 19)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(221, 117)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.MyListView1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 19)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(221, 117)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'MyListView1
        '
        Me.MyListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.MyListView1.FullRowSelect = True
        Me.MyListView1.GridLineColor = System.Drawing.Color.Black
        Me.MyListView1.GridLines = True
        Me.MyListView1.ItemHighlightColor = System.Drawing.SystemColors.Highlight
        Me.MyListView1.ItemNotFocusedHighlighColor = System.Drawing.SystemColors.MenuBar
        Me.MyListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8})
        Me.MyListView1.Location = New System.Drawing.Point(0, 0)
        Me.MyListView1.Name = "MyListView1"
        Me.MyListView1.Size = New System.Drawing.Size(223, 114)
        Me.MyListView1.TabIndex = 1
        Me.MyListView1.UseCompatibleStateImageBehavior = False
        Me.MyListView1.UseDefaultGridLines = False
        Me.MyListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Item A"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Item B"
        Me.ColumnHeader2.Width = 150
        '
        'MyTabControl1
        '
        Me.MyTabControl1.Controls.Add(Me.TabPage1)
        Me.MyTabControl1.Controls.Add(Me.TabPage2)
        Me.MyTabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.MyTabControl1.HeaderAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyTabControl1.HeaderBackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.MyTabControl1.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyTabControl1.HeaderForeColor = System.Drawing.Color.Black
        Me.MyTabControl1.HeaderHeight = 90
        Me.MyTabControl1.HeaderSelectedBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.MyTabControl1.HeaderSelectedForeColor = System.Drawing.Color.Black
        Me.MyTabControl1.HeaderWidth = 15
        Me.MyTabControl1.ItemSize = New System.Drawing.Size(90, 15)
        Me.MyTabControl1.Location = New System.Drawing.Point(210, 27)
        Me.MyTabControl1.Name = "MyTabControl1"
        Me.MyTabControl1.SelectedIndex = 0
        Me.MyTabControl1.Size = New System.Drawing.Size(229, 140)
        Me.MyTabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.MyTabControl1.TabIndex = 3
        '
        'CustomThemeCreator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(541, 297)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MyListView2)
        Me.Controls.Add(Me.MyTabControl1)
        Me.Controls.Add(Me.MainMenu)
        Me.Controls.Add(Me.TestMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.TestMenu
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomThemeCreator"
        Me.ShowInTaskbar = False
        Me.Text = "Custom Theme Creator"
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.TestMenu.ResumeLayout(False)
        Me.TestMenu.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.MyTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
