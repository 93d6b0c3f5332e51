Partial Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPgmEditWindow))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblNewVersion = New System.Windows.Forms.LinkLabel()
        Me.FileListBox = New System.Windows.Forms.ListBox()
        Me.PictureBox_ArrowDown = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rtbTemplate = New System.Windows.Forms.RichTextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.DateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DateTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MatchBracketsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.LowerCaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpperCaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProperCaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvertCaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteEndWordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteEndLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.CommentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.TransposeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WordWrapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertCharToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.UnDoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReDoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusBar_Ln = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBar_Col = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBar_Lines = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBar_Chars = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBar_CharDecHex = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBar_Count = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DebugTime1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DebugTime2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBar_Win = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBar_UTF = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBar_Insert = New System.Windows.Forms.ToolStripStatusLabel()
        Me.WordDictionary = New NetSpell.SpellChecker.Dictionary.WordDictionary(Me.components)
        Me.SpellChecker = New NetSpell.SpellChecker.Spelling(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuConvert = New System.Windows.Forms.ToolStripMenuItem()
        Me.convertWin = New System.Windows.Forms.ToolStripMenuItem()
        Me.convertUnix = New System.Windows.Forms.ToolStripMenuItem()
        Me.convertMac = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenBackupFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenKeywords = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenWith = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLock = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSessions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDebug = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRecent1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecent9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearRecentFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDateTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLowerCase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpperCase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProperCase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInvertCase = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDeleteToWordEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteToLineEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommentSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTranspose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWordWrap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertChar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMatchBrackets = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHighlight = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFindNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGoTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTitlePath = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTitleFirstLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuA_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLineNumbers = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuZoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomIn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoom100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWordWrapAuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHexView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuColors = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCustomize = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortLines = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpellCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpellDictionaries = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTidy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTrim = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuASCII = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCalculator = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNotepad = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuW3schools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpare39 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpare40 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpare41 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMacros = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecordMacro = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlayMacro = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveRecording = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSavedMacros = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMRecent1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMRecent2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMRecent3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMRecent4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMRecent5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMRecent6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMRecent7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMRecent8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMRecent9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearRecentMacros = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPgmEditHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBookMarkHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindReplaceHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRegExExamples = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShortcutKeys = New System.Windows.Forms.ToolStripMenuItem()
        Me.separator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPgmEditWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTechSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCredits = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAboutEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BkMk_MenuItemSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.BkMk_MenuItemClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.BkMk_MenuItemGoTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.SessionsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OptionsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveAllToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CopyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PasteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.UnDoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ReDoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DateToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DateTimeToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.SpellToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ColorsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.MatchBracketsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.HighLightToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.FindToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ReplaceToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.FindNextToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.FileFindToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.FileReplaceToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.PageSetupToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintPreviewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.lblCloseRTB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.BookSetToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.BookClrToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk1ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk2ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk3ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk4ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk5ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk6ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk7ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk8ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk9ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk10ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk11ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk12ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk13ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk14ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Bk15ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TS_MenuItemClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS_MenuItemSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS_MenuItemExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS_MenuItemOpenWith = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS_MenuItemCopyFileName = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS_MenuItemCopyPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tab1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblTest = New System.Windows.Forms.Label()
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pb15 = New System.Windows.Forms.PictureBox()
        Me.pb14 = New System.Windows.Forms.PictureBox()
        Me.pb13 = New System.Windows.Forms.PictureBox()
        Me.pb12 = New System.Windows.Forms.PictureBox()
        Me.pb11 = New System.Windows.Forms.PictureBox()
        Me.pb10 = New System.Windows.Forms.PictureBox()
        Me.lblCurrLine = New System.Windows.Forms.Label()
        Me.pb9 = New System.Windows.Forms.PictureBox()
        Me.pb8 = New System.Windows.Forms.PictureBox()
        Me.pb7 = New System.Windows.Forms.PictureBox()
        Me.pb3 = New System.Windows.Forms.PictureBox()
        Me.pb1 = New System.Windows.Forms.PictureBox()
        Me.pb5 = New System.Windows.Forms.PictureBox()
        Me.pb6 = New System.Windows.Forms.PictureBox()
        Me.pb2 = New System.Windows.Forms.PictureBox()
        Me.pb4 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mrRun = New System.Windows.Forms.ToolStripMenuItem()
        Me.mrCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mrCancel = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.PictureBox_ArrowDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.MenuStrip2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.pb15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip4.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNewVersion
        '
        Me.lblNewVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNewVersion.AutoSize = True
        Me.lblNewVersion.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewVersion.Location = New System.Drawing.Point(933, 5)
        Me.lblNewVersion.Name = "lblNewVersion"
        Me.lblNewVersion.Size = New System.Drawing.Size(116, 14)
        Me.lblNewVersion.TabIndex = 61
        Me.lblNewVersion.TabStop = True
        Me.lblNewVersion.Text = "New Version Available"
        Me.ToolTip1.SetToolTip(Me.lblNewVersion, "Open web site Download Links page")
        Me.lblNewVersion.Visible = False
        '
        'FileListBox
        '
        Me.FileListBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileListBox.BackColor = System.Drawing.Color.White
        Me.FileListBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FileListBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FileListBox.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileListBox.FormattingEnabled = True
        Me.FileListBox.HorizontalScrollbar = True
        Me.FileListBox.ItemHeight = 15
        Me.FileListBox.Items.AddRange(New Object() {"0", "1", "2", "frmPgmEditWindow.Designer.vb"})
        Me.FileListBox.Location = New System.Drawing.Point(619, -1)
        Me.FileListBox.Name = "FileListBox"
        Me.FileListBox.Size = New System.Drawing.Size(460, 227)
        Me.FileListBox.Sorted = True
        Me.FileListBox.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.FileListBox, "Click to select and open file")
        Me.FileListBox.Visible = False
        '
        'PictureBox_ArrowDown
        '
        Me.PictureBox_ArrowDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox_ArrowDown.BackColor = System.Drawing.Color.Black
        Me.PictureBox_ArrowDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox_ArrowDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_ArrowDown.Image = CType(resources.GetObject("PictureBox_ArrowDown.Image"), System.Drawing.Image)
        Me.PictureBox_ArrowDown.InitialImage = CType(resources.GetObject("PictureBox_ArrowDown.InitialImage"), System.Drawing.Image)
        Me.PictureBox_ArrowDown.Location = New System.Drawing.Point(1077, 54)
        Me.PictureBox_ArrowDown.Name = "PictureBox_ArrowDown"
        Me.PictureBox_ArrowDown.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox_ArrowDown.TabIndex = 5
        Me.PictureBox_ArrowDown.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_ArrowDown, "File List")
        '
        'Panel1
        '
        Me.Panel1.AllowDrop = True
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.FileListBox)
        Me.Panel1.Controls.Add(Me.rtbTemplate)
        Me.Panel1.Location = New System.Drawing.Point(20, 77)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1097, 531)
        Me.Panel1.TabIndex = 95
        Me.ToolTip1.SetToolTip(Me.Panel1, "Please open a file")
        '
        'rtbTemplate
        '
        Me.rtbTemplate.AcceptsTab = True
        Me.rtbTemplate.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.rtbTemplate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbTemplate.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rtbTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbTemplate.EnableAutoDragDrop = True
        Me.rtbTemplate.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbTemplate.HideSelection = False
        Me.rtbTemplate.Location = New System.Drawing.Point(0, 0)
        Me.rtbTemplate.Name = "rtbTemplate"
        Me.rtbTemplate.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedBoth
        Me.rtbTemplate.Size = New System.Drawing.Size(1097, 531)
        Me.rtbTemplate.TabIndex = 0
        Me.rtbTemplate.TabStop = False
        Me.rtbTemplate.Text = "rtbTemplate"
        Me.rtbTemplate.WordWrap = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.SelectAllToolStripMenuItem, Me.ToolStripSeparator34, Me.DateToolStripMenuItem, Me.DateTimeToolStripMenuItem, Me.MatchBracketsToolStripMenuItem, Me.ToolStripSeparator7, Me.LowerCaseToolStripMenuItem, Me.UpperCaseToolStripMenuItem, Me.ProperCaseToolStripMenuItem, Me.InvertCaseToolStripMenuItem, Me.ToolStripSeparator8, Me.DeleteEndWordToolStripMenuItem, Me.DeleteEndLineToolStripMenuItem, Me.DeleteLineToolStripMenuItem, Me.ToolStripSeparator26, Me.CommentToolStripMenuItem, Me.SelectLineToolStripMenuItem, Me.ToolStripSeparator27, Me.TransposeToolStripMenuItem, Me.WordWrapToolStripMenuItem, Me.InsertCharToolStripMenuItem, Me.ToolStripSeparator15, Me.UnDoToolStripMenuItem, Me.ReDoToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(289, 502)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(285, 6)
        '
        'DateToolStripMenuItem
        '
        Me.DateToolStripMenuItem.Name = "DateToolStripMenuItem"
        Me.DateToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.DateToolStripMenuItem.Text = "Date"
        Me.DateToolStripMenuItem.ToolTipText = "Insert date"
        '
        'DateTimeToolStripMenuItem
        '
        Me.DateTimeToolStripMenuItem.Name = "DateTimeToolStripMenuItem"
        Me.DateTimeToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.DateTimeToolStripMenuItem.Text = "Date and Time"
        Me.DateTimeToolStripMenuItem.ToolTipText = "Insert date & time"
        '
        'MatchBracketsToolStripMenuItem
        '
        Me.MatchBracketsToolStripMenuItem.Name = "MatchBracketsToolStripMenuItem"
        Me.MatchBracketsToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.MatchBracketsToolStripMenuItem.Text = "Match Brackets"
        Me.MatchBracketsToolStripMenuItem.ToolTipText = "Match brackets:  ()  {}  []  <>   /* */   <!-- -->"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(285, 6)
        '
        'LowerCaseToolStripMenuItem
        '
        Me.LowerCaseToolStripMenuItem.Name = "LowerCaseToolStripMenuItem"
        Me.LowerCaseToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.LowerCaseToolStripMenuItem.Text = "lower case"
        Me.LowerCaseToolStripMenuItem.ToolTipText = "change case of selected text"
        '
        'UpperCaseToolStripMenuItem
        '
        Me.UpperCaseToolStripMenuItem.Name = "UpperCaseToolStripMenuItem"
        Me.UpperCaseToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.UpperCaseToolStripMenuItem.Text = "UPPER case"
        Me.UpperCaseToolStripMenuItem.ToolTipText = "change case of selected text"
        '
        'ProperCaseToolStripMenuItem
        '
        Me.ProperCaseToolStripMenuItem.Name = "ProperCaseToolStripMenuItem"
        Me.ProperCaseToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.ProperCaseToolStripMenuItem.Text = "Proper case"
        Me.ProperCaseToolStripMenuItem.ToolTipText = "change case of selected text"
        '
        'InvertCaseToolStripMenuItem
        '
        Me.InvertCaseToolStripMenuItem.Name = "InvertCaseToolStripMenuItem"
        Me.InvertCaseToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.InvertCaseToolStripMenuItem.Text = "Invert Case"
        Me.InvertCaseToolStripMenuItem.ToolTipText = "Invert/toggle case of selected text"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(285, 6)
        '
        'DeleteEndWordToolStripMenuItem
        '
        Me.DeleteEndWordToolStripMenuItem.Name = "DeleteEndWordToolStripMenuItem"
        Me.DeleteEndWordToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.DeleteEndWordToolStripMenuItem.Text = "Delete to end of word"
        '
        'DeleteEndLineToolStripMenuItem
        '
        Me.DeleteEndLineToolStripMenuItem.Name = "DeleteEndLineToolStripMenuItem"
        Me.DeleteEndLineToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.DeleteEndLineToolStripMenuItem.Text = "Delete to end of line"
        '
        'DeleteLineToolStripMenuItem
        '
        Me.DeleteLineToolStripMenuItem.Name = "DeleteLineToolStripMenuItem"
        Me.DeleteLineToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.DeleteLineToolStripMenuItem.Text = "Delete line"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(285, 6)
        '
        'CommentToolStripMenuItem
        '
        Me.CommentToolStripMenuItem.Name = "CommentToolStripMenuItem"
        Me.CommentToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.CommentToolStripMenuItem.Text = "Comment/UnComment line or selection"
        '
        'SelectLineToolStripMenuItem
        '
        Me.SelectLineToolStripMenuItem.Name = "SelectLineToolStripMenuItem"
        Me.SelectLineToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.SelectLineToolStripMenuItem.Text = "Select line"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(285, 6)
        '
        'TransposeToolStripMenuItem
        '
        Me.TransposeToolStripMenuItem.Name = "TransposeToolStripMenuItem"
        Me.TransposeToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.TransposeToolStripMenuItem.Text = "Transpose characters"
        Me.TransposeToolStripMenuItem.ToolTipText = "swap the two characters following the Caret"
        '
        'WordWrapToolStripMenuItem
        '
        Me.WordWrapToolStripMenuItem.Name = "WordWrapToolStripMenuItem"
        Me.WordWrapToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.WordWrapToolStripMenuItem.Text = "Word wrap"
        Me.WordWrapToolStripMenuItem.ToolTipText = "Wrap text at WordWrap margin"
        '
        'InsertCharToolStripMenuItem
        '
        Me.InsertCharToolStripMenuItem.Name = "InsertCharToolStripMenuItem"
        Me.InsertCharToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.InsertCharToolStripMenuItem.Text = "Insert Character/Symbol"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(285, 6)
        '
        'UnDoToolStripMenuItem
        '
        Me.UnDoToolStripMenuItem.Name = "UnDoToolStripMenuItem"
        Me.UnDoToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.UnDoToolStripMenuItem.Text = "UnDo"
        '
        'ReDoToolStripMenuItem
        '
        Me.ReDoToolStripMenuItem.Name = "ReDoToolStripMenuItem"
        Me.ReDoToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.ReDoToolStripMenuItem.Text = "ReDo"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.White
        Me.StatusStrip1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusBar_Ln, Me.StatusBar_Col, Me.StatusBar_Lines, Me.StatusBar_Chars, Me.StatusBar_CharDecHex, Me.StatusBar_Count, Me.DebugTime1, Me.DebugTime2, Me.StatusBar_Win, Me.StatusBar_UTF, Me.StatusBar_Insert})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 611)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.ShowItemToolTips = True
        Me.StatusStrip1.Size = New System.Drawing.Size(1117, 22)
        Me.StatusStrip1.TabIndex = 51
        Me.StatusStrip1.Text = "StatusStrip1"
        Me.ToolTip1.SetToolTip(Me.StatusStrip1, "Status Bar")
        '
        'StatusBar_Ln
        '
        Me.StatusBar_Ln.Margin = New System.Windows.Forms.Padding(4, 1, 0, 3)
        Me.StatusBar_Ln.Name = "StatusBar_Ln"
        Me.StatusBar_Ln.Size = New System.Drawing.Size(32, 18)
        Me.StatusBar_Ln.Text = "Ln 1"
        Me.StatusBar_Ln.ToolTipText = "Caret position (Line number)"
        '
        'StatusBar_Col
        '
        Me.StatusBar_Col.Margin = New System.Windows.Forms.Padding(4, 1, 0, 3)
        Me.StatusBar_Col.Name = "StatusBar_Col"
        Me.StatusBar_Col.Size = New System.Drawing.Size(38, 18)
        Me.StatusBar_Col.Text = "Col 1"
        Me.StatusBar_Col.ToolTipText = "Caret position (Column number)"
        '
        'StatusBar_Lines
        '
        Me.StatusBar_Lines.BackColor = System.Drawing.Color.White
        Me.StatusBar_Lines.Margin = New System.Windows.Forms.Padding(30, 1, 0, 3)
        Me.StatusBar_Lines.Name = "StatusBar_Lines"
        Me.StatusBar_Lines.Size = New System.Drawing.Size(37, 18)
        Me.StatusBar_Lines.Text = "Lines"
        Me.StatusBar_Lines.ToolTipText = "Lines selected"
        '
        'StatusBar_Chars
        '
        Me.StatusBar_Chars.BackColor = System.Drawing.Color.White
        Me.StatusBar_Chars.Margin = New System.Windows.Forms.Padding(6, 1, 0, 3)
        Me.StatusBar_Chars.Name = "StatusBar_Chars"
        Me.StatusBar_Chars.Size = New System.Drawing.Size(41, 18)
        Me.StatusBar_Chars.Text = "Chars"
        Me.StatusBar_Chars.ToolTipText = "Characters selected"
        '
        'StatusBar_CharDecHex
        '
        Me.StatusBar_CharDecHex.BackColor = System.Drawing.Color.White
        Me.StatusBar_CharDecHex.Margin = New System.Windows.Forms.Padding(30, 1, 0, 3)
        Me.StatusBar_CharDecHex.Name = "StatusBar_CharDecHex"
        Me.StatusBar_CharDecHex.Size = New System.Drawing.Size(100, 18)
        Me.StatusBar_CharDecHex.Text = "Char: A 65 (x41)"
        Me.StatusBar_CharDecHex.ToolTipText = "Caret character code: Decimal (Hexadecimal)"
        '
        'StatusBar_Count
        '
        Me.StatusBar_Count.Margin = New System.Windows.Forms.Padding(20, 1, 0, 3)
        Me.StatusBar_Count.Name = "StatusBar_Count"
        Me.StatusBar_Count.Size = New System.Drawing.Size(25, 18)
        Me.StatusBar_Count.Text = "cnt"
        '
        'DebugTime1
        '
        Me.DebugTime1.Margin = New System.Windows.Forms.Padding(20, 1, 0, 3)
        Me.DebugTime1.Name = "DebugTime1"
        Me.DebugTime1.Size = New System.Drawing.Size(60, 18)
        Me.DebugTime1.Text = "secs db1"
        '
        'DebugTime2
        '
        Me.DebugTime2.Margin = New System.Windows.Forms.Padding(20, 1, 0, 3)
        Me.DebugTime2.Name = "DebugTime2"
        Me.DebugTime2.Size = New System.Drawing.Size(60, 18)
        Me.DebugTime2.Text = "secs db2"
        '
        'StatusBar_Win
        '
        Me.StatusBar_Win.Margin = New System.Windows.Forms.Padding(20, 1, 0, 3)
        Me.StatusBar_Win.Name = "StatusBar_Win"
        Me.StatusBar_Win.Size = New System.Drawing.Size(30, 18)
        Me.StatusBar_Win.Text = "Win"
        Me.StatusBar_Win.ToolTipText = "File format"
        '
        'StatusBar_UTF
        '
        Me.StatusBar_UTF.Margin = New System.Windows.Forms.Padding(0, 1, 0, 3)
        Me.StatusBar_UTF.Name = "StatusBar_UTF"
        Me.StatusBar_UTF.Size = New System.Drawing.Size(36, 18)
        Me.StatusBar_UTF.Text = "ANSI"
        Me.StatusBar_UTF.ToolTipText = "File encoding"
        '
        'StatusBar_Insert
        '
        Me.StatusBar_Insert.Margin = New System.Windows.Forms.Padding(30, 1, 0, 3)
        Me.StatusBar_Insert.Name = "StatusBar_Insert"
        Me.StatusBar_Insert.Size = New System.Drawing.Size(Recent_Doc_Start, 18)
        Me.StatusBar_Insert.Text = "Insert/Overwrite"
        Me.StatusBar_Insert.ToolTipText = "Insert/Overwrite text"
        '
        'SpellChecker
        '
        Me.SpellChecker.Dictionary = Nothing
        '
        'MainMenu1
        '
        Me.MainMenu1.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuSearch, Me.mnuView, Me.mnuTools, Me.mnuMacros, Me.mnuHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.ShowItemToolTips = True
        Me.MainMenu1.Size = New System.Drawing.Size(1117, 24)
        Me.MainMenu1.TabIndex = 1
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.mnuSaveAll, Me.mnuClose, Me.mnuCloseAll, Me.ToolStripSeparator6, Me.mnuConvert, Me.ToolStripSeparator32, Me.mnuOpenBackupFiles, Me.mnuOpenKeywords, Me.ToolStripSeparator5, Me.mnuExplorer, Me.mnuOpenWith, Me.mnuLock, Me.ToolStripSeparator1, Me.mnuPageSetup, Me.mnuPrintPreview, Me.mnuPrint, Me.ToolStripSeparator13, Me.mnuSessions, Me.mnuRestore, Me.mnuDebug, Me.ToolStripSeparator20, Me.mnuRecent1, Me.mnuRecent2, Me.mnuRecent3, Me.mnuRecent4, Me.mnuRecent5, Me.mnuRecent6, Me.mnuRecent7, Me.mnuRecent8, Me.mnuRecent9, Me.mnuClearRecentFiles, Me.ToolStripSeparator24, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(202, 22)
        Me.mnuNew.Text = "&New"
        Me.mnuNew.ToolTipText = "New file"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(202, 22)
        Me.mnuOpen.Text = "&Open"
        Me.mnuOpen.ToolTipText = "Open file"
        '
        'mnuSave
        '
        Me.mnuSave.Enabled = False
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(202, 22)
        Me.mnuSave.Text = "&Save"
        Me.mnuSave.ToolTipText = "Save file changes"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Size = New System.Drawing.Size(202, 22)
        Me.mnuSaveAs.Text = "Save &As"
        Me.mnuSaveAs.ToolTipText = "Save file As"
        '
        'mnuSaveAll
        '
        Me.mnuSaveAll.Name = "mnuSaveAll"
        Me.mnuSaveAll.Size = New System.Drawing.Size(202, 22)
        Me.mnuSaveAll.Text = "Sa&ve All"
        Me.mnuSaveAll.ToolTipText = "Save all file changes"
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(202, 22)
        Me.mnuClose.Text = "&Close"
        Me.mnuClose.ToolTipText = "Close selected file"
        '
        'mnuCloseAll
        '
        Me.mnuCloseAll.Name = "mnuCloseAll"
        Me.mnuCloseAll.Size = New System.Drawing.Size(202, 22)
        Me.mnuCloseAll.Text = "Close Al&l"
        Me.mnuCloseAll.ToolTipText = "Close All files"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(199, 6)
        '
        'mnuConvert
        '
        Me.mnuConvert.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.convertWin, Me.convertUnix, Me.convertMac})
        Me.mnuConvert.Name = "mnuConvert"
        Me.mnuConvert.Size = New System.Drawing.Size(202, 22)
        Me.mnuConvert.Tag = "skip"
        Me.mnuConvert.Text = "Conver&t file format"
        '
        'convertWin
        '
        Me.convertWin.Name = "convertWin"
        Me.convertWin.Size = New System.Drawing.Size(205, 22)
        Me.convertWin.Text = "Save as &Windows (CR LF)"
        Me.convertWin.ToolTipText = "convert to Windows format"
        '
        'convertUnix
        '
        Me.convertUnix.Name = "convertUnix"
        Me.convertUnix.Size = New System.Drawing.Size(205, 22)
        Me.convertUnix.Text = "Save as &Unix (LF)"
        Me.convertUnix.ToolTipText = "convert to Unix format"
        '
        'convertMac
        '
        Me.convertMac.Name = "convertMac"
        Me.convertMac.Size = New System.Drawing.Size(205, 22)
        Me.convertMac.Text = "Save as &Mac (CR)"
        Me.convertMac.ToolTipText = "convert to Mac format"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(199, 6)
        '
        'mnuOpenBackupFiles
        '
        Me.mnuOpenBackupFiles.Name = "mnuOpenBackupFiles"
        Me.mnuOpenBackupFiles.Size = New System.Drawing.Size(202, 22)
        Me.mnuOpenBackupFiles.Tag = ""
        Me.mnuOpenBackupFiles.Text = "Open &BackupFiles folder"
        '
        'mnuOpenKeywords
        '
        Me.mnuOpenKeywords.Name = "mnuOpenKeywords"
        Me.mnuOpenKeywords.Size = New System.Drawing.Size(202, 22)
        Me.mnuOpenKeywords.Text = "Open &KeyWords folder"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(199, 6)
        '
        'mnuExplorer
        '
        Me.mnuExplorer.Name = "mnuExplorer"
        Me.mnuExplorer.Size = New System.Drawing.Size(202, 22)
        Me.mnuExplorer.Text = "&Explorer"
        Me.mnuExplorer.ToolTipText = "Open File Explorer to selected file.  Explorer's right-click menu includes Open," & _
            " Open with ... Properties"
        '
        'mnuOpenWith
        '
        Me.mnuOpenWith.Name = "mnuOpenWith"
        Me.mnuOpenWith.Size = New System.Drawing.Size(202, 22)
        Me.mnuOpenWith.Text = "Open wit&h"
        Me.mnuOpenWith.ToolTipText = "Open selected file with default application (such as HTML browser) or Run applic" & _
            "ation (eg .exe)"
        '
        'mnuLock
        '
        Me.mnuLock.Name = "mnuLock"
        Me.mnuLock.Size = New System.Drawing.Size(202, 22)
        Me.mnuLock.Tag = ""
        Me.mnuLock.Text = "Lock"
        Me.mnuLock.ToolTipText = "Lock text of selected file (prevent edit changes)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(199, 6)
        '
        'mnuPageSetup
        '
        Me.mnuPageSetup.Name = "mnuPageSetup"
        Me.mnuPageSetup.Size = New System.Drawing.Size(202, 22)
        Me.mnuPageSetup.Text = "Page Set&up"
        '
        'mnuPrintPreview
        '
        Me.mnuPrintPreview.Name = "mnuPrintPreview"
        Me.mnuPrintPreview.Size = New System.Drawing.Size(202, 22)
        Me.mnuPrintPreview.Tag = ""
        Me.mnuPrintPreview.Text = "Print Previe&w"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(202, 22)
        Me.mnuPrint.Text = "&Print"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(199, 6)
        '
        'mnuSessions
        '
        Me.mnuSessions.Name = "mnuSessions"
        Me.mnuSessions.Size = New System.Drawing.Size(202, 22)
        Me.mnuSessions.Tag = ""
        Me.mnuSessions.Text = "Sess&ions"
        Me.mnuSessions.ToolTipText = "Create, edit, open or delete a session"
        '
        'mnuRestore
        '
        Me.mnuRestore.Name = "mnuRestore"
        Me.mnuRestore.Size = New System.Drawing.Size(202, 22)
        Me.mnuRestore.Tag = ""
        Me.mnuRestore.Text = "&Restore Settings"
        Me.mnuRestore.ToolTipText = "Restore a previous collection of settings"
        '
        'mnuDebug
        '
        Me.mnuDebug.Name = "mnuDebug"
        Me.mnuDebug.Size = New System.Drawing.Size(202, 22)
        Me.mnuDebug.Tag = "skip"
        Me.mnuDebug.Text = "&Debug Window"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(199, 6)
        '
        'mnuRecent1
        '
        Me.mnuRecent1.Name = "mnuRecent1"
        Me.mnuRecent1.Size = New System.Drawing.Size(202, 22)
        Me.mnuRecent1.Tag = "skip"
        Me.mnuRecent1.Text = "1"
        Me.mnuRecent1.ToolTipText = "Open file"
        '
        'mnuRecent2
        '
        Me.mnuRecent2.Name = "mnuRecent2"
        Me.mnuRecent2.Size = New System.Drawing.Size(202, 22)
        Me.mnuRecent2.Tag = "skip"
        Me.mnuRecent2.Text = "2"
        Me.mnuRecent2.ToolTipText = "Open file"
        '
        'mnuRecent3
        '
        Me.mnuRecent3.Name = "mnuRecent3"
        Me.mnuRecent3.Size = New System.Drawing.Size(202, 22)
        Me.mnuRecent3.Tag = "skip"
        Me.mnuRecent3.Text = "3"
        Me.mnuRecent3.ToolTipText = "Open file"
        '
        'mnuRecent4
        '
        Me.mnuRecent4.Name = "mnuRecent4"
        Me.mnuRecent4.Size = New System.Drawing.Size(202, 22)
        Me.mnuRecent4.Tag = "skip"
        Me.mnuRecent4.Text = "4"
        Me.mnuRecent4.ToolTipText = "Open file"
        '
        'mnuRecent5
        '
        Me.mnuRecent5.Name = "mnuRecent5"
        Me.mnuRecent5.Size = New System.Drawing.Size(202, 22)
        Me.mnuRecent5.Tag = "skip"
        Me.mnuRecent5.Text = "5"
        Me.mnuRecent5.ToolTipText = "Open file"
        '
        'mnuRecent6
        '
        Me.mnuRecent6.Name = "mnuRecent6"
        Me.mnuRecent6.Size = New System.Drawing.Size(202, 22)
        Me.mnuRecent6.Tag = "skip"
        Me.mnuRecent6.Text = "6"
        Me.mnuRecent6.ToolTipText = "Open file"
        '
        'mnuRecent7
        '
        Me.mnuRecent7.Name = "mnuRecent7"
        Me.mnuRecent7.Size = New System.Drawing.Size(202, 22)
        Me.mnuRecent7.Tag = "skip"
        Me.mnuRecent7.Text = "7"
        Me.mnuRecent7.ToolTipText = "Open file"
        '
        'mnuRecent8
        '
        Me.mnuRecent8.Name = "mnuRecent8"
        Me.mnuRecent8.Size = New System.Drawing.Size(202, 22)
        Me.mnuRecent8.Tag = "skip"
        Me.mnuRecent8.Text = "8"
        Me.mnuRecent8.ToolTipText = "Open file"
        '
        'mnuRecent9
        '
        Me.mnuRecent9.Name = "mnuRecent9"
        Me.mnuRecent9.Size = New System.Drawing.Size(202, 22)
        Me.mnuRecent9.Tag = "skip"
        Me.mnuRecent9.Text = "9"
        Me.mnuRecent9.ToolTipText = "Open file"
        '
        'mnuClearRecentFiles
        '
        Me.mnuClearRecentFiles.Name = "mnuClearRecentFiles"
        Me.mnuClearRecentFiles.Size = New System.Drawing.Size(202, 22)
        Me.mnuClearRecentFiles.Tag = "skip"
        Me.mnuClearRecentFiles.Text = "Clear Recent &File List"
        Me.mnuClearRecentFiles.ToolTipText = "Clear list of recently-opened files"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(199, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(202, 22)
        Me.mnuExit.Text = "Save and E&xit"
        Me.mnuExit.ToolTipText = "Save (if necessary) and Close the application"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.mnuSelectAll, Me.ToolStripSeparator31, Me.mnuDate, Me.mnuDateTime, Me.ToolStripSeparator9, Me.mnuLowerCase, Me.mnuUpperCase, Me.mnuProperCase, Me.mnuInvertCase, Me.ToolStripSeparator10, Me.mnuDeleteToWordEnd, Me.mnuDeleteToLineEnd, Me.mnuDeleteLine, Me.mnuCommentSeparator, Me.mnuComment, Me.mnuSelectLine, Me.ToolStripSeparator12, Me.mnuTranspose, Me.mnuWordWrap, Me.mnuInsertChar, Me.ToolStripSeparator2, Me.mnuUndo, Me.mnuRedo})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuCut
        '
        Me.mnuCut.Enabled = False
        Me.mnuCut.Name = "mnuCut"
        Me.mnuCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuCut.Size = New System.Drawing.Size(202, 22)
        Me.mnuCut.Tag = "skip"
        Me.mnuCut.Text = "Cu&t"
        '
        'mnuCopy
        '
        Me.mnuCopy.Enabled = False
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(202, 22)
        Me.mnuCopy.Tag = "skip"
        Me.mnuCopy.Text = "&Copy"
        '
        'mnuPaste
        '
        Me.mnuPaste.Enabled = False
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuPaste.Size = New System.Drawing.Size(202, 22)
        Me.mnuPaste.Tag = "skip"
        Me.mnuPaste.Text = "&Paste"
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Enabled = False
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSelectAll.Size = New System.Drawing.Size(202, 22)
        Me.mnuSelectAll.Tag = "skip"
        Me.mnuSelectAll.Text = "Select &All"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(199, 6)
        '
        'mnuDate
        '
        Me.mnuDate.Name = "mnuDate"
        Me.mnuDate.Size = New System.Drawing.Size(202, 22)
        Me.mnuDate.Text = "&Date"
        Me.mnuDate.ToolTipText = "Insert date"
        '
        'mnuDateTime
        '
        Me.mnuDateTime.Name = "mnuDateTime"
        Me.mnuDateTime.Size = New System.Drawing.Size(202, 22)
        Me.mnuDateTime.Text = "Date and T&ime"
        Me.mnuDateTime.ToolTipText = "Insert date & time"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(199, 6)
        '
        'mnuLowerCase
        '
        Me.mnuLowerCase.Name = "mnuLowerCase"
        Me.mnuLowerCase.Size = New System.Drawing.Size(202, 22)
        Me.mnuLowerCase.Text = "&lower case"
        Me.mnuLowerCase.ToolTipText = "change case of selected text"
        '
        'mnuUpperCase
        '
        Me.mnuUpperCase.Name = "mnuUpperCase"
        Me.mnuUpperCase.Size = New System.Drawing.Size(202, 22)
        Me.mnuUpperCase.Text = "&UPPER case"
        Me.mnuUpperCase.ToolTipText = "change case of selected text"
        '
        'mnuProperCase
        '
        Me.mnuProperCase.Name = "mnuProperCase"
        Me.mnuProperCase.Size = New System.Drawing.Size(202, 22)
        Me.mnuProperCase.Text = "P&roper case"
        Me.mnuProperCase.ToolTipText = "change case of selected text"
        '
        'mnuInvertCase
        '
        Me.mnuInvertCase.Name = "mnuInvertCase"
        Me.mnuInvertCase.Size = New System.Drawing.Size(202, 22)
        Me.mnuInvertCase.Text = "In&vert case"
        Me.mnuInvertCase.ToolTipText = "Invert/toggle case of selected text"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(199, 6)
        '
        'mnuDeleteToWordEnd
        '
        Me.mnuDeleteToWordEnd.Name = "mnuDeleteToWordEnd"
        Me.mnuDeleteToWordEnd.Size = New System.Drawing.Size(202, 22)
        Me.mnuDeleteToWordEnd.Text = "Delete t&o end of word"
        '
        'mnuDeleteToLineEnd
        '
        Me.mnuDeleteToLineEnd.Name = "mnuDeleteToLineEnd"
        Me.mnuDeleteToLineEnd.Size = New System.Drawing.Size(202, 22)
        Me.mnuDeleteToLineEnd.Text = "Delete to e&nd of line"
        '
        'mnuDeleteLine
        '
        Me.mnuDeleteLine.Name = "mnuDeleteLine"
        Me.mnuDeleteLine.Size = New System.Drawing.Size(202, 22)
        Me.mnuDeleteLine.Text = "D&elete line"
        '
        'mnuCommentSeparator
        '
        Me.mnuCommentSeparator.Name = "mnuCommentSeparator"
        Me.mnuCommentSeparator.Size = New System.Drawing.Size(199, 6)
        '
        'mnuComment
        '
        Me.mnuComment.Name = "mnuComment"
        Me.mnuComment.Size = New System.Drawing.Size(202, 22)
        Me.mnuComment.Text = "Co&mment/UnComment"
        Me.mnuComment.ToolTipText = "Comment/UnComment line or selection"
        '
        'mnuSelectLine
        '
        Me.mnuSelectLine.Name = "mnuSelectLine"
        Me.mnuSelectLine.Size = New System.Drawing.Size(202, 22)
        Me.mnuSelectLine.Text = "&Select Line"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(199, 6)
        '
        'mnuTranspose
        '
        Me.mnuTranspose.Name = "mnuTranspose"
        Me.mnuTranspose.Size = New System.Drawing.Size(202, 22)
        Me.mnuTranspose.Text = "Transpose c&haracters"
        Me.mnuTranspose.ToolTipText = "swap the two characters following the Caret"
        '
        'mnuWordWrap
        '
        Me.mnuWordWrap.Name = "mnuWordWrap"
        Me.mnuWordWrap.Size = New System.Drawing.Size(202, 22)
        Me.mnuWordWrap.Text = "&Word wrap"
        Me.mnuWordWrap.ToolTipText = "Wrap text at WordWrap margin"
        '
        'mnuInsertChar
        '
        Me.mnuInsertChar.Name = "mnuInsertChar"
        Me.mnuInsertChar.Size = New System.Drawing.Size(202, 22)
        Me.mnuInsertChar.Text = "Insert Character/S&ymbol"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(199, 6)
        '
        'mnuUndo
        '
        Me.mnuUndo.Enabled = False
        Me.mnuUndo.Name = "mnuUndo"
        Me.mnuUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuUndo.Size = New System.Drawing.Size(202, 22)
        Me.mnuUndo.Tag = "skip"
        Me.mnuUndo.Text = "Undo"
        '
        'mnuRedo
        '
        Me.mnuRedo.Enabled = False
        Me.mnuRedo.Name = "mnuRedo"
        Me.mnuRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.mnuRedo.Size = New System.Drawing.Size(202, 22)
        Me.mnuRedo.Tag = "skip"
        Me.mnuRedo.Text = "Redo"
        '
        'mnuSearch
        '
        Me.mnuSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMatchBrackets, Me.ToolStripSeparator18, Me.mnuHighlight, Me.ToolStripSeparator30, Me.mnuFind, Me.mnuReplace, Me.ToolStripSeparator22, Me.mnuFindNext, Me.ToolStripSeparator19, Me.mnuFileFind, Me.mnuFileReplace, Me.ToolStripSeparator14, Me.mnuGoTo})
        Me.mnuSearch.Name = "mnuSearch"
        Me.mnuSearch.Size = New System.Drawing.Size(54, 20)
        Me.mnuSearch.Text = "&Search"
        '
        'mnuMatchBrackets
        '
        Me.mnuMatchBrackets.Name = "mnuMatchBrackets"
        Me.mnuMatchBrackets.Size = New System.Drawing.Size(155, 22)
        Me.mnuMatchBrackets.Text = "&Match Brackets"
        Me.mnuMatchBrackets.ToolTipText = "Match brackets:  ()  {}  []  <>   /* */   <!-- -->"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(152, 6)
        '
        'mnuHighlight
        '
        Me.mnuHighlight.Name = "mnuHighlight"
        Me.mnuHighlight.Size = New System.Drawing.Size(155, 22)
        Me.mnuHighlight.Text = "&Highlight"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(152, 6)
        '
        'mnuFind
        '
        Me.mnuFind.Name = "mnuFind"
        Me.mnuFind.Size = New System.Drawing.Size(155, 22)
        Me.mnuFind.Text = "&Find"
        '
        'mnuReplace
        '
        Me.mnuReplace.Name = "mnuReplace"
        Me.mnuReplace.Size = New System.Drawing.Size(155, 22)
        Me.mnuReplace.Text = "&Replace"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(152, 6)
        '
        'mnuFindNext
        '
        Me.mnuFindNext.Name = "mnuFindNext"
        Me.mnuFindNext.Size = New System.Drawing.Size(155, 22)
        Me.mnuFindNext.Text = "Find &Next"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(152, 6)
        '
        'mnuFileFind
        '
        Me.mnuFileFind.Name = "mnuFileFind"
        Me.mnuFileFind.Size = New System.Drawing.Size(155, 22)
        Me.mnuFileFind.Text = "File Fin&d"
        '
        'mnuFileReplace
        '
        Me.mnuFileReplace.Name = "mnuFileReplace"
        Me.mnuFileReplace.Size = New System.Drawing.Size(155, 22)
        Me.mnuFileReplace.Text = "File Replac&e"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(152, 6)
        '
        'mnuGoTo
        '
        Me.mnuGoTo.Name = "mnuGoTo"
        Me.mnuGoTo.Size = New System.Drawing.Size(155, 22)
        Me.mnuGoTo.Text = "&GoTo Line"
        Me.mnuGoTo.ToolTipText = "Go to line number"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTitlePath, Me.mnuTitleFirstLine, Me.ToolStripSeparator28, Me.mnuFileIcons, Me.mnuEditIcons, Me.mnuFindReplace, Me.mnuPrintIcons, Me.mnuA_F, Me.mnuLineNumbers, Me.ToolStripSeparator35, Me.mnuZoom, Me.ToolStripSeparator29, Me.mnuWordWrapAuto, Me.ToolStripSeparator33, Me.mnuHexView})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(44, 20)
        Me.mnuView.Text = "&View"
        '
        'mnuTitlePath
        '
        Me.mnuTitlePath.Name = "mnuTitlePath"
        Me.mnuTitlePath.Size = New System.Drawing.Size(207, 22)
        Me.mnuTitlePath.Tag = ""
        Me.mnuTitlePath.Text = "Title - file &path"
        Me.mnuTitlePath.ToolTipText = "Display file path in top bar"
        '
        'mnuTitleFirstLine
        '
        Me.mnuTitleFirstLine.Name = "mnuTitleFirstLine"
        Me.mnuTitleFirstLine.Size = New System.Drawing.Size(207, 22)
        Me.mnuTitleFirstLine.Tag = ""
        Me.mnuTitleFirstLine.Text = "Title - &first non-blank line"
        Me.mnuTitleFirstLine.ToolTipText = "Display first non-blank line in top bar"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(204, 6)
        '
        'mnuFileIcons
        '
        Me.mnuFileIcons.Name = "mnuFileIcons"
        Me.mnuFileIcons.Size = New System.Drawing.Size(207, 22)
        Me.mnuFileIcons.Text = "F&ile icons"
        Me.mnuFileIcons.ToolTipText = "Show File icons"
        '
        'mnuEditIcons
        '
        Me.mnuEditIcons.Name = "mnuEditIcons"
        Me.mnuEditIcons.Size = New System.Drawing.Size(207, 22)
        Me.mnuEditIcons.Tag = ""
        Me.mnuEditIcons.Text = "&Edit icons"
        Me.mnuEditIcons.ToolTipText = "Show Edit icons"
        '
        'mnuFindReplace
        '
        Me.mnuFindReplace.Name = "mnuFindReplace"
        Me.mnuFindReplace.Size = New System.Drawing.Size(207, 22)
        Me.mnuFindReplace.Tag = ""
        Me.mnuFindReplace.Text = "Sea&rch icons"
        Me.mnuFindReplace.ToolTipText = "Show Search icons"
        '
        'mnuPrintIcons
        '
        Me.mnuPrintIcons.Name = "mnuPrintIcons"
        Me.mnuPrintIcons.Size = New System.Drawing.Size(207, 22)
        Me.mnuPrintIcons.Text = "Prin&t icons"
        Me.mnuPrintIcons.ToolTipText = "Show Print icons"
        '
        'mnuA_F
        '
        Me.mnuA_F.Name = "mnuA_F"
        Me.mnuA_F.Size = New System.Drawing.Size(207, 22)
        Me.mnuA_F.Tag = ""
        Me.mnuA_F.Text = "&Bookmark A-F icons"
        Me.mnuA_F.ToolTipText = "Show A-F icons"
        '
        'mnuLineNumbers
        '
        Me.mnuLineNumbers.Name = "mnuLineNumbers"
        Me.mnuLineNumbers.Size = New System.Drawing.Size(207, 22)
        Me.mnuLineNumbers.Tag = ""
        Me.mnuLineNumbers.Text = "&Line numbers"
        Me.mnuLineNumbers.ToolTipText = "Show line numbers"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(204, 6)
        '
        'mnuZoom
        '
        Me.mnuZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuZoomIn, Me.mnuZoomOut, Me.mnuZoom100})
        Me.mnuZoom.Name = "mnuZoom"
        Me.mnuZoom.Size = New System.Drawing.Size(207, 22)
        Me.mnuZoom.Tag = "skip"
        Me.mnuZoom.Text = "&Zoom"
        '
        'mnuZoomIn
        '
        Me.mnuZoomIn.Name = "mnuZoomIn"
        Me.mnuZoomIn.Size = New System.Drawing.Size(188, 22)
        Me.mnuZoomIn.Text = "Zoom &In"
        '
        'mnuZoomOut
        '
        Me.mnuZoomOut.Name = "mnuZoomOut"
        Me.mnuZoomOut.Size = New System.Drawing.Size(188, 22)
        Me.mnuZoomOut.Text = "Zoom &Out"
        '
        'mnuZoom100
        '
        Me.mnuZoom100.Name = "mnuZoom100"
        Me.mnuZoom100.Size = New System.Drawing.Size(188, 22)
        Me.mnuZoom100.Text = "Zoom &100%      Ctrl+0"
        Me.mnuZoom100.ToolTipText = "Clear View/Zoom or Ctrl+Mouse-wheel Zoom"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(204, 6)
        '
        'mnuWordWrapAuto
        '
        Me.mnuWordWrapAuto.Name = "mnuWordWrapAuto"
        Me.mnuWordWrapAuto.Size = New System.Drawing.Size(207, 22)
        Me.mnuWordWrapAuto.Text = "&Word Wrap Auto"
        Me.mnuWordWrapAuto.ToolTipText = "Long lines will be temporarily Word-Wrapped at the right-hand margin"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(204, 6)
        '
        'mnuHexView
        '
        Me.mnuHexView.Name = "mnuHexView"
        Me.mnuHexView.Size = New System.Drawing.Size(207, 22)
        Me.mnuHexView.Tag = ""
        Me.mnuHexView.Text = "&Hexadecimal"
        Me.mnuHexView.ToolTipText = "View file bytes as hexadecimal codes(00-FF)"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuColors, Me.mnuCustomize, Me.mnuLanguage, Me.mnuOptions, Me.mnuSortLines, Me.mnuSpellCheck, Me.mnuSpellDictionaries, Me.mnuTidy, Me.mnuTrim, Me.ToolStripSeparator25, Me.mnuASCII, Me.mnuCalculator, Me.mnuNotepad, Me.mnuW3schools, Me.mnuSpare39, Me.mnuSpare40, Me.mnuSpare41})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(46, 20)
        Me.mnuTools.Text = "&Tools"
        Me.mnuTools.ToolTipText = "Settings and Utilities"
        '
        'mnuColors
        '
        Me.mnuColors.Name = "mnuColors"
        Me.mnuColors.Size = New System.Drawing.Size(202, 22)
        Me.mnuColors.Text = "&Color Settings"
        Me.mnuColors.ToolTipText = "Select colors"
        '
        'mnuCustomize
        '
        Me.mnuCustomize.Name = "mnuCustomize"
        Me.mnuCustomize.Size = New System.Drawing.Size(202, 22)
        Me.mnuCustomize.Text = "Customi&ze Shortcuts"
        Me.mnuCustomize.ToolTipText = "Change shortcuts"
        '
        'mnuLanguage
        '
        Me.mnuLanguage.Name = "mnuLanguage"
        Me.mnuLanguage.Size = New System.Drawing.Size(202, 22)
        Me.mnuLanguage.Text = "&Language Settings"
        Me.mnuLanguage.ToolTipText = "Keywords, comment syntax, etc"
        '
        'mnuOptions
        '
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(202, 22)
        Me.mnuOptions.Text = "&Option Settings"
        Me.mnuOptions.ToolTipText = "font, date-time, tabs, backup Settings"
        '
        'mnuSortLines
        '
        Me.mnuSortLines.Name = "mnuSortLines"
        Me.mnuSortLines.Size = New System.Drawing.Size(202, 22)
        Me.mnuSortLines.Text = "&Sort Lines"
        Me.mnuSortLines.ToolTipText = "Sort Lines of text"
        '
        'mnuSpellCheck
        '
        Me.mnuSpellCheck.Name = "mnuSpellCheck"
        Me.mnuSpellCheck.Size = New System.Drawing.Size(202, 22)
        Me.mnuSpellCheck.Tag = ""
        Me.mnuSpellCheck.Text = "S&pell Check"
        Me.mnuSpellCheck.ToolTipText = "Spell Check"
        '
        'mnuSpellDictionaries
        '
        Me.mnuSpellDictionaries.Name = "mnuSpellDictionaries"
        Me.mnuSpellDictionaries.Size = New System.Drawing.Size(202, 22)
        Me.mnuSpellDictionaries.Tag = ""
        Me.mnuSpellDictionaries.Text = "Spell Dictionary Installer"
        Me.mnuSpellDictionaries.ToolTipText = "Install Spell Check  Dictionaries"
        '
        'mnuTidy
        '
        Me.mnuTidy.Name = "mnuTidy"
        Me.mnuTidy.Size = New System.Drawing.Size(202, 22)
        Me.mnuTidy.Text = "&Tidy - Html/Xml"
        Me.mnuTidy.ToolTipText = "check for HTML/XML errors"
        '
        'mnuTrim
        '
        Me.mnuTrim.Name = "mnuTrim"
        Me.mnuTrim.Size = New System.Drawing.Size(202, 22)
        Me.mnuTrim.Text = "Tri&m Trailing Whitespace"
        Me.mnuTrim.ToolTipText = "Delete trailing spaces and tabs in all lines"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(199, 6)
        '
        'mnuASCII
        '
        Me.mnuASCII.Name = "mnuASCII"
        Me.mnuASCII.Size = New System.Drawing.Size(202, 22)
        Me.mnuASCII.Text = "&ASCII tables"
        Me.mnuASCII.ToolTipText = "View ASCII tables"
        '
        'mnuCalculator
        '
        Me.mnuCalculator.Name = "mnuCalculator"
        Me.mnuCalculator.Size = New System.Drawing.Size(202, 22)
        Me.mnuCalculator.Text = "Calculato&r"
        Me.mnuCalculator.ToolTipText = "Windows Calculator"
        '
        'mnuNotepad
        '
        Me.mnuNotepad.Name = "mnuNotepad"
        Me.mnuNotepad.Size = New System.Drawing.Size(202, 22)
        Me.mnuNotepad.Text = "&Notepad"
        Me.mnuNotepad.ToolTipText = "Windows Notepad"
        '
        'mnuW3schools
        '
        Me.mnuW3schools.Name = "mnuW3schools"
        Me.mnuW3schools.Size = New System.Drawing.Size(202, 22)
        Me.mnuW3schools.Text = "&W3schools"
        Me.mnuW3schools.ToolTipText = "HTML, CSS, etc Reference"
        '
        'mnuSpare39
        '
        Me.mnuSpare39.Name = "mnuSpare39"
        Me.mnuSpare39.Size = New System.Drawing.Size(202, 22)
        Me.mnuSpare39.Tag = "skip"
        Me.mnuSpare39.Text = "mnuSpare39"
        Me.mnuSpare39.Visible = False
        '
        'mnuSpare40
        '
        Me.mnuSpare40.Name = "mnuSpare40"
        Me.mnuSpare40.Size = New System.Drawing.Size(202, 22)
        Me.mnuSpare40.Tag = "skip"
        Me.mnuSpare40.Text = "mnuSpare40"
        Me.mnuSpare40.Visible = False
        '
        'mnuSpare41
        '
        Me.mnuSpare41.Name = "mnuSpare41"
        Me.mnuSpare41.Size = New System.Drawing.Size(202, 22)
        Me.mnuSpare41.Tag = "skip"
        Me.mnuSpare41.Text = "mnuSpare41"
        Me.mnuSpare41.Visible = False
        '
        'mnuMacros
        '
        Me.mnuMacros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRecordMacro, Me.mnuPlayMacro, Me.mnuSaveRecording, Me.mnuSavedMacros, Me.ToolStripSeparator21, Me.mnuMRecent1, Me.mnuMRecent2, Me.mnuMRecent3, Me.mnuMRecent4, Me.mnuMRecent5, Me.mnuMRecent6, Me.mnuMRecent7, Me.mnuMRecent8, Me.mnuMRecent9, Me.mnuClearRecentMacros})
        Me.mnuMacros.Name = "mnuMacros"
        Me.mnuMacros.Size = New System.Drawing.Size(58, 20)
        Me.mnuMacros.Text = "&Macros"
        '
        'mnuRecordMacro
        '
        Me.mnuRecordMacro.Name = "mnuRecordMacro"
        Me.mnuRecordMacro.Size = New System.Drawing.Size(215, 22)
        Me.mnuRecordMacro.Tag = ""
        Me.mnuRecordMacro.Text = "&Record Keystrokes"
        Me.mnuRecordMacro.ToolTipText = "Record sequence of keystrokes "
        '
        'mnuPlayMacro
        '
        Me.mnuPlayMacro.Enabled = False
        Me.mnuPlayMacro.Name = "mnuPlayMacro"
        Me.mnuPlayMacro.Size = New System.Drawing.Size(215, 22)
        Me.mnuPlayMacro.Tag = ""
        Me.mnuPlayMacro.Text = "&Play Keystrokes"
        Me.mnuPlayMacro.ToolTipText = "Play recorded keystrokes  (or last Load Macro or Recent Macro)"
        '
        'mnuSaveRecording
        '
        Me.mnuSaveRecording.Enabled = False
        Me.mnuSaveRecording.Name = "mnuSaveRecording"
        Me.mnuSaveRecording.Size = New System.Drawing.Size(215, 22)
        Me.mnuSaveRecording.Tag = ""
        Me.mnuSaveRecording.Text = "&Save Recording"
        Me.mnuSaveRecording.ToolTipText = "Save recorded keystrokes as a new Macro"
        '
        'mnuSavedMacros
        '
        Me.mnuSavedMacros.Name = "mnuSavedMacros"
        Me.mnuSavedMacros.Size = New System.Drawing.Size(215, 22)
        Me.mnuSavedMacros.Tag = ""
        Me.mnuSavedMacros.Text = "Saved &Macros - Load / Edit"
        Me.mnuSavedMacros.ToolTipText = "Load / Delete Macros"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(212, 6)
        '
        'mnuMRecent1
        '
        Me.mnuMRecent1.Name = "mnuMRecent1"
        Me.mnuMRecent1.Size = New System.Drawing.Size(215, 22)
        Me.mnuMRecent1.Tag = ""
        Me.mnuMRecent1.Text = "1"
        Me.mnuMRecent1.ToolTipText = "Run macro"
        '
        'mnuMRecent2
        '
        Me.mnuMRecent2.Name = "mnuMRecent2"
        Me.mnuMRecent2.Size = New System.Drawing.Size(215, 22)
        Me.mnuMRecent2.Tag = ""
        Me.mnuMRecent2.Text = "2"
        Me.mnuMRecent2.ToolTipText = "Run macro"
        '
        'mnuMRecent3
        '
        Me.mnuMRecent3.Name = "mnuMRecent3"
        Me.mnuMRecent3.Size = New System.Drawing.Size(215, 22)
        Me.mnuMRecent3.Tag = ""
        Me.mnuMRecent3.Text = "3"
        Me.mnuMRecent3.ToolTipText = "Run macro"
        '
        'mnuMRecent4
        '
        Me.mnuMRecent4.Name = "mnuMRecent4"
        Me.mnuMRecent4.Size = New System.Drawing.Size(215, 22)
        Me.mnuMRecent4.Tag = ""
        Me.mnuMRecent4.Text = "4"
        Me.mnuMRecent4.ToolTipText = "Run macro"
        '
        'mnuMRecent5
        '
        Me.mnuMRecent5.Name = "mnuMRecent5"
        Me.mnuMRecent5.Size = New System.Drawing.Size(215, 22)
        Me.mnuMRecent5.Tag = ""
        Me.mnuMRecent5.Text = "5"
        Me.mnuMRecent5.ToolTipText = "Run macro"
        '
        'mnuMRecent6
        '
        Me.mnuMRecent6.Name = "mnuMRecent6"
        Me.mnuMRecent6.Size = New System.Drawing.Size(215, 22)
        Me.mnuMRecent6.Tag = ""
        Me.mnuMRecent6.Text = "6"
        Me.mnuMRecent6.ToolTipText = "Run macro"
        '
        'mnuMRecent7
        '
        Me.mnuMRecent7.Name = "mnuMRecent7"
        Me.mnuMRecent7.Size = New System.Drawing.Size(215, 22)
        Me.mnuMRecent7.Tag = ""
        Me.mnuMRecent7.Text = "7"
        Me.mnuMRecent7.ToolTipText = "Run macro"
        '
        'mnuMRecent8
        '
        Me.mnuMRecent8.Name = "mnuMRecent8"
        Me.mnuMRecent8.Size = New System.Drawing.Size(215, 22)
        Me.mnuMRecent8.Tag = ""
        Me.mnuMRecent8.Text = "8"
        Me.mnuMRecent8.ToolTipText = "Run macro"
        '
        'mnuMRecent9
        '
        Me.mnuMRecent9.Name = "mnuMRecent9"
        Me.mnuMRecent9.Size = New System.Drawing.Size(215, 22)
        Me.mnuMRecent9.Tag = ""
        Me.mnuMRecent9.Text = "9"
        Me.mnuMRecent9.ToolTipText = "Run macro"
        '
        'mnuClearRecentMacros
        '
        Me.mnuClearRecentMacros.Name = "mnuClearRecentMacros"
        Me.mnuClearRecentMacros.Size = New System.Drawing.Size(215, 22)
        Me.mnuClearRecentMacros.Tag = "skip"
        Me.mnuClearRecentMacros.Text = "Clear Recent Macro &List"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPgmEditHelp, Me.mnuBookMarkHelp, Me.mnuFindReplaceHelp, Me.mnuRegExExamples, Me.mnuShortcutKeys, Me.separator, Me.mnuPgmEditWeb, Me.mnuUpdates, Me.mnuTechSupport, Me.separator2, Me.mnuCredits, Me.mnuAboutEditor})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuPgmEditHelp
        '
        Me.mnuPgmEditHelp.Name = "mnuPgmEditHelp"
        Me.mnuPgmEditHelp.Size = New System.Drawing.Size(226, 22)
        Me.mnuPgmEditHelp.Text = "&PgmEdit Help"
        '
        'mnuBookMarkHelp
        '
        Me.mnuBookMarkHelp.Name = "mnuBookMarkHelp"
        Me.mnuBookMarkHelp.Size = New System.Drawing.Size(226, 22)
        Me.mnuBookMarkHelp.Text = "&Bookmark Help"
        '
        'mnuFindReplaceHelp
        '
        Me.mnuFindReplaceHelp.Name = "mnuFindReplaceHelp"
        Me.mnuFindReplaceHelp.Size = New System.Drawing.Size(226, 22)
        Me.mnuFindReplaceHelp.Text = "&Search Help"
        '
        'mnuRegExExamples
        '
        Me.mnuRegExExamples.Name = "mnuRegExExamples"
        Me.mnuRegExExamples.Size = New System.Drawing.Size(226, 22)
        Me.mnuRegExExamples.Text = "&Regular Expression examples"
        '
        'mnuShortcutKeys
        '
        Me.mnuShortcutKeys.Name = "mnuShortcutKeys"
        Me.mnuShortcutKeys.Size = New System.Drawing.Size(226, 22)
        Me.mnuShortcutKeys.Tag = ""
        Me.mnuShortcutKeys.Text = "Shortcut &Keys Help"
        '
        'separator
        '
        Me.separator.Name = "separator"
        Me.separator.Size = New System.Drawing.Size(223, 6)
        '
        'mnuPgmEditWeb
        '
        Me.mnuPgmEditWeb.Name = "mnuPgmEditWeb"
        Me.mnuPgmEditWeb.Size = New System.Drawing.Size(226, 22)
        Me.mnuPgmEditWeb.Text = "PgmEdit on the &Web"
        Me.mnuPgmEditWeb.ToolTipText = "Open web site Home page"
        '
        'mnuUpdates
        '
        Me.mnuUpdates.Name = "mnuUpdates"
        Me.mnuUpdates.Size = New System.Drawing.Size(226, 22)
        Me.mnuUpdates.Text = "Check for &Updates"
        Me.mnuUpdates.ToolTipText = "Open web site Download Links page"
        '
        'mnuTechSupport
        '
        Me.mnuTechSupport.Name = "mnuTechSupport"
        Me.mnuTechSupport.Size = New System.Drawing.Size(226, 22)
        Me.mnuTechSupport.Text = "&Technical Support"
        Me.mnuTechSupport.ToolTipText = "Report problems or bugs, or suggest ideas for improvements"
        '
        'separator2
        '
        Me.separator2.Name = "separator2"
        Me.separator2.Size = New System.Drawing.Size(223, 6)
        '
        'mnuCredits
        '
        Me.mnuCredits.Name = "mnuCredits"
        Me.mnuCredits.Size = New System.Drawing.Size(226, 22)
        Me.mnuCredits.Text = "&Credits"
        Me.mnuCredits.ToolTipText = "Tools used to build ProgramEdit"
        '
        'mnuAboutEditor
        '
        Me.mnuAboutEditor.Name = "mnuAboutEditor"
        Me.mnuAboutEditor.Size = New System.Drawing.Size(226, 22)
        Me.mnuAboutEditor.Text = "&About PgmEdit"
        '
        'CommonDialog1Open
        '
        Me.CommonDialog1Open.Multiselect = True
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStrip1.ContextMenuStrip = Me.ContextMenuStrip3
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SessionsToolStripButton, Me.OptionsToolStripButton, Me.ToolStripSeparator3, Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.SaveAllToolStripButton, Me.ToolStripSeparator4, Me.CutToolStripButton, Me.CopyToolStripButton, Me.PasteToolStripButton, Me.UnDoToolStripButton, Me.ReDoToolStripButton, Me.DateToolStripButton, Me.DateTimeToolStripButton, Me.ToolStripSeparator16, Me.SpellToolStripButton, Me.ColorsToolStripButton, Me.ToolStripSeparator17, Me.MatchBracketsToolStripButton, Me.HighLightToolStripButton, Me.FindToolStripButton, Me.ReplaceToolStripButton, Me.FindNextToolStripButton, Me.FileFindToolStripButton, Me.FileReplaceToolStripButton, Me.ToolStripSeparator23, Me.PageSetupToolStripButton, Me.PrintPreviewToolStripButton, Me.PrintToolStripButton, Me.lblCloseRTB, Me.ToolStripSeparator11, Me.BookSetToolStripButton, Me.BookClrToolStripButton, Me.Bk1ToolStripButton, Me.Bk2ToolStripButton, Me.Bk3ToolStripButton, Me.Bk4ToolStripButton, Me.Bk5ToolStripButton, Me.Bk6ToolStripButton, Me.Bk7ToolStripButton, Me.Bk8ToolStripButton, Me.Bk9ToolStripButton, Me.Bk10ToolStripButton, Me.Bk11ToolStripButton, Me.Bk12ToolStripButton, Me.Bk13ToolStripButton, Me.Bk14ToolStripButton, Me.Bk15ToolStripButton, Me.HelpToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(1117, 25)
        Me.ToolStrip1.TabIndex = 33
        Me.ToolStrip1.Text = "New Version Available"
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BkMk_MenuItemSet, Me.BkMk_MenuItemClear, Me.BkMk_MenuItemGoTo})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(159, 70)
        '
        'BkMk_MenuItemSet
        '
        Me.BkMk_MenuItemSet.Name = "BkMk_MenuItemSet"
        Me.BkMk_MenuItemSet.Size = New System.Drawing.Size(158, 22)
        Me.BkMk_MenuItemSet.Text = "Set Bookmark"
        Me.BkMk_MenuItemSet.ToolTipText = "Set Bookmark"
        Me.BkMk_MenuItemSet.Visible = False
        '
        'BkMk_MenuItemClear
        '
        Me.BkMk_MenuItemClear.Name = "BkMk_MenuItemClear"
        Me.BkMk_MenuItemClear.Size = New System.Drawing.Size(158, 22)
        Me.BkMk_MenuItemClear.Text = "Clear Bookmark"
        Me.BkMk_MenuItemClear.ToolTipText = "Clear Bookmark"
        Me.BkMk_MenuItemClear.Visible = False
        '
        'BkMk_MenuItemGoTo
        '
        Me.BkMk_MenuItemGoTo.Name = "BkMk_MenuItemGoTo"
        Me.BkMk_MenuItemGoTo.Size = New System.Drawing.Size(158, 22)
        Me.BkMk_MenuItemGoTo.Text = "GoTo Bookmark"
        Me.BkMk_MenuItemGoTo.ToolTipText = "GoTo Bookmark"
        Me.BkMk_MenuItemGoTo.Visible = False
        '
        'SessionsToolStripButton
        '
        Me.SessionsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SessionsToolStripButton.Image = CType(resources.GetObject("SessionsToolStripButton.Image"), System.Drawing.Image)
        Me.SessionsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SessionsToolStripButton.Margin = New System.Windows.Forms.Padding(2, 1, 1, 2)
        Me.SessionsToolStripButton.Name = "SessionsToolStripButton"
        Me.SessionsToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SessionsToolStripButton.Text = "Sessions"
        Me.SessionsToolStripButton.ToolTipText = "Sessions"
        '
        'OptionsToolStripButton
        '
        Me.OptionsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OptionsToolStripButton.Image = CType(resources.GetObject("OptionsToolStripButton.Image"), System.Drawing.Image)
        Me.OptionsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OptionsToolStripButton.Name = "OptionsToolStripButton"
        Me.OptionsToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OptionsToolStripButton.ToolTipText = "Options"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.NewToolStripButton.Text = "New"
        Me.NewToolStripButton.ToolTipText = "New"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Text = "Open"
        Me.OpenToolStripButton.ToolTipText = "Open"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Enabled = False
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Text = "Save"
        Me.SaveToolStripButton.ToolTipText = "Save"
        '
        'SaveAllToolStripButton
        '
        Me.SaveAllToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveAllToolStripButton.Image = CType(resources.GetObject("SaveAllToolStripButton.Image"), System.Drawing.Image)
        Me.SaveAllToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveAllToolStripButton.Name = "SaveAllToolStripButton"
        Me.SaveAllToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveAllToolStripButton.Text = "Save All"
        Me.SaveAllToolStripButton.ToolTipText = "Save All"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'CutToolStripButton
        '
        Me.CutToolStripButton.AutoSize = False
        Me.CutToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CutToolStripButton.Enabled = False
        Me.CutToolStripButton.Image = CType(resources.GetObject("CutToolStripButton.Image"), System.Drawing.Image)
        Me.CutToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CutToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.CutToolStripButton.Name = "CutToolStripButton"
        Me.CutToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CutToolStripButton.Text = "Cut"
        Me.CutToolStripButton.ToolTipText = "Cut   Ctrl+X"
        '
        'CopyToolStripButton
        '
        Me.CopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CopyToolStripButton.Enabled = False
        Me.CopyToolStripButton.Image = CType(resources.GetObject("CopyToolStripButton.Image"), System.Drawing.Image)
        Me.CopyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripButton.Name = "CopyToolStripButton"
        Me.CopyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CopyToolStripButton.Text = "Copy"
        Me.CopyToolStripButton.ToolTipText = "Copy   Ctrl+C"
        '
        'PasteToolStripButton
        '
        Me.PasteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PasteToolStripButton.Enabled = False
        Me.PasteToolStripButton.Image = CType(resources.GetObject("PasteToolStripButton.Image"), System.Drawing.Image)
        Me.PasteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteToolStripButton.Name = "PasteToolStripButton"
        Me.PasteToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PasteToolStripButton.Text = "Paste"
        Me.PasteToolStripButton.ToolTipText = "Paste   Ctrl+V"
        '
        'UnDoToolStripButton
        '
        Me.UnDoToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnDoToolStripButton.Image = CType(resources.GetObject("UnDoToolStripButton.Image"), System.Drawing.Image)
        Me.UnDoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnDoToolStripButton.Name = "UnDoToolStripButton"
        Me.UnDoToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.UnDoToolStripButton.Text = "UnDo"
        Me.UnDoToolStripButton.ToolTipText = "UnDo   Ctrl+Z"
        '
        'ReDoToolStripButton
        '
        Me.ReDoToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ReDoToolStripButton.Image = CType(resources.GetObject("ReDoToolStripButton.Image"), System.Drawing.Image)
        Me.ReDoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ReDoToolStripButton.Name = "ReDoToolStripButton"
        Me.ReDoToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ReDoToolStripButton.Text = "ReDo"
        Me.ReDoToolStripButton.ToolTipText = "ReDo   Ctrl+Y"
        '
        'DateToolStripButton
        '
        Me.DateToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DateToolStripButton.Image = CType(resources.GetObject("DateToolStripButton.Image"), System.Drawing.Image)
        Me.DateToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DateToolStripButton.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.DateToolStripButton.Name = "DateToolStripButton"
        Me.DateToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.DateToolStripButton.Text = "Date"
        Me.DateToolStripButton.ToolTipText = "Date"
        '
        'DateTimeToolStripButton
        '
        Me.DateTimeToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DateTimeToolStripButton.Image = CType(resources.GetObject("DateTimeToolStripButton.Image"), System.Drawing.Image)
        Me.DateTimeToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DateTimeToolStripButton.Margin = New System.Windows.Forms.Padding(0, 1, 2, 2)
        Me.DateTimeToolStripButton.Name = "DateTimeToolStripButton"
        Me.DateTimeToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.DateTimeToolStripButton.Text = "Date and Time"
        Me.DateTimeToolStripButton.ToolTipText = "Date and Time"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        '
        'SpellToolStripButton
        '
        Me.SpellToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SpellToolStripButton.Image = CType(resources.GetObject("SpellToolStripButton.Image"), System.Drawing.Image)
        Me.SpellToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SpellToolStripButton.Name = "SpellToolStripButton"
        Me.SpellToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SpellToolStripButton.ToolTipText = "Spell Check"
        '
        'ColorsToolStripButton
        '
        Me.ColorsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ColorsToolStripButton.Image = CType(resources.GetObject("ColorsToolStripButton.Image"), System.Drawing.Image)
        Me.ColorsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ColorsToolStripButton.Name = "ColorsToolStripButton"
        Me.ColorsToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ColorsToolStripButton.Text = "Colors"
        Me.ColorsToolStripButton.ToolTipText = "Colors"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
        '
        'MatchBracketsToolStripButton
        '
        Me.MatchBracketsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MatchBracketsToolStripButton.Image = CType(resources.GetObject("MatchBracketsToolStripButton.Image"), System.Drawing.Image)
        Me.MatchBracketsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MatchBracketsToolStripButton.Name = "MatchBracketsToolStripButton"
        Me.MatchBracketsToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.MatchBracketsToolStripButton.Text = "Match Brackets"
        Me.MatchBracketsToolStripButton.ToolTipText = "MatchBrackets"
        '
        'HighLightToolStripButton
        '
        Me.HighLightToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HighLightToolStripButton.Image = CType(resources.GetObject("HighLightToolStripButton.Image"), System.Drawing.Image)
        Me.HighLightToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HighLightToolStripButton.Name = "HighLightToolStripButton"
        Me.HighLightToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HighLightToolStripButton.Text = "Highlight"
        Me.HighLightToolStripButton.ToolTipText = "Highlight"
        '
        'FindToolStripButton
        '
        Me.FindToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FindToolStripButton.Image = CType(resources.GetObject("FindToolStripButton.Image"), System.Drawing.Image)
        Me.FindToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FindToolStripButton.Name = "FindToolStripButton"
        Me.FindToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.FindToolStripButton.Text = "Find"
        Me.FindToolStripButton.ToolTipText = "Find"
        '
        'ReplaceToolStripButton
        '
        Me.ReplaceToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ReplaceToolStripButton.Image = CType(resources.GetObject("ReplaceToolStripButton.Image"), System.Drawing.Image)
        Me.ReplaceToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ReplaceToolStripButton.Name = "ReplaceToolStripButton"
        Me.ReplaceToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ReplaceToolStripButton.Text = "Replace"
        Me.ReplaceToolStripButton.ToolTipText = "Replace"
        '
        'FindNextToolStripButton
        '
        Me.FindNextToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FindNextToolStripButton.Image = CType(resources.GetObject("FindNextToolStripButton.Image"), System.Drawing.Image)
        Me.FindNextToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FindNextToolStripButton.Name = "FindNextToolStripButton"
        Me.FindNextToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.FindNextToolStripButton.Text = "Find Next"
        Me.FindNextToolStripButton.ToolTipText = "Find Next"
        '
        'FileFindToolStripButton
        '
        Me.FileFindToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FileFindToolStripButton.Image = CType(resources.GetObject("FileFindToolStripButton.Image"), System.Drawing.Image)
        Me.FileFindToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FileFindToolStripButton.Name = "FileFindToolStripButton"
        Me.FileFindToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.FileFindToolStripButton.Text = "File Find"
        Me.FileFindToolStripButton.ToolTipText = "File Find"
        '
        'FileReplaceToolStripButton
        '
        Me.FileReplaceToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FileReplaceToolStripButton.Image = CType(resources.GetObject("FileReplaceToolStripButton.Image"), System.Drawing.Image)
        Me.FileReplaceToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FileReplaceToolStripButton.Name = "FileReplaceToolStripButton"
        Me.FileReplaceToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.FileReplaceToolStripButton.Text = "File Replace"
        Me.FileReplaceToolStripButton.ToolTipText = "File Replace"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 25)
        '
        'PageSetupToolStripButton
        '
        Me.PageSetupToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PageSetupToolStripButton.Image = CType(resources.GetObject("PageSetupToolStripButton.Image"), System.Drawing.Image)
        Me.PageSetupToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PageSetupToolStripButton.Name = "PageSetupToolStripButton"
        Me.PageSetupToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PageSetupToolStripButton.Text = "Page Setup"
        Me.PageSetupToolStripButton.ToolTipText = "Page Setup"
        '
        'PrintPreviewToolStripButton
        '
        Me.PrintPreviewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintPreviewToolStripButton.Image = CType(resources.GetObject("PrintPreviewToolStripButton.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreviewToolStripButton.Name = "PrintPreviewToolStripButton"
        Me.PrintPreviewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintPreviewToolStripButton.Text = "Print Preview"
        Me.PrintPreviewToolStripButton.ToolTipText = "Print Preview"
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintToolStripButton.Text = "Print"
        Me.PrintToolStripButton.ToolTipText = "Print"
        '
        'lblCloseRTB
        '
        Me.lblCloseRTB.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lblCloseRTB.AutoSize = False
        Me.lblCloseRTB.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblCloseRTB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblCloseRTB.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCloseRTB.ForeColor = System.Drawing.Color.White
        Me.lblCloseRTB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.lblCloseRTB.Margin = New System.Windows.Forms.Padding(0, 2, 12, 0)
        Me.lblCloseRTB.Name = "lblCloseRTB"
        Me.lblCloseRTB.Size = New System.Drawing.Size(28, 20)
        Me.lblCloseRTB.Text = "X"
        Me.lblCloseRTB.ToolTipText = "Close file"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'BookSetToolStripButton
        '
        Me.BookSetToolStripButton.AutoSize = False
        Me.BookSetToolStripButton.BackColor = System.Drawing.Color.LightGreen
        Me.BookSetToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BookSetToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BookSetToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BookSetToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BookSetToolStripButton.Margin = New System.Windows.Forms.Padding(6, 0, 3, 0)
        Me.BookSetToolStripButton.Name = "BookSetToolStripButton"
        Me.BookSetToolStripButton.Size = New System.Drawing.Size(30, 22)
        Me.BookSetToolStripButton.Text = "Set"
        Me.BookSetToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.BookSetToolStripButton.ToolTipText = "Set bookmark"
        '
        'BookClrToolStripButton
        '
        Me.BookClrToolStripButton.AutoSize = False
        Me.BookClrToolStripButton.BackColor = System.Drawing.Color.White
        Me.BookClrToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BookClrToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BookClrToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BookClrToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BookClrToolStripButton.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.BookClrToolStripButton.Name = "BookClrToolStripButton"
        Me.BookClrToolStripButton.Size = New System.Drawing.Size(37, 22)
        Me.BookClrToolStripButton.Text = "Clear"
        Me.BookClrToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.BookClrToolStripButton.ToolTipText = "Clear bookmarks"
        '
        'Bk1ToolStripButton
        '
        Me.Bk1ToolStripButton.AutoSize = False
        Me.Bk1ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk1ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk1ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk1ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk1ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk1ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk1ToolStripButton.Name = "Bk1ToolStripButton"
        Me.Bk1ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk1ToolStripButton.Text = "1"
        Me.Bk1ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk1ToolStripButton.ToolTipText = "Set Bookmark 1"
        '
        'Bk2ToolStripButton
        '
        Me.Bk2ToolStripButton.AutoSize = False
        Me.Bk2ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk2ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk2ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk2ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk2ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk2ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk2ToolStripButton.Name = "Bk2ToolStripButton"
        Me.Bk2ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk2ToolStripButton.Text = "2"
        Me.Bk2ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk2ToolStripButton.ToolTipText = "Set Bookmark 2"
        '
        'Bk3ToolStripButton
        '
        Me.Bk3ToolStripButton.AutoSize = False
        Me.Bk3ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk3ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk3ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk3ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk3ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk3ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk3ToolStripButton.Name = "Bk3ToolStripButton"
        Me.Bk3ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk3ToolStripButton.Text = "3"
        Me.Bk3ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk3ToolStripButton.ToolTipText = "Set Bookmark 3"
        '
        'Bk4ToolStripButton
        '
        Me.Bk4ToolStripButton.AutoSize = False
        Me.Bk4ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk4ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk4ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk4ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk4ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk4ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk4ToolStripButton.Name = "Bk4ToolStripButton"
        Me.Bk4ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk4ToolStripButton.Text = "4"
        Me.Bk4ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk4ToolStripButton.ToolTipText = "Set Bookmark 4"
        '
        'Bk5ToolStripButton
        '
        Me.Bk5ToolStripButton.AutoSize = False
        Me.Bk5ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk5ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk5ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk5ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk5ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk5ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk5ToolStripButton.Name = "Bk5ToolStripButton"
        Me.Bk5ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk5ToolStripButton.Text = "5"
        Me.Bk5ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk5ToolStripButton.ToolTipText = "Set Bookmark 5"
        '
        'Bk6ToolStripButton
        '
        Me.Bk6ToolStripButton.AutoSize = False
        Me.Bk6ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk6ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk6ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk6ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk6ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk6ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk6ToolStripButton.Name = "Bk6ToolStripButton"
        Me.Bk6ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk6ToolStripButton.Text = "6"
        Me.Bk6ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk6ToolStripButton.ToolTipText = "Set Bookmark 6"
        '
        'Bk7ToolStripButton
        '
        Me.Bk7ToolStripButton.AutoSize = False
        Me.Bk7ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk7ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk7ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk7ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk7ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk7ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk7ToolStripButton.Name = "Bk7ToolStripButton"
        Me.Bk7ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk7ToolStripButton.Text = "7"
        Me.Bk7ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk7ToolStripButton.ToolTipText = "Set Bookmark 7"
        '
        'Bk8ToolStripButton
        '
        Me.Bk8ToolStripButton.AutoSize = False
        Me.Bk8ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk8ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk8ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk8ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk8ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk8ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk8ToolStripButton.Name = "Bk8ToolStripButton"
        Me.Bk8ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk8ToolStripButton.Text = "8"
        Me.Bk8ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk8ToolStripButton.ToolTipText = "Set Bookmark 8"
        '
        'Bk9ToolStripButton
        '
        Me.Bk9ToolStripButton.AutoSize = False
        Me.Bk9ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk9ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk9ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk9ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk9ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk9ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk9ToolStripButton.Name = "Bk9ToolStripButton"
        Me.Bk9ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk9ToolStripButton.Text = "9"
        Me.Bk9ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk9ToolStripButton.ToolTipText = "Set Bookmark 9"
        '
        'Bk10ToolStripButton
        '
        Me.Bk10ToolStripButton.AutoSize = False
        Me.Bk10ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk10ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk10ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk10ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk10ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk10ToolStripButton.Margin = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.Bk10ToolStripButton.Name = "Bk10ToolStripButton"
        Me.Bk10ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk10ToolStripButton.Text = "A"
        Me.Bk10ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk10ToolStripButton.ToolTipText = "Set Bookmark A"
        '
        'Bk11ToolStripButton
        '
        Me.Bk11ToolStripButton.AutoSize = False
        Me.Bk11ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk11ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk11ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk11ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk11ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk11ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk11ToolStripButton.Name = "Bk11ToolStripButton"
        Me.Bk11ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk11ToolStripButton.Text = "B"
        Me.Bk11ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk11ToolStripButton.ToolTipText = "Set Bookmark B"
        '
        'Bk12ToolStripButton
        '
        Me.Bk12ToolStripButton.AutoSize = False
        Me.Bk12ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk12ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk12ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk12ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk12ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk12ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk12ToolStripButton.Name = "Bk12ToolStripButton"
        Me.Bk12ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk12ToolStripButton.Text = "C"
        Me.Bk12ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk12ToolStripButton.ToolTipText = "Set Bookmark C"
        '
        'Bk13ToolStripButton
        '
        Me.Bk13ToolStripButton.AutoSize = False
        Me.Bk13ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk13ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk13ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk13ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk13ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk13ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk13ToolStripButton.Name = "Bk13ToolStripButton"
        Me.Bk13ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk13ToolStripButton.Text = "D"
        Me.Bk13ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk13ToolStripButton.ToolTipText = "Set Bookmark D"
        '
        'Bk14ToolStripButton
        '
        Me.Bk14ToolStripButton.AutoSize = False
        Me.Bk14ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk14ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk14ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk14ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk14ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk14ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk14ToolStripButton.Name = "Bk14ToolStripButton"
        Me.Bk14ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk14ToolStripButton.Text = "E"
        Me.Bk14ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk14ToolStripButton.ToolTipText = "Set Bookmark E"
        '
        'Bk15ToolStripButton
        '
        Me.Bk15ToolStripButton.AutoSize = False
        Me.Bk15ToolStripButton.BackColor = System.Drawing.Color.White
        Me.Bk15ToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Bk15ToolStripButton.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bk15ToolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bk15ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Bk15ToolStripButton.Margin = New System.Windows.Forms.Padding(0)
        Me.Bk15ToolStripButton.Name = "Bk15ToolStripButton"
        Me.Bk15ToolStripButton.Size = New System.Drawing.Size(20, 22)
        Me.Bk15ToolStripButton.Text = "F"
        Me.Bk15ToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Bk15ToolStripButton.ToolTipText = "Set Bookmark F"
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.AutoSize = False
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Margin = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "Help"
        Me.HelpToolStripButton.ToolTipText = "PgmEdit Help"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TS_MenuItemClose, Me.TS_MenuItemSave, Me.TS_MenuItemExplorer, Me.TS_MenuItemOpenWith, Me.TS_MenuItemCopyFileName, Me.TS_MenuItemCopyPath})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(155, 136)
        '
        'TS_MenuItemClose
        '
        Me.TS_MenuItemClose.Name = "TS_MenuItemClose"
        Me.TS_MenuItemClose.Size = New System.Drawing.Size(154, 22)
        Me.TS_MenuItemClose.Text = "Close"
        Me.TS_MenuItemClose.ToolTipText = "Close file"
        '
        'TS_MenuItemSave
        '
        Me.TS_MenuItemSave.Enabled = False
        Me.TS_MenuItemSave.Name = "TS_MenuItemSave"
        Me.TS_MenuItemSave.Size = New System.Drawing.Size(154, 22)
        Me.TS_MenuItemSave.Text = "Save"
        Me.TS_MenuItemSave.ToolTipText = "Save file"
        '
        'TS_MenuItemExplorer
        '
        Me.TS_MenuItemExplorer.Name = "TS_MenuItemExplorer"
        Me.TS_MenuItemExplorer.Size = New System.Drawing.Size(154, 22)
        Me.TS_MenuItemExplorer.Text = "Explorer"
        Me.TS_MenuItemExplorer.ToolTipText = "Open File Explorer to selected file.  Explorer's right-click menu includes Open," & _
            " Open with ... Properties"
        '
        'TS_MenuItemOpenWith
        '
        Me.TS_MenuItemOpenWith.Name = "TS_MenuItemOpenWith"
        Me.TS_MenuItemOpenWith.Size = New System.Drawing.Size(154, 22)
        Me.TS_MenuItemOpenWith.Text = "Open with"
        Me.TS_MenuItemOpenWith.ToolTipText = "Open file with default application (such as HTML browser) or Run application (eg " & _
            ".exe)"
        '
        'TS_MenuItemCopyFileName
        '
        Me.TS_MenuItemCopyFileName.Name = "TS_MenuItemCopyFileName"
        Me.TS_MenuItemCopyFileName.Size = New System.Drawing.Size(154, 22)
        Me.TS_MenuItemCopyFileName.Text = "Copy file name"
        '
        'TS_MenuItemCopyPath
        '
        Me.TS_MenuItemCopyPath.Name = "TS_MenuItemCopyPath"
        Me.TS_MenuItemCopyPath.Size = New System.Drawing.Size(154, 22)
        Me.TS_MenuItemCopyPath.Text = "Copy full path"
        '
        'Tab1
        '
        Me.Tab1.BackColor = System.Drawing.Color.AliceBlue
        Me.Tab1.Name = "Tab1"
        Me.Tab1.Padding = New System.Windows.Forms.Padding(0)
        Me.Tab1.Size = New System.Drawing.Size(35, 20)
        Me.Tab1.Text = "Tab1"
        Me.Tab1.ToolTipText = "Tab1"
        '
        'lblTest
        '
        Me.lblTest.AutoSize = True
        Me.lblTest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTest.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTest.Location = New System.Drawing.Point(366, 3)
        Me.lblTest.Name = "lblTest"
        Me.lblTest.Size = New System.Drawing.Size(34, 18)
        Me.lblTest.TabIndex = 90
        Me.lblTest.Text = "Test"
        Me.lblTest.Visible = False
        '
        'MenuStrip2
        '
        Me.MenuStrip2.AllowItemReorder = True
        Me.MenuStrip2.BackColor = System.Drawing.Color.Black
        Me.MenuStrip2.ContextMenuStrip = Me.ContextMenuStrip2
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tab1})
        Me.MenuStrip2.Location = New System.Drawing.Point(0, 49)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Padding = New System.Windows.Forms.Padding(8, 4, 0, 0)
        Me.MenuStrip2.ShowItemToolTips = True
        Me.MenuStrip2.Size = New System.Drawing.Size(1117, 24)
        Me.MenuStrip2.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(1066, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 24)
        Me.Label1.TabIndex = 94
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel2.Controls.Add(Me.pb15)
        Me.Panel2.Controls.Add(Me.pb14)
        Me.Panel2.Controls.Add(Me.pb13)
        Me.Panel2.Controls.Add(Me.pb12)
        Me.Panel2.Controls.Add(Me.pb11)
        Me.Panel2.Controls.Add(Me.pb10)
        Me.Panel2.Controls.Add(Me.lblCurrLine)
        Me.Panel2.Controls.Add(Me.pb9)
        Me.Panel2.Controls.Add(Me.pb8)
        Me.Panel2.Controls.Add(Me.pb7)
        Me.Panel2.Controls.Add(Me.pb3)
        Me.Panel2.Controls.Add(Me.pb1)
        Me.Panel2.Controls.Add(Me.pb5)
        Me.Panel2.Controls.Add(Me.pb6)
        Me.Panel2.Controls.Add(Me.pb2)
        Me.Panel2.Controls.Add(Me.pb4)
        Me.Panel2.Location = New System.Drawing.Point(1, 77)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(15, 512)
        Me.Panel2.TabIndex = 96
        '
        'pb15
        '
        Me.pb15.BackColor = System.Drawing.Color.Black
        Me.pb15.Image = CType(resources.GetObject("pb15.Image"), System.Drawing.Image)
        Me.pb15.Location = New System.Drawing.Point(0, 340)
        Me.pb15.Name = "pb15"
        Me.pb15.Size = New System.Drawing.Size(12, 12)
        Me.pb15.TabIndex = 19
        Me.pb15.TabStop = False
        Me.pb15.Visible = False
        '
        'pb14
        '
        Me.pb14.BackColor = System.Drawing.Color.Black
        Me.pb14.Image = CType(resources.GetObject("pb14.Image"), System.Drawing.Image)
        Me.pb14.Location = New System.Drawing.Point(0, 322)
        Me.pb14.Name = "pb14"
        Me.pb14.Size = New System.Drawing.Size(12, 12)
        Me.pb14.TabIndex = 18
        Me.pb14.TabStop = False
        Me.pb14.Visible = False
        '
        'pb13
        '
        Me.pb13.BackColor = System.Drawing.Color.Black
        Me.pb13.Image = CType(resources.GetObject("pb13.Image"), System.Drawing.Image)
        Me.pb13.Location = New System.Drawing.Point(0, 304)
        Me.pb13.Name = "pb13"
        Me.pb13.Size = New System.Drawing.Size(12, 12)
        Me.pb13.TabIndex = 17
        Me.pb13.TabStop = False
        Me.pb13.Visible = False
        '
        'pb12
        '
        Me.pb12.BackColor = System.Drawing.Color.Black
        Me.pb12.Image = CType(resources.GetObject("pb12.Image"), System.Drawing.Image)
        Me.pb12.Location = New System.Drawing.Point(0, 286)
        Me.pb12.Name = "pb12"
        Me.pb12.Size = New System.Drawing.Size(12, 12)
        Me.pb12.TabIndex = 16
        Me.pb12.TabStop = False
        Me.pb12.Visible = False
        '
        'pb11
        '
        Me.pb11.BackColor = System.Drawing.Color.Black
        Me.pb11.Image = CType(resources.GetObject("pb11.Image"), System.Drawing.Image)
        Me.pb11.Location = New System.Drawing.Point(0, 268)
        Me.pb11.Name = "pb11"
        Me.pb11.Size = New System.Drawing.Size(12, 12)
        Me.pb11.TabIndex = 15
        Me.pb11.TabStop = False
        Me.pb11.Visible = False
        '
        'pb10
        '
        Me.pb10.BackColor = System.Drawing.Color.Black
        Me.pb10.Image = CType(resources.GetObject("pb10.Image"), System.Drawing.Image)
        Me.pb10.Location = New System.Drawing.Point(1, 251)
        Me.pb10.Name = "pb10"
        Me.pb10.Size = New System.Drawing.Size(12, 12)
        Me.pb10.TabIndex = 14
        Me.pb10.TabStop = False
        Me.pb10.Visible = False
        '
        'lblCurrLine
        '
        Me.lblCurrLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(145, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblCurrLine.Location = New System.Drawing.Point(0, 211)
        Me.lblCurrLine.Name = "lblCurrLine"
        Me.lblCurrLine.Size = New System.Drawing.Size(11, 14)
        Me.lblCurrLine.TabIndex = 5
        '
        'pb9
        '
        Me.pb9.BackColor = System.Drawing.Color.Black
        Me.pb9.Image = CType(resources.GetObject("pb9.Image"), System.Drawing.Image)
        Me.pb9.Location = New System.Drawing.Point(0, 150)
        Me.pb9.Name = "pb9"
        Me.pb9.Size = New System.Drawing.Size(12, 12)
        Me.pb9.TabIndex = 12
        Me.pb9.TabStop = False
        Me.pb9.Visible = False
        '
        'pb8
        '
        Me.pb8.BackColor = System.Drawing.Color.Black
        Me.pb8.Image = CType(resources.GetObject("pb8.Image"), System.Drawing.Image)
        Me.pb8.Location = New System.Drawing.Point(0, 132)
        Me.pb8.Name = "pb8"
        Me.pb8.Size = New System.Drawing.Size(12, 12)
        Me.pb8.TabIndex = 13
        Me.pb8.TabStop = False
        Me.pb8.Visible = False
        '
        'pb7
        '
        Me.pb7.BackColor = System.Drawing.Color.Black
        Me.pb7.Image = CType(resources.GetObject("pb7.Image"), System.Drawing.Image)
        Me.pb7.Location = New System.Drawing.Point(0, 114)
        Me.pb7.Name = "pb7"
        Me.pb7.Size = New System.Drawing.Size(12, 12)
        Me.pb7.TabIndex = 9
        Me.pb7.TabStop = False
        Me.pb7.Visible = False
        '
        'pb3
        '
        Me.pb3.BackColor = System.Drawing.Color.Black
        Me.pb3.Image = CType(resources.GetObject("pb3.Image"), System.Drawing.Image)
        Me.pb3.Location = New System.Drawing.Point(0, 42)
        Me.pb3.Name = "pb3"
        Me.pb3.Size = New System.Drawing.Size(12, 12)
        Me.pb3.TabIndex = 8
        Me.pb3.TabStop = False
        Me.pb3.Visible = False
        '
        'pb1
        '
        Me.pb1.BackColor = System.Drawing.Color.Black
        Me.pb1.Image = CType(resources.GetObject("pb1.Image"), System.Drawing.Image)
        Me.pb1.Location = New System.Drawing.Point(0, 6)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(12, 12)
        Me.pb1.TabIndex = 5
        Me.pb1.TabStop = False
        Me.pb1.Visible = False
        '
        'pb5
        '
        Me.pb5.BackColor = System.Drawing.Color.Black
        Me.pb5.Image = CType(resources.GetObject("pb5.Image"), System.Drawing.Image)
        Me.pb5.Location = New System.Drawing.Point(0, 78)
        Me.pb5.Name = "pb5"
        Me.pb5.Size = New System.Drawing.Size(12, 12)
        Me.pb5.TabIndex = 10
        Me.pb5.TabStop = False
        Me.pb5.Visible = False
        '
        'pb6
        '
        Me.pb6.BackColor = System.Drawing.Color.Black
        Me.pb6.Image = CType(resources.GetObject("pb6.Image"), System.Drawing.Image)
        Me.pb6.Location = New System.Drawing.Point(0, 96)
        Me.pb6.Name = "pb6"
        Me.pb6.Size = New System.Drawing.Size(12, 12)
        Me.pb6.TabIndex = 11
        Me.pb6.TabStop = False
        Me.pb6.Visible = False
        '
        'pb2
        '
        Me.pb2.BackColor = System.Drawing.Color.Black
        Me.pb2.Image = CType(resources.GetObject("pb2.Image"), System.Drawing.Image)
        Me.pb2.Location = New System.Drawing.Point(0, 24)
        Me.pb2.Name = "pb2"
        Me.pb2.Size = New System.Drawing.Size(12, 12)
        Me.pb2.TabIndex = 6
        Me.pb2.TabStop = False
        Me.pb2.Visible = False
        '
        'pb4
        '
        Me.pb4.BackColor = System.Drawing.Color.Black
        Me.pb4.Image = CType(resources.GetObject("pb4.Image"), System.Drawing.Image)
        Me.pb4.Location = New System.Drawing.Point(0, 60)
        Me.pb4.Name = "pb4"
        Me.pb4.Size = New System.Drawing.Size(12, 12)
        Me.pb4.TabIndex = 7
        Me.pb4.TabStop = False
        Me.pb4.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(1, 591)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 18)
        Me.Label2.TabIndex = 5
        '
        'ContextMenuStrip4
        '
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mrRun, Me.mrCopy, Me.mrCancel})
        Me.ContextMenuStrip4.Name = "ContextMenuStrip4"
        Me.ContextMenuStrip4.Size = New System.Drawing.Size(164, 70)
        '
        'mrRun
        '
        Me.mrRun.Name = "mrRun"
        Me.mrRun.Size = New System.Drawing.Size(163, 22)
        Me.mrRun.Text = "Run Macro"
        '
        'mrCopy
        '
        Me.mrCopy.Name = "mrCopy"
        Me.mrCopy.Size = New System.Drawing.Size(163, 22)
        Me.mrCopy.Text = "Copy Macro Text"
        Me.mrCopy.ToolTipText = "Copy to Windows Clipboard"
        '
        'mrCancel
        '
        Me.mrCancel.Name = "mrCancel"
        Me.mrCancel.Size = New System.Drawing.Size(163, 22)
        Me.mrCancel.Text = "Cancel"
        '
        'frmPgmEditWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1117, 633)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox_ArrowDown)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip2)
        Me.Controls.Add(Me.lblTest)
        Me.Controls.Add(Me.lblNewVersion)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.Panel2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MainMenuStrip = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(400, 400)
        Me.Name = "frmPgmEditWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " PgmEdit"
        CType(Me.PictureBox_ArrowDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.pb15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
