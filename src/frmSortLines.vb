' Dialog that sets the options for sorting lines in the editor's current rich text box. Apply runs
' Sort_lines with no arguments and does not close the dialog. The help button and F1 both open the
' sort help.
Option Strict Off
Option Explicit On


Friend Class frmSortLines
	Inherits System.Windows.Forms.Form
	
	
	
	
    Private Sub frmSortLines_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Both the enabled and checked states come from the same selection test, so with no
        ' selection the option is greyed out and unticked, and with a selection it starts ticked.
        cbSelectedText.Enabled = (frmPgmEditWindow.Current_rtb.SelectionLength > 0)
        cbSelectedText.Checked = (frmPgmEditWindow.Current_rtb.SelectionLength > 0)
	End Sub
	
	Private Sub frmSortLines_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
	End Sub
	Private Sub frmSortLines_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
		Call Open_Sort_Help()
	End Sub
	Private Sub frmSortLines_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = System.Windows.Forms.Keys.F1 Then
			Call Open_Sort_Help()
		End If
	End Sub
	
	Private Sub rbAlpha_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAlpha.CheckedChanged
		' Case sensitivity only applies to alphabetic sorting. Switching modes changes whether the
		' box is enabled but never clears its tick.
		If rbAlpha.Checked = True Then cbCaseSensitive.Enabled = True
	End Sub
	Private Sub rbNumeric_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNumeric.CheckedChanged
		If rbNumeric.Checked = True Then cbCaseSensitive.Enabled = False
	End Sub
	
	Private Sub ButtonApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonApply.Click
		Call Sort_lines()
	End Sub
	
End Class
