' Stand-in written for this project: NetSpell's Spelling is served by no package registry, so
' this file gives the members the program and its SuggestionForm call. It walks Text word by
' word, stops on each word the WordDictionary lacks, computes suggestions from that list, and
' raises the events the main window handles when a word is replaced or deleted and at the end.
Option Strict On
Imports System.ComponentModel
Imports NetSpell.SpellChecker.Dictionary

Namespace Global.NetSpell.SpellChecker

    ''' <summary>A word of Text, exactly as it stands there, and its 0-based index in Text.</summary>
    Public Class SpellingEventArgs
        Inherits EventArgs

        Private ReadOnly _word As String
        Private ReadOnly _textIndex As Integer

        Public Sub New(ByVal word As String, ByVal textIndex As Integer)
            _word = word
            _textIndex = textIndex
        End Sub

        Public ReadOnly Property TextIndex() As Integer
            Get
                Return _textIndex
            End Get
        End Property

        Public ReadOnly Property Word() As String
            Get
                Return _word
            End Get
        End Property
    End Class

    ''' <summary>A word of Text and the word put in its place.</summary>
    Public Class ReplaceWordEventArgs
        Inherits SpellingEventArgs

        Private ReadOnly _replacementWord As String

        Public Sub New(ByVal replacementWord As String, ByVal word As String, ByVal textIndex As Integer)
            MyBase.New(word, textIndex)
            _replacementWord = replacementWord
        End Sub

        Public ReadOnly Property ReplacementWord() As String
            Get
                Return _replacementWord
            End Get
        End Property
    End Class

    Public Class Spelling
        Inherits Component

        Private Const MaxEdits As Integer = 2
        Private Const MaxSuggestions As Integer = 10

        Private _dictionary As WordDictionary
        Private _text As String = ""
        Private _index As Integer          ' where the next search starts
        Private _word As String = ""       ' the misspelt word shown, "" when none
        Private _wordIndex As Integer
        Private _suggestions As New List(Of String)
        Private _form As Global.NetSpell.SpellChecker.Forms.SuggestionForm
        ' Kept while the program runs.
        Private ReadOnly _ignoreAll As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _replaceAll As New System.Collections.Generic.Dictionary(Of String, String)(StringComparer.Ordinal)

        Public Event EndOfText(ByVal sender As Object, ByVal e As EventArgs)
        Public Event DeletedWord(ByVal sender As Object, ByVal e As SpellingEventArgs)
        Public Event ReplacedWord(ByVal sender As Object, ByVal e As ReplaceWordEventArgs)
        ' For the SuggestionForm: a word to show.
        Friend Event MisspelledWord(ByVal sender As Object, ByVal e As SpellingEventArgs)

        Public Sub New(ByVal container As IContainer)
            MyBase.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property Dictionary() As WordDictionary
            Get
                Return _dictionary
            End Get
            Set(ByVal value As WordDictionary)
                _dictionary = value
            End Set
        End Property

        ''' <summary>The text to check. Setting it restarts the check at its start.</summary>
        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                _text = value
                _index = 0
                _word = ""
                _wordIndex = 0
                _suggestions = New List(Of String)
            End Set
        End Property

        ''' <summary>The dialog, made on first use and the same one after.</summary>
        Public ReadOnly Property SuggestionForm() As Global.NetSpell.SpellChecker.Forms.SuggestionForm
            Get
                If _form Is Nothing Then _form = New Global.NetSpell.SpellChecker.Forms.SuggestionForm(Me)
                Return _form
            End Get
        End Property

        Public ReadOnly Property CurrentWord() As String
            Get
                Return _word
            End Get
        End Property

        Public ReadOnly Property CurrentIndex() As Integer
            Get
                Return _wordIndex
            End Get
        End Property

        Public ReadOnly Property Suggestions() As List(Of String)
            Get
                Return _suggestions
            End Get
        End Property

        ''' <summary>
        ''' Finds the next word that is neither in the dictionary nor ignored, makes its
        ''' suggestions and raises MisspelledWord; words set for Replace All are replaced on the
        ''' way. With no such word left it raises EndOfText.
        ''' </summary>
        Public Sub SpellCheck()
            If _dictionary Is Nothing Then Throw New InvalidOperationException("No dictionary is set")
            Dim start As Integer
            Dim length As Integer
            Do While NextWord(_text, _index, start, length)
                Dim word As String = _text.Substring(start, length)
                _index = start + length
                If _dictionary.Contains(word) OrElse _ignoreAll.Contains(word) Then Continue Do
                _word = word
                _wordIndex = start
                Dim replacement As String = Nothing
                If _replaceAll.TryGetValue(word, replacement) Then
                    Replace(replacement)
                    Continue Do
                End If
                _suggestions = Suggest(word)
                RaiseEvent MisspelledWord(Me, New SpellingEventArgs(word, start))
                Exit Sub
            Loop
            _word = ""
            _suggestions = New List(Of String)
            RaiseEvent EndOfText(Me, EventArgs.Empty)
        End Sub

        Public Sub IgnoreWord()
            If _word = "" Then Exit Sub
            _index = _wordIndex + _word.Length
            SpellCheck()
        End Sub

        Public Sub IgnoreAllWord()
            If _word = "" Then Exit Sub
            _ignoreAll.Add(_word)
            IgnoreWord()
        End Sub

        Public Sub ReplaceWord(ByVal replacementWord As String)
            If _word = "" Then Exit Sub
            Replace(replacementWord)
            SpellCheck()
        End Sub

        Public Sub ReplaceAllWord(ByVal replacementWord As String)
            If _word = "" Then Exit Sub
            _replaceAll(_word) = replacementWord
            ReplaceWord(replacementWord)
        End Sub

        ''' <summary>Removes the word alone (not the space beside it) and goes on from there.</summary>
        Public Sub DeleteWord()
            If _word = "" Then Exit Sub
            Dim word As String = _word
            _text = _text.Remove(_wordIndex, word.Length)
            _index = _wordIndex
            _word = ""
            RaiseEvent DeletedWord(Me, New SpellingEventArgs(word, _wordIndex))
            SpellCheck()
        End Sub

        ' Text changes first, as the editor's text will, so later indexes still match it.
        Private Sub Replace(ByVal replacementWord As String)
            Dim word As String = _word
            _text = _text.Remove(_wordIndex, word.Length).Insert(_wordIndex, replacementWord)
            _index = _wordIndex + replacementWord.Length
            _word = ""
            RaiseEvent ReplacedWord(Me, New ReplaceWordEventArgs(replacementWord, word, _wordIndex))
        End Sub

        ''' <summary>
        ''' A word is a run of letters, digits, "_" and "'" with its outer apostrophes trimmed;
        ''' runs holding a digit or "_" are skipped (names, numbers in program text).
        ''' </summary>
        Friend Shared Function NextWord(ByVal text As String, ByVal from As Integer, ByRef start As Integer, ByRef length As Integer) As Boolean
            Dim i As Integer = from
            Do While i < text.Length
                If Not IsWordChar(text(i)) Then
                    i += 1
                    Continue Do
                End If
                Dim s As Integer = i
                Do While i < text.Length AndAlso IsWordChar(text(i))
                    i += 1
                Loop
                Dim e As Integer = i
                Do While s < e AndAlso text(s) = "'"c
                    s += 1
                Loop
                Do While e > s AndAlso text(e - 1) = "'"c
                    e -= 1
                Loop
                Dim letters As Boolean = e > s
                For k As Integer = s To e - 1
                    If Not (Char.IsLetter(text(k)) OrElse text(k) = "'"c) Then letters = False
                Next
                If letters Then
                    start = s
                    length = e - s
                    Return True
                End If
            Loop
            Return False
        End Function

        Private Shared Function IsWordChar(ByVal c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "'"c
        End Function

        ''' <summary>
        ''' Dictionary words within two edits (insert, delete, change, swap of neighbours),
        ''' nearest first, then those with the same first letter, then those with the fewest
        ''' letters not shared with the word (so "the" comes before "tea" for "teh"), then
        ''' alphabetical; at most ten, in the case pattern of the word (ALL CAPS or Initial).
        ''' </summary>
        Friend Function Suggest(ByVal word As String) As List(Of String)
            Dim lower As String = word.ToLowerInvariant
            Dim found As New List(Of Candidate)
            For Each entry As String In _dictionary.Words
                If Math.Abs(entry.Length - word.Length) > MaxEdits Then Continue For
                Dim entry_lower As String = entry.ToLowerInvariant
                Dim d As Integer = Distance(lower, entry_lower, MaxEdits)
                If d >= 1 AndAlso d <= MaxEdits Then
                    found.Add(New Candidate With {.Word = entry, .Edits = d, .SameFirst = entry_lower(0) = lower(0),
                                                  .Unshared = Unshared(lower, entry_lower)})
                End If
            Next
            found.Sort(Function(a As Candidate, b As Candidate)
                           If a.Edits <> b.Edits Then Return a.Edits.CompareTo(b.Edits)
                           If a.SameFirst <> b.SameFirst Then Return If(a.SameFirst, -1, 1)
                           If a.Unshared <> b.Unshared Then Return a.Unshared.CompareTo(b.Unshared)
                           Dim c As Integer = String.Compare(a.Word, b.Word, StringComparison.OrdinalIgnoreCase)
                           If c <> 0 Then Return c
                           Return String.CompareOrdinal(a.Word, b.Word)
                       End Function)
            Dim result As New List(Of String)
            For Each found_word As Candidate In found
                Dim suggestion As String = MatchCase(word, found_word.Word)
                If Not result.Contains(suggestion) Then result.Add(suggestion)
                If result.Count = MaxSuggestions Then Exit For
            Next
            Return result
        End Function

        Private Class Candidate
            Public Word As String
            Public Edits As Integer
            Public SameFirst As Boolean
            Public Unshared As Integer
        End Class

        ' How many letters of either word the other lacks (letters counted with repeats).
        Private Shared Function Unshared(ByVal a As String, ByVal b As String) As Integer
            Dim x As Char() = a.ToCharArray
            Dim y As Char() = b.ToCharArray
            Array.Sort(x)
            Array.Sort(y)
            Dim i As Integer = 0
            Dim j As Integer = 0
            Dim shared_count As Integer = 0
            Do While i < x.Length AndAlso j < y.Length
                If x(i) = y(j) Then
                    shared_count += 1
                    i += 1
                    j += 1
                ElseIf x(i) < y(j) Then
                    i += 1
                Else
                    j += 1
                End If
            Loop
            Return x.Length + y.Length - 2 * shared_count
        End Function

        Private Shared Function MatchCase(ByVal word As String, ByVal suggestion As String) As String
            If word.Length > 1 AndAlso word = word.ToUpperInvariant Then Return suggestion.ToUpperInvariant
            If Char.IsUpper(word(0)) Then Return Char.ToUpperInvariant(suggestion(0)) & suggestion.Substring(1)
            Return suggestion
        End Function

        ' Optimal string alignment distance; gives up (limit + 1) once a whole row passes limit.
        Private Shared Function Distance(ByVal a As String, ByVal b As String, ByVal limit As Integer) As Integer
            Dim m As Integer = b.Length
            Dim before As Integer() = New Integer(m) {}
            Dim prev As Integer() = New Integer(m) {}
            Dim cur As Integer() = New Integer(m) {}
            For j As Integer = 0 To m
                prev(j) = j
            Next
            For i As Integer = 1 To a.Length
                cur(0) = i
                Dim row_min As Integer = i
                For j As Integer = 1 To m
                    Dim cost As Integer = If(a(i - 1) = b(j - 1), 0, 1)
                    Dim v As Integer = Math.Min(Math.Min(prev(j) + 1, cur(j - 1) + 1), prev(j - 1) + cost)
                    If i > 1 AndAlso j > 1 AndAlso a(i - 1) = b(j - 2) AndAlso a(i - 2) = b(j - 1) Then
                        v = Math.Min(v, before(j - 2) + 1)
                    End If
                    cur(j) = v
                    If v < row_min Then row_min = v
                Next
                If row_min > limit Then Return limit + 1
                Dim spare As Integer() = before
                before = prev
                prev = cur
                cur = spare
            Next
            Return prev(m)
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _form IsNot Nothing Then _form.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
