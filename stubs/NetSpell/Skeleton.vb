' TEMPORARY declarations only, to be replaced by the working stand-in.
Namespace Global.NetSpell.SpellChecker
 Public Class Spelling : Inherits System.ComponentModel.Component
  Public Sub New(c As System.ComponentModel.IContainer) : End Sub
  Public Property Dictionary As NetSpell.SpellChecker.Dictionary.WordDictionary
  Public Property Text As String
  Public ReadOnly Property SuggestionForm As NetSpell.SpellChecker.Forms.SuggestionForm
  Public Sub SpellCheck() : End Sub
  Public Event EndOfText(s As Object, e As EventArgs)
  Public Event DeletedWord(s As Object, e As SpellingEventArgs)
  Public Event ReplacedWord(s As Object, e As ReplaceWordEventArgs)
 End Class
 Public Class SpellingEventArgs : Inherits EventArgs
  Public TextIndex As Integer, Word As String
 End Class
 Public Class ReplaceWordEventArgs : Inherits SpellingEventArgs
  Public ReplacementWord As String
 End Class
End Namespace
Namespace Global.NetSpell.SpellChecker.Dictionary
 Public Class WordDictionary : Inherits System.ComponentModel.Component
  Public Sub New(c As System.ComponentModel.IContainer) : End Sub
  Public Property DictionaryFolder As String
  Public Property DictionaryFile As String
 End Class
End Namespace
Namespace Global.NetSpell.SpellChecker.Forms
 Public Class SuggestionForm : Inherits System.Windows.Forms.Form
 End Class
End Namespace
