' Stand-in written for this project: NetSpell's suggestion dialog, served by no package
' registry. It shows each word the Spelling stops on, in its line, with the suggestions, and
' passes the choice (Ignore, Ignore All, Replace, Replace All, Delete) back to the Spelling.
Option Strict On
Imports Microsoft.VisualBasic

Namespace Global.NetSpell.SpellChecker.Forms

    Public Class SuggestionForm
        Inherits System.Windows.Forms.Form

        Private ReadOnly _spelling As Spelling

        Friend Sub New(ByVal checker As Spelling)
            MyBase.New()
            InitializeComponent()
            _spelling = checker
            AddHandler checker.MisspelledWord, AddressOf Checker_MisspelledWord
        End Sub

        ' A modal form loads again on every ShowDialog: clear the last check before the Load
        ' handlers (the program's starts the check) run.
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            rtbLine.Clear()
            txtChangeTo.Clear()
            lstSuggestions.Items.Clear()
            SetButtons(False)
            MyBase.OnLoad(e)
        End Sub

        Private Sub Checker_MisspelledWord(ByVal sender As Object, ByVal e As SpellingEventArgs)
            Dim text As String = _spelling.Text
            Dim breaks As Char() = New Char() {ChrW(10), ChrW(13)}
            Dim line_start As Integer = 0
            If e.TextIndex > 0 Then line_start = text.LastIndexOfAny(breaks, e.TextIndex - 1) + 1
            Dim line_end As Integer = text.IndexOfAny(breaks, e.TextIndex)
            If line_end < 0 Then line_end = text.Length

            rtbLine.Text = text.Substring(line_start, line_end - line_start)
            rtbLine.Select(e.TextIndex - line_start, e.Word.Length)
            rtbLine.SelectionColor = Color.Red
            rtbLine.Select(0, 0)

            lstSuggestions.Items.Clear()
            lstSuggestions.Items.AddRange(_spelling.Suggestions.ToArray)
            If lstSuggestions.Items.Count > 0 Then
                lstSuggestions.SelectedIndex = 0
                txtChangeTo.Text = _spelling.Suggestions(0)
            Else
                txtChangeTo.Text = e.Word
            End If
            SetButtons(True)
        End Sub

        Private Sub SetButtons(ByVal enabled As Boolean)
            ButtonIgnore.Enabled = enabled
            ButtonIgnoreAll.Enabled = enabled
            ButtonReplace.Enabled = enabled
            ButtonReplaceAll.Enabled = enabled
            ButtonDelete.Enabled = enabled
        End Sub

        Private Sub lstSuggestions_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstSuggestions.SelectedIndexChanged
            If lstSuggestions.SelectedItem IsNot Nothing Then txtChangeTo.Text = lstSuggestions.SelectedItem.ToString
        End Sub

        Private Sub lstSuggestions_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstSuggestions.DoubleClick
            If lstSuggestions.SelectedItem IsNot Nothing Then ButtonReplace.PerformClick()
        End Sub

        ' Each choice disables the buttons first; the next word enables them again, and at the
        ' end of the text the program's EndOfText handler closes the form.
        Private Sub ButtonIgnore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonIgnore.Click
            SetButtons(False)
            _spelling.IgnoreWord()
        End Sub

        Private Sub ButtonIgnoreAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonIgnoreAll.Click
            SetButtons(False)
            _spelling.IgnoreAllWord()
        End Sub

        Private Sub ButtonReplace_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonReplace.Click
            SetButtons(False)
            _spelling.ReplaceWord(txtChangeTo.Text)
        End Sub

        Private Sub ButtonReplaceAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonReplaceAll.Click
            SetButtons(False)
            _spelling.ReplaceAllWord(txtChangeTo.Text)
        End Sub

        Private Sub ButtonDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonDelete.Click
            SetButtons(False)
            _spelling.DeleteWord()
        End Sub

    End Class

End Namespace
