Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form

    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MatchBracketsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BkMk_MenuItemClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BkMk_MenuItemSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BkMk_MenuItemGoTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBookMarkHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInvertCase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InvertCaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBar_CharDecHex As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SessionsToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusBar_Col As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TS_MenuItemCopyFileName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_MenuItemCopyPath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortLines As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInsertChar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertCharToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClearRecentFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTidy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMacros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecordMacro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveRecording As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSavedMacros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMRecent1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMRecent2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMRecent3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMRecent4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMRecent5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMRecent6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMRecent7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMRecent8 As System.Windows.Forms.ToolStripMenuItem
End Class
