Partial Class main
    Inherits System.Windows.Forms.Form

    Public WithEvents Label_Line As System.Windows.Forms.Label
    Public WithEvents Label_Type As System.Windows.Forms.Label
    Public WithEvents Label_MaxPwm As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label_Right As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label_Left As System.Windows.Forms.Label
    Public WithEvents mnu_file As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu_new As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu_open As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu_save As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu_save_as As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu_dummy0 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnu_dummy1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnu_end As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu_tool As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu_option As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu_help As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu_version As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
End Class
