Option Strict On
Option Explicit On
''' <summary>
''' File > Debug Window. RichTextBox1 holds a two-line font sample; LineNumbers.ZoomFactorChange
''' gives it the current tab's font and zoom and measures the character cell in it, whether the
''' window is shown or not.
''' </summary>
Friend Class frmDebug

End Class
