Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdPreviewColor As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtPosition As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileRevert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblMetaInfo As System.Windows.Forms.Label
    Friend WithEvents lnkProperties As System.Windows.Forms.LinkLabel
    Friend WithEvents ImageList32 As System.Windows.Forms.ImageList
    Friend WithEvents mnuFileOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents picGraph As System.Windows.Forms.PictureBox
    Friend WithEvents trackProgress As System.Windows.Forms.TrackBar
    Friend WithEvents pnlMediaGraph As System.Windows.Forms.Panel
    Friend WithEvents MediaTimer As System.Windows.Forms.Timer
    Friend WithEvents chkAutoSync As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoPreview As System.Windows.Forms.CheckBox
    Friend WithEvents txtPosition2 As System.Windows.Forms.TextBox
    Friend WithEvents tmrLyrics As System.Windows.Forms.Timer
    Friend WithEvents ImageList20 As System.Windows.Forms.ImageList
    Friend WithEvents pnlMediaControls As System.Windows.Forms.Panel
    Friend WithEvents btMediaPlay As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btMediaStop As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btMediaPause As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblMediaFile As System.Windows.Forms.LinkLabel
    Friend WithEvents lblTotalTime As System.Windows.Forms.Label
    Friend WithEvents btPauseHot As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btPlayHot As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btMediaNext As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btMediaBack As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btMediaRestart As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cbMediaSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents lblSpeed As System.Windows.Forms.Label
    Friend WithEvents pnlInput As System.Windows.Forms.Panel
    Friend WithEvents lblTimeEnd As System.Windows.Forms.Label
    Friend WithEvents txtTimeEnd As System.Windows.Forms.TextBox
    Friend WithEvents lblTimeStart As System.Windows.Forms.Label
    Friend WithEvents txtTimeStart As System.Windows.Forms.TextBox
    Friend WithEvents cmdPreview As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdSetLineTime As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdApply As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtInput As System.Windows.Forms.RichTextBox
    Friend WithEvents cmLyrics As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmLyricsAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmLyricsRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmLyricsDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmLyricsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmLyricsCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
