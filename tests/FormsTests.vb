' Drives the editor's dialogs and main-window menu items the way a user would, by setting controls
' and calling PerformClick, then checks both the visible effect and what lands on disk. Most tests
' run through InTempRoot, which gives each test a fresh empty folder as App_root on an STA thread,
' so files such as Shortcuts.txt, the Macros folder and the Sessions folder never carry over
' between tests. Tests that need a live main window get it through Main, which resets the shared
' tab counters before showing the window. The printing tests either count the pages Preview_Pages
' returns, or use PostScriptDocument to replay the page loop onto a libgdiplus PostScript context
' and then count what was drawn.
Imports System.Text

' Customize Shortcuts, keystroke macros, Sessions, the Debug Window and printing,
' through the dialogs' own buttons and the main window's own menu items.
Public Class FormsTests

    ' Runs body on an STA thread with App_root pointing at a new empty folder, given to body.
    Private Shared Sub InTempRoot(ByVal body As Action(Of String))
        ' Formatting the GUID with "N" gives 32 hex digits without dashes, so each call gets a
        ' folder name of its own even when tests repeat.
        Dim root As String = Path.Combine(Path.GetTempPath(), "FormsTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        ' App_root is shared state read by the code under test, so it is saved before it is
        ' replaced and can be put back in the Finally.
        Dim old_root As String = App_root
        Try
            ' WinForms controls need a single-threaded apartment, so the body runs inside RunSta,
            ' and App_root is assigned just before it so everything the body calls reads and
            ' writes under the temp folder.
            RunSta(Sub()
                       App_root = root
                       body(root)
                   End Sub)
        Finally
            ' This runs even when an assertion in the body throws, so a failing test does not
            ' leave later tests working in its folder.
            App_root = old_root
        End Try
    End Sub

    ' Shows the main window of this (STA) thread, which runs its Load (and SS_Main in App_root).
    Private Shared Function Main() As frmPgmEditWindow
        ' The tabs of an earlier test's window are not this window's.
        tab_num_sel = 0
        tab_num_UB = 0
        ' This is the default instance from My.Forms, created on first access, and Show runs its
        ' Load.
        Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' A Keys flags value; its integer form, CInt(Ctrl_Shift_G), is what Shortcuts.txt stores after
    ''' the tab.
    ''' </summary>
    Private Shared ReadOnly Ctrl_Shift_G As Keys = Keys.Control Or Keys.Shift Or Keys.G

    <Fact>
    Public Sub Shortcut_assigned_in_the_dialog_is_applied_and_survives_a_restart()
        InTempRoot(Sub(root)
                       ' Only the window's menu items are needed here, so the window is fetched
                       ' but not shown.
                       Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
                       Dim dlg As New frmShortcuts
                       dlg.Show()
                       ' Items is keyed by the menu item's name, while the row's Text shows the
                       ' menu path.
                       Dim row As ListViewItem = dlg.ShortcutListView.Items("mnuGoTo")
                       Assert.Equal("Search > GoTo Line", row.Text)
                       row.Selected = True
                       ' Setting Captured_Keys directly puts the combination into the dialog
                       ' without sending keystrokes; Assign then writes its display form into the
                       ' row's second column.
                       dlg.Captured_Keys = Ctrl_Shift_G
                       dlg.ButtonAssign.PerformClick()
                       ' The row shows the readable "Ctrl+Shift+G", whereas the store holds the
                       ' integer value.
                       Assert.Equal("Ctrl+Shift+G", row.SubItems(1).Text)
                       ' Nothing changes before OK.
                       Assert.Equal(Keys.None, f.mnuGoTo.ShortcutKeys)
                       ' OK both sets the menu item's keys and writes the store.
                       dlg.ButtonOK.PerformClick()

                       Assert.Equal(Ctrl_Shift_G, f.mnuGoTo.ShortcutKeys)
                       ' The store has one line per customized item, made of the name, a tab and
                       ' the decimal Keys value; only mnuGoTo was changed, so the file has exactly
                       ' this one line.
                       Assert.Equal({"mnuGoTo" & vbTab & CStr(CInt(Ctrl_Shift_G))}, File.ReadAllLines(root & "/Shortcuts.txt"))
                       ' A restart: the keys come back from the store only.
                       f.mnuGoTo.ShortcutKeys = Keys.None
                       ' Update_Shortcuts rereads Shortcuts.txt under App_root and reapplies it.
                       Update_Shortcuts()
                       Assert.Equal(Ctrl_Shift_G, f.mnuGoTo.ShortcutKeys)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Update_Shortcuts_applies_only_valid_stored_keys_and_leaves_fixed_keys()
        InTempRoot(Sub(root)
                       Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
                       ' One good line among four kinds of bad line: an unknown item name, a key
                       ' without a modifier, a line without a tab and a non-numeric value. Each
                       ' must be skipped without stopping the load.
                       File.WriteAllLines(root & "/Shortcuts.txt", {
                           "mnuGoTo" & vbTab & CStr(CInt(Ctrl_Shift_G)),
                           "mnuNoSuchItem" & vbTab & CStr(CInt(Keys.Control Or Keys.K)),
                           "mnuFind" & vbTab & CStr(CInt(Keys.A)),
                           "not a pair",
                           "mnuSortLines" & vbTab & "x"})
                       ' A key is put on mnuReplace first, so the assert below shows that
                       ' Update_Shortcuts clears items absent from the store instead of merely
                       ' leaving them as they were.
                       f.mnuReplace.ShortcutKeys = Keys.Control Or Keys.H
                       Update_Shortcuts()
                       Assert.Equal(Ctrl_Shift_G, f.mnuGoTo.ShortcutKeys)
                       ' A plain letter is no shortcut; an item not in the store has none.
                       Assert.Equal(Keys.None, f.mnuFind.ShortcutKeys)
                       Assert.Equal(Keys.None, f.mnuReplace.ShortcutKeys)
                       ' The line for mnuSortLines held "x", so it was ignored and the item is
                       ' cleared like any unlisted item.
                       Assert.Equal(Keys.None, f.mnuSortLines.ShortcutKeys)
                       ' Items tagged "skip" keep their designer keys.
                       Assert.Equal(Keys.Control Or Keys.C, f.mnuCopy.ShortcutKeys)

                       ' No store: no customized keys, and no error.
                       File.Delete(root & "/Shortcuts.txt")
                       ' With the file gone, the key set by the first call is cleared again, so
                       ' nothing survives from memory.
                       Update_Shortcuts()
                       Assert.Equal(Keys.None, f.mnuGoTo.ShortcutKeys)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Recorded_typing_is_saved_loaded_from_Saved_Macros_and_played_from_the_recent_list()
        InTempRoot(Sub(root)
                       Dim f = Main()
                       ' Colouring is off, so the typed text stays plain.
                       Add_Color_to_Rtf = False
                       f.Create_New()
                       ' The first click starts recording and the second, after the typed keys,
                       ' stops it.
                       f.mnuRecordMacro.PerformClick()
                       For Each c As Char In "hi"
                           ' The key-press handler is called directly with each character, so the
                           ' recorder sees "h" and then "i".
                           f.Current_rtb_KeyPress(f.Current_rtb, New KeyPressEventArgs(c))
                       Next
                       f.mnuRecordMacro.PerformClick()
                       ' Stopping adds TRFP_delim once after the recorded keys.
                       Assert.Equal("hi" & TRFP_delim, f.Keystrokes_to_Send)

                       Dim sr As New frmMacrosSR
                       sr.Show()
                       sr.txtMacroName.Text = "Greet"
                       ' Save Recording writes the macro under Macros with the typed name and
                       ' makes it the active macro.
                       sr.ButtonSaveRecording.PerformClick()
                       sr.Close()

                       ' The buffer is cleared so that the asserts after Load show that Load is
                       ' what puts the macro back.
                       f.Keystrokes_to_Send = ""
                       Dim dlg As New frmMacros
                       dlg.Show()
                       ' The active macro (Str_Config(88), set by Save Recording) is selected.
                       Assert.Equal("Greet", dlg.txtMacroName.Text)
                       Assert.Equal("hi" & TRFP_delim, dlg.MacroText_rtb.Text)
                       ' Load copies the macro into the play buffer, stores it as the most recent
                       ' in Str_Config(161), enables Play and lists it first under Macros with a
                       ' "1  " prefix.
                       dlg.ButtonLoad.PerformClick()
                       Assert.Equal("Greet", Str_Config(88))
                       Assert.Equal("hi" & TRFP_delim, f.Keystrokes_to_Send)
                       Assert.Equal("Greet", Str_Config(161))
                       Assert.True(f.mnuPlayMacro.Enabled)
                       Assert.Equal("1  Greet", f.mnuMRecent1.Text)

                       ' Macros > 1 Greet, in another tab.
                       f.Create_New()
                       Dim before As String = f.Current_rtb.Text
                       ' With the caret at the start and nothing selected, the played "hi" is
                       ' inserted before the existing text.
                       f.Current_rtb.Select(0, 0)
                       f.mnuMRecent1.PerformClick()
                       Assert.Equal("hi" & before, f.Current_rtb.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Saving_the_active_macro_writes_CRLF_and_refreshes_what_Play_plays()
        InTempRoot(Sub(root)
                       ' SS_Main is run without showing the window; the file write below needs the
                       ' Macros folder under the new, empty root.
                       SS_Main()
                       Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
                       File.WriteAllText(root & "/Macros/Two", "old" & TRFP_delim)
                       ' This makes "Two" the active macro, which the dialog selects and shows on
                       ' Show.
                       Str_Config(88) = "Two"
                       Dim dlg As New frmMacros
                       dlg.Show()
                       Assert.Equal("old" & TRFP_delim, dlg.MacroText_rtb.Text)
                       ' A new name: no overwrite question.
                       dlg.txtMacroName.Text = "One"
                       ' The text is typed with a bare LF; the file check shows that Save writes
                       ' CRLF instead.
                       dlg.MacroText_rtb.Text = "a" & vbLf & "b" & TRFP_delim
                       dlg.ButtonSave.PerformClick()
                       Assert.Equal("a" & vbCrLf & "b" & TRFP_delim, File.ReadAllText(root & "/Macros/One"))
                       ' After the save the list holds both macros, with "One" first.
                       Assert.Equal({"One", "Two"}, dlg.MacroListBox.Items.Cast(Of String).ToArray())
                       ' Saving another macro leaves the active one alone.
                       Assert.Equal("Two", Str_Config(88))
                       ' The play buffer was not touched, because "One" is not the active macro.
                       Assert.NotEqual("a" & vbCrLf & "b" & TRFP_delim, f.Keystrokes_to_Send)

                       ' Deleting the file first makes "Two" a new name again, so no overwrite
                       ' question is asked, while it is still the active macro.
                       File.Delete(root & "/Macros/Two")
                       Str_Config(88) = "Two"
                       dlg.txtMacroName.Text = "Two"
                       dlg.MacroText_rtb.Text = "new" & TRFP_delim
                       dlg.ButtonSave.PerformClick()
                       ' Saving the active macro also refreshes the play buffer, so Play runs the
                       ' new text without a Load.
                       Assert.Equal("new" & TRFP_delim, f.Keystrokes_to_Send)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Sessions_are_created_renamed_and_deleted_on_disk()
        InTempRoot(Sub(root)
                       SS_Main()
                       Dim dlg As New frmSessions
                       ' A new user's session has no name: it is filed as "Default Session".
                       dlg.Create_Session("Work")
                       Assert.Equal("Work", Str_Config(2))
                       ' Each session folder holds its own PgmEdit_Config.txt, and the root config
                       ' also records the current session.
                       Dim default_cfg As String = File.ReadAllText(root & "/Sessions/Default Session/PgmEdit_Config.txt")
                       ' The vbLf before and the vbCrLf after prove that "2=..." is a whole line
                       ' of a CRLF file and not the tail of a key such as "12=".
                       Assert.Contains(vbLf & "2=Default Session" & vbCrLf, default_cfg)
                       Assert.Contains(vbLf & "2=Work" & vbCrLf, File.ReadAllText(root & "/Sessions/Work/PgmEdit_Config.txt"))
                       Assert.Contains(vbLf & "2=Work" & vbCrLf, File.ReadAllText(root & "/PgmEdit_Config.txt"))

                       ' Rename acts on the current session: it moves the folder and rewrites the
                       ' name inside the config.
                       dlg.Rename_Session("Job")
                       Assert.False(Directory.Exists(root & "/Sessions/Work"))
                       Assert.Contains(vbLf & "2=Job" & vbCrLf, File.ReadAllText(root & "/Sessions/Job/PgmEdit_Config.txt"))

                       ' Delete takes a session by name and removes its folder.
                       dlg.Delete_Session("Default Session")
                       Assert.False(Directory.Exists(root & "/Sessions/Default Session"))
                       ' A folder without a config is no session.
                       Directory.CreateDirectory(root & "/Sessions/Empty")
                       ' Show lists only those folders under Sessions that hold a config.
                       dlg.Show()
                       Assert.Equal({"Job"}, dlg.SessionListBox.Items.Cast(Of String).ToArray())
                       Assert.Equal("Current session: Job", dlg.lblCurrent.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Debug_window_measures_the_font_cell_while_hidden()
        RunSta(Sub()
                   Dim d As frmDebug = TalneRix.My.MyProject.Forms.frmDebug
                   d.RichTextBox1.Font = New Font("Courier New", 12)
                   ' Both values are zeroed, so the asserts show that Font_Calc_Zoom set them and
                   ' not an earlier test.
                   Font_Width_SessionFixed = 0
                   Font_Height_SessionFixed = 0
                   ' The measuring is done on the RichTextBox of a form that has never been shown.
                   Font_Calc_Zoom(d.RichTextBox1)
                   Assert.False(d.Visible)
                   Assert.True(Font_Width_SessionFixed > 0, "width " & Font_Width_SessionFixed)
                   Assert.True(Font_Height_SessionFixed > 0, "height " & Font_Height_SessionFixed)
               End Sub)
    End Sub

    <Fact>
    Public Sub Print_pages_hold_the_whole_text_and_wrap_long_lines()
        RunSta(Sub()
                   Dim rtb As New RichTextBox
                   rtb.Font = New Font("Courier New", 10)
                   Dim doc As New Drawing.Printing.PrintDocument

                   ' Ten short lines fit on one page.
                   rtb.Text = String.Join(vbLf, Enumerable.Range(1, 10).Select(Function(i) "line " & i))
                   ' Print_Setup attaches the text and the page handling to doc; Preview_Pages
                   ' renders it and returns the pages.
                   Print_Setup(rtb, doc)
                   Assert.Equal(1, Preview_Pages(doc).Count)

                   ' 100 lines of 10-point text need two pages of 10 inches.
                   rtb.Text = String.Join(vbLf, Enumerable.Range(1, 100).Select(Function(i) "line " & i))
                   Print_Setup(rtb, doc)
                   Assert.Equal(2, Preview_Pages(doc).Count)

                   ' One line of 20000 characters wraps over several pages.
                   rtb.Text = New String("x"c, 20000)
                   Print_Setup(rtb, doc)
                   ' A range is asserted because how many characters fit on a line, and so how
                   ' many pages result, depends on the platform's font metrics.
                   Assert.InRange(Preview_Pages(doc).Count, 2, 10)
               End Sub)
    End Sub

    ' What Mono prints a job on: libgdiplus's PostScript Graphics, one for all the pages.
    <Runtime.InteropServices.DllImport("libgdiplus")>
    Private Shared Function GdipGetPostScriptGraphicsContext(ByVal file As String, ByVal width As Integer, ByVal height As Integer, ByVal dpi_x As Double, ByVal dpi_y As Double, ByRef graphics As IntPtr) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libgdiplus")>
    Private Shared Function GdipGetPostScriptSavePage(ByVal graphics As IntPtr) As Integer
    End Function

    ' Runs the document's pages as Mono's Print does on a printer, on Letter paper with half-inch
    ' margins, into the PostScript file given.
    Private Class PostScriptDocument
        Inherits Drawing.Printing.PrintDocument
        Friend Sub Print_To(ByVal file As String)
            Dim ps As IntPtr
            Using New Bitmap(1, 1) ' starts GDI+
            End Using
            ' 612 by 792 points is Letter size (8.5 by 11 inches at 72 points per inch), drawn at
            ' 300 dpi; ps receives the context handle, which Graphics.FromHdc wraps.
            GdipGetPostScriptGraphicsContext(file, 612, 792, 300, 300, ps)
            Using g As Graphics = Graphics.FromHdc(ps)
                OnBeginPrint(New Drawing.Printing.PrintEventArgs())
                Dim e As Drawing.Printing.PrintPageEventArgs
                Do
                    ' Bounds are in hundredths of an inch: the 850 by 1100 page is Letter, and 50
                    ' in from each edge leaves the 750 by 1000 margin area. A new args object is
                    ' made each time, so HasMorePages starts False and only the handler can ask
                    ' for another page.
                    e = New Drawing.Printing.PrintPageEventArgs(g, New Rectangle(50, 50, 750, 1000), New Rectangle(0, 0, 850, 1100), Nothing)
                    OnPrintPage(e)
                    ' This closes the current PostScript page, so the next OnPrintPage draws on a
                    ' fresh one.
                    GdipGetPostScriptSavePage(ps)
                Loop While e.HasMorePages
            End Using
        End Sub
    End Class

    <Fact>
    Public Sub Print_on_the_printer_keeps_every_line_within_the_margins()
        RunSta(Sub()
                   Dim rtb As New RichTextBox
                   rtb.Font = New Font("Courier New", 10)
                   ' 120 lines run over several pages, so some lines fall near page breaks, where
                   ' a line could slip into a margin.
                   rtb.Text = String.Join(vbLf, Enumerable.Range(1, 120).Select(Function(i) "line " & i))
                   Dim doc As New PostScriptDocument
                   Print_Setup(rtb, doc)
                   Dim file As String = Path.GetTempFileName()
                   doc.Print_To(file)
                   ' cairo leaves out of the PostScript the lines the margins clip off; each line left
                   ' is shown by one Tj or TJ.
                   Dim ps As String = IO.File.ReadAllText(file)
                   IO.File.Delete(file)
                   ' Each remaining line ends in one Tj or TJ operator, so a count of exactly 120
                   ' means every line was drawn inside the margins of some page, none clipped and
                   ' none repeated.
                   Assert.Equal(120, RegularExpressions.Regex.Matches(ps, "T[jJ]$", RegularExpressions.RegexOptions.Multiline).Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub Print_after_a_preview_sends_the_pages_to_the_printer()
        RunSta(Sub()
                   Dim doc As New Drawing.Printing.PrintDocument
                   ' What Mono's preview dialog leaves on the document it shares with File > Print.
                   doc.PrintController = New PrintControllerWithStatusDialog(New Drawing.Printing.PreviewPrintController())
                   Print_Setup(New RichTextBox, doc)
                   ' Print_Setup has replaced the controller with a StandardPrintController, so
                   ' pages go to the printer.
                   Assert.IsType(Of Drawing.Printing.StandardPrintController)(doc.PrintController)
               End Sub)
    End Sub

    <Fact>
    Public Sub Sort_Lines_sorts_only_the_whole_lines_selected()
        InTempRoot(Sub(root)
                       Dim f = Main()
                       Add_Color_to_Rtf = False
                       f.Create_New()
                       ' Highlight_Active is indexed by tab; it is turned off for the new tab.
                       Highlight_Active(tab_num_sel) = False
                       f.Current_rtb.Text = "banana" & vbLf & "apple" & vbLf & "cherry" & vbLf & "date" & vbLf
                       ' "apple" and "cherry" with their line feeds: the line after them stays out.
                       f.Current_rtb.Select(7, 13)
                       Dim dlg As frmSortLines = TalneRix.My.MyProject.Forms.frmSortLines
                       dlg.Show()
                       ' With text selected, the dialog opens with Selected Text checked, which
                       ' limits the sort to the selection.
                       Assert.True(dlg.cbSelectedText.Checked)
                       dlg.rbZ_A.Checked = True
                       ' Z to A swaps the two selected lines to cherry then apple; banana and date
                       ' do not move.
                       dlg.ButtonApply.PerformClick()
                       Assert.Equal("banana" & vbLf & "cherry" & vbLf & "apple" & vbLf & "date" & vbLf, f.Current_rtb.Text)
                       ' A blank line in the selection is dropped, and the selection ends with the sorted lines.
                       f.Current_rtb.Text = "banana" & vbLf & "apple" & vbLf & vbLf & "cherry" & vbLf & "date" & vbLf
                       ' 14 characters now cover "apple" and its LF, the blank LF, and "cherry"
                       ' and its LF.
                       f.Current_rtb.Select(7, 14)
                       dlg.ButtonApply.PerformClick()
                       ' After the sort the blank line is gone, so the selection holds 13
                       ' characters, the two sorted lines and their LFs.
                       Assert.Equal("cherry" & vbLf & "apple" & vbLf, f.Current_rtb.SelectedText)
                   End Sub)
    End Sub

End Class
