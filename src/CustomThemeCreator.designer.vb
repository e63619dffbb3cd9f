<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomThemeCreator
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenuAppearance As Wii_Game_Manager.AppearanceControl
    Friend WithEvents MainMenu As Wii_Game_Manager.CustomizableMenuStrip
    Friend WithEvents MenuItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BorderToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PressedGradientBeginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PressedGradientEndToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedGradientBeginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedGradientEndToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnselectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ForegroundToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridlinesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HighlightToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ForegroundColorToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnselectedForegroundColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TestMenu As Wii_Game_Manager.CustomizableMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyListView2 As Wii_Game_Manager.MyListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents SubitemAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckedSubitemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestMenuAppearance As Wii_Game_Manager.AppearanceControl
    Friend WithEvents StatusStripAppearanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ForegroundColorToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocationImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TotalGamesImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportExistingThemeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveCurrentAsThemeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ofd2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ofd3 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubSubitemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckedNoSubitemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckedItemAppearanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BorderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PressedBackgroundToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedBackgroundToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTrToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectColotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTransparentToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectColorToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTransparentToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectColorToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTransparentToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectColorToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckedMarginAppearanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GradientBeginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GradientEndToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GradientMiddleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ForegroundToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedBorderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTransparentToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectColorToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTransparentToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectColorToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DropdownMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeperatorToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTransparentToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectColorToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HighlightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTransparentToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectColorToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTransparentToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectColorToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTransparentToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectColorToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTransparentToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectColorToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofd4 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ThemeIconToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofd5 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ThemeIconToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SetAllToTransparentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents MyListView1 As Wii_Game_Manager.MyListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MyTabControl1 As Wii_Game_Manager.MyTabControl
End Class
