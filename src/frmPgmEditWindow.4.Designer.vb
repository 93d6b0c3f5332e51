Partial Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuMRecent9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClearRecentMacros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mrCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mrRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mrCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConvert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenBackupFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents convertWin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents convertUnix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents convertMac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusBar_Win As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBar_UTF As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTrim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLanguage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblCloseRTB As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuZoom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuZoomIn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoomOut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpellToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuSpellCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSpellDictionaries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSpare39 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSpare40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSpare41 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_MenuItemSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWordWrapAuto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator

End Class
