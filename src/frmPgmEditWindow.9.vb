' Declares the controls of a text editing form and the private state its code keeps between
' events. Every field in the designer region except components and ToolTip1 is declared
' WithEvents, so a method with a matching Handles clause is wired to that control's events, and
' assigning a new object to the field moves those handlers to it. Option Strict Off applies to the
' whole file and allows late-bound calls and implicit narrowing conversions anywhere in it. The
' plain fields after the region hold values that must outlive a single event handler, such as line
' numbers, selection snapshots and in-progress flags. None of these fields is given an initial
' value, so each starts at its type's default.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Text.RegularExpressions
Imports NetSpell.SpellChecker

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmPgmEditWindow
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' ToolTip1 is the only Public field and the only control here declared without WithEvents, so
    ''' none of its events can be bound through a Handles clause.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' These controls are Friend rather than Private, so any type in the same assembly can reach
    ''' each menu item, separator and button directly.
    ''' </summary>
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPgmEditHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPgmEditWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Each toolbar button is a separate object from its matching menu item, for example
    ''' NewToolStripButton and mnuNew. Enabling, disabling or relabelling one of them leaves the
    ''' other unchanged unless code updates both.
    ''' </summary>
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreviewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PageSetupToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTechSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusBar_Ln As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuDebug As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBar_Chars As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' mnuRecent1 through mnuRecent9 are nine separate fields, not an array. Code that updates them
    ''' must name each one, and the count cannot grow without another declaration.
    ''' </summary>
    Friend WithEvents mnuRecent1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecent9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCredits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusBar_Lines As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblTest As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LowerCaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpperCaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProperCaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLowerCase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpperCase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProperCase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TransposeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTranspose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteToLineEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommentSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCalculator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteToWordEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuW3schools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAllToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuSaveAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNotepad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox_ArrowDown As System.Windows.Forms.PictureBox
    Friend WithEvents mnuCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HighLightToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuHighlight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FileFindToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReplaceToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FileReplaceToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileFind As System.Windows.Forms.ToolStripMenuItem
#End Region

	''' <summary>
	''' Reference fields start as Nothing. Current_rtb must be assigned before any member is
	''' called on it; RTB_AccessOrder_List starts empty, as Create_Tab appends to it from the first tab.
	''' </summary>
	Friend RTB_AccessOrder_List As New StringBuilder

	''' <summary>
	''' Line_number starts at 0, which is also a real zero-based line index, so a stored 0 does not
	''' by itself show that the field was never set.
	''' </summary>
	Friend Line_number As Integer
	''' <summary>
	''' Select_next_rtb_in_process is Friend and starts False. Code anywhere in the assembly can set
	''' or clear this flag, not just this form.
	''' </summary>
	Friend Select_next_rtb_in_process As Boolean

	''' <summary>
	''' Dim at class level makes these three Integers private to the form. Declaring them on one
	''' line still gives each its own storage, and all three start at 0.
	''' </summary>
	Dim DragEnter_rtb_number, DragEnter_sel_start, DragEnter_sel_len As Integer

	''' <summary>
	''' close_rtb_in_process is private, unlike Select_next_rtb_in_process, so only this class can
	''' change it. It starts False.
	''' </summary>
	Dim close_rtb_in_process As Boolean

	''' <summary>
	''' Keystrokes_to_Send_raw is a Friend String, so any code in the assembly can assign or read
	''' it.
	''' </summary>
	Friend Keystrokes_to_Send_raw As String

	''' <summary>
	''' SelectionStart_1_Click and SelStart_CenterPoint start at 0, which is also a valid character
	''' position. A stored 0 therefore cannot on its own mark either value as never set.
	''' </summary>
	Dim SelectionStart_1_Click As Integer
	''' <summary>
	''' double_click_bracket_match starts False, so any test of it before its first assignment takes
	''' the false branch.
	''' </summary>
	Dim double_click_bracket_match As Boolean
	Dim SelStart_CenterPoint As Integer
	''' <summary>
	''' sel_start_line_prev, line_number_prev and sel_len_prev all start at 0. A comparison against
	''' them before their first assignment compares with 0, not with an absent value.
	''' </summary>
	Dim sel_start_line_prev, line_number_prev, sel_len_prev As Integer
	Dim last_RightClick_macro_name As String

	''' <summary>
	''' REoptions is never assigned here, so it holds RegexOptions.None. A pattern built with it is
	''' case-sensitive and uses default matching until flags such as IgnoreCase or Multiline are
	''' Or-ed into it.
	''' </summary>
	Dim REoptions As RegexOptions

End Class
