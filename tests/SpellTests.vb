Imports NetSpell.SpellChecker

' Tools > Spell Check through the main window's own handlers, and the rules it rests on:
' the dictionary list of SpellCk, the word scanning and the suggestions.
Public Class SpellTests

    ' A tiny dictionary folder of its own: <temp>\dic\en-US.dic.
    Private Shared Function Make_Dic_Folder(ByVal ParamArray words As String()) As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "spelltest_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "dic"))
        File.WriteAllLines(Path.Combine(root, "dic", "en-US.dic"), words)
        Return root
    End Function

    Private Shared Function Button(ByVal f As Form, ByVal name As String) As Button
        Return CType(f.Controls.Find(name, True)(0), Button)
    End Function

    ' Starts this thread's main window as the program does, in a folder of its own (tab numbers
    ' as in a new process; the runner's arguments, taken for a command-line file, are dropped);
    ' Timer1's second tick runs Session_Initial_Load, which makes the first tab and sets up the
    ' checker.
    Private Shared Function Start_Window(ByVal root As String) As frmPgmEditWindow
        App_root = root
        tab_num_sel = 0
        tab_num_UB = 0
        Dim w As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
        w.Show()
        Command_Line_App = False
        Dim give_up As Date = Now.AddSeconds(20)
        Do While w.SpellChecker.Dictionary Is Nothing AndAlso Now < give_up
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return w
    End Function

    ' The text of the tab as a load puts it (no edit, empty undo history), caret at caret.
    Private Shared Function Load_Text(ByVal w As frmPgmEditWindow, ByVal text As String, ByVal caret As Integer) As RichTextBox
        w.TextChanged_Inhibit = True
        w.Current_rtb.Text = text
        w.TextChanged_Inhibit = False
        Clear_Edit_History(w.Current_rtb)
        w.Current_rtb.Select(caret, 0)
        Return w.Current_rtb
    End Function

    ' Clicks Tools > Spell Check; once its dialog is up, steps does there what the user does.
    Private Shared Sub Spell_Check(ByVal w As frmPgmEditWindow, ByVal steps As System.Action(Of Form))
        Dim f As Form = w.SpellChecker.SuggestionForm
        Dim failure As Exception = Nothing
        Dim t As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               If Not f.Visible Then Exit Sub
                               t.Stop()
                               Try
                                   steps(f)
                               Catch ex As Exception
                                   failure = ex
                                   f.DialogResult = DialogResult.Cancel
                               End Try
                           End Sub
        t.Start()
        w.mnuSpellCheck.PerformClick()
        t.Dispose()
        If failure IsNot Nothing Then Throw failure
    End Sub

    <Fact>
    Public Sub Spell_Check_stops_on_each_misspelt_word_and_edits_the_text()
        Dim saved As String = App_root
        Try
            RunSta(
                Sub()
                    Dim w = Start_Window(Make_Dic_Folder("this", "is", "a", "simple", "sample", "text", "the"))
                    Assert.True(Spell_Enable)
                    Dim rtb As RichTextBox = Load_Text(w, "Thiss is a smple text.", 0)
                    Dim seen As New List(Of String)
                    Spell_Check(w,
                        Sub(f As Form)
                            ' 1st stop: "Thiss"; Replace takes the first suggestion, "This".
                            seen.Add(w.SpellChecker.CurrentWord)
                            Assert.Contains("This", w.SpellChecker.Suggestions)
                            Button(f, "ButtonReplace").PerformClick()
                            ' 2nd stop: "smple"; "simple" chosen in the list.
                            seen.Add(w.SpellChecker.CurrentWord)
                            Assert.Contains("simple", w.SpellChecker.Suggestions)
                            CType(f.Controls.Find("lstSuggestions", True)(0), ListBox).SelectedItem = "simple"
                            Button(f, "ButtonReplace").PerformClick()
                        End Sub)
                    Assert.Equal(New String() {"Thiss", "smple"}, seen.ToArray)
                    Assert.Equal("This is a simple text.", rtb.Text)
                    ' The end of the text closed the form.
                    Assert.False(w.SpellChecker.SuggestionForm.Visible)
                    ' Each Replace is one step of the editor's Undo record.
                    Assert.True(Can_Undo())
                    w.UnDoToolStripMenuItem.PerformClick()
                    Assert.Equal("This is a smple text.", rtb.Text)
                    w.UnDoToolStripMenuItem.PerformClick()
                    Assert.Equal("Thiss is a smple text.", rtb.Text)

                    ' From the caret on (after "This"); Ignore passes "Thiss", Delete takes "smple" alone out.
                    rtb = Load_Text(w, "This Thiss is a smple text.", 4)
                    Spell_Check(w,
                        Sub(f As Form)
                            Button(f, "ButtonIgnore").PerformClick()
                            Assert.Equal("smple", w.SpellChecker.CurrentWord)
                            Button(f, "ButtonDelete").PerformClick()
                        End Sub)
                    Assert.Equal("This Thiss is a  text.", rtb.Text)
                    Assert.False(w.SpellChecker.SuggestionForm.Visible)
                End Sub)
        Finally
            App_root = saved
        End Try
    End Sub

    <Fact>
    Public Sub Dic_file_Array_lists_the_dic_names_sorted_or_none()
        Dim saved As String = App_root
        Try
            App_root = Make_Dic_Folder("word")
            File.WriteAllText(Path.Combine(App_root, "dic", "FR-FR.dic"), "mot")
            File.WriteAllText(Path.Combine(App_root, "dic", "de-DE.dic"), "Wort")
            File.WriteAllText(Path.Combine(App_root, "dic", "readme.txt"), "")
            ' Sorted without regard to case, so the saved index keeps its file.
            Assert.Equal(New String() {"de-DE.dic", "en-US.dic", "FR-FR.dic"}, Dic_file_Array())
            App_root = Path.Combine(App_root, "missing")
            Assert.Empty(Dic_file_Array())
        Finally
            App_root = saved
        End Try
    End Sub

    ' The program's own checker on a dictionary of a few words.
    Private Shared Function Checker(ByVal text As String, ByVal ParamArray words As String()) As Spelling
        Dim sp = TalneRix.My.MyProject.Forms.frmPgmEditWindow.SpellChecker
        Dim dic As New NetSpell.SpellChecker.Dictionary.WordDictionary(Nothing)
        dic.DictionaryFolder = Path.Combine(Make_Dic_Folder(words), "dic")
        dic.DictionaryFile = "en-US.dic"
        sp.Dictionary = dic
        sp.Text = text
        sp.SpellCheck()
        Return sp
    End Function

    <Fact>
    Public Sub Words_skip_names_and_numbers_and_keep_inner_apostrophes()
        RunSta(
            Sub()
                ' "x2y" and "var_name" are skipped; outer quotes are not part of the word.
                Dim sp = Checker("don't x2y var_name 'quoted' 42 Smiths's word-teh", "don't", "quoted", "word")
                Assert.Equal("Smiths's", sp.CurrentWord)
                Assert.Equal(31, sp.CurrentIndex)
                ' A hyphen splits words.
                sp.IgnoreWord()
                Assert.Equal("teh", sp.CurrentWord)
                Assert.Equal(45, sp.CurrentIndex)
            End Sub)
    End Sub

    <Fact>
    Public Sub Suggestions_come_nearest_first_in_the_words_case()
        RunSta(
            Sub()
                Dim sp = Checker("Teh", "tea", "ten", "the", "tech", "zebra")
                ' A swap of neighbours is one edit and shares every letter: first.
                Assert.Equal("The", sp.Suggestions(0))
                Assert.DoesNotContain("Zebra", sp.Suggestions)
                sp.Text = "TEH"
                sp.SpellCheck()
                Assert.Equal(New String() {"THE", "TECH", "TEA", "TEN"}, sp.Suggestions.ToArray)
                sp.Text = "qqqqqq"
                sp.SpellCheck()
                Assert.Empty(sp.Suggestions)
            End Sub)
    End Sub

End Class
