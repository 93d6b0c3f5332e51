' Lets the user clear editor bookmarks, numbered 1 to 9 and A to F (10 to 15). Load marks each
' button whose slot in Str_Config (50 plus the bookmark number) is non-empty. Clearing a single
' bookmark or all of them resets the matching frmPgmEditWindow toolbar item's colour and tooltip,
' hides its image in Panel2 and empties that Str_Config slot.
#Region "Imports"

Option Strict On
Option Explicit On
Imports System.ComponentModel

#End Region

Partial Friend Class frmBookmarkClr
	
	Private Sub frmBookmarkClr_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Buttons 10 to 15 and the wider form are shown only while the editor's mnuA_F item is
		' checked.
		Dim bDisplay_F As Boolean = frmPgmEditWindow.mnuA_F.Checked
		
		btn10.Visible = bDisplay_F
		btn11.Visible = bDisplay_F
		btn12.Visible = bDisplay_F
		btn13.Visible = bDisplay_F
		btn14.Visible = bDisplay_F
		btn15.Visible = bDisplay_F
		If bDisplay_F Then
			Me.Width = 490
		Else
			Me.Width = 315
		End If
		
		'-----------------------------------------------------------------------
		' Show which bookmarks have been set
		'-----------------------------------------------------------------------
		Dim sNumber, IsBookmark_Clr As String
		For Each tbtnClr As ToolStripButton In Clr_ToolStrip1.Items
			sNumber = tbtnClr.Text
			If IsNumeric(sNumber) = False Then
				' A letter label maps to its number by subtracting 55 from its character code,
				' e.g. "C" is 67 - 55 = 12, which reads Str_Config(62).
				sNumber = CStr(Asc(sNumber) - 55)
			End If
			IsBookmark_Clr = Str_Config(50 + CInt(sNumber))
			If IsBookmark_Clr <> "" Then
				tbtnClr.BackColor = Color.LightGreen
			End If
		Next
		
	End Sub
	
	Private Sub frmBookmarkClr_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Me.Dispose()
	End Sub

	Private Sub frmBookmarkClr_HelpButtonClicked(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.HelpButtonClicked
		SubCommon.Open_Bookmark_Help()
	End Sub
	
    Private Sub frmBookmarkClr_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = e.KeyCode
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            SubCommon.Open_Bookmark_Help()
        End If
    End Sub
	
	
	'----------------------------------------------------------------------------------------
	' Clears the selected bookmark
	'----------------------------------------------------------------------------------------
	Private Sub Clear_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles btn1.Click, btn2.Click, btn3.Click, btn4.Click, btn5.Click, btn6.Click, _
			btn7.Click, btn8.Click, btn9.Click, btn10.Click, btn11.Click, btn12.Click, btn13.Click, btn14.Click, btn15.Click
		
		Dim sNumber As String = ""
		For Each tbtnClr As ToolStripButton In Clr_ToolStrip1.Items
			' The clicked button is found by comparing each button's Text with sender.ToString,
			' which for a ToolStripItem gives its Text.
			If tbtnClr.Text = sender.ToString Then
				sNumber = tbtnClr.Text
				If IsNumeric(sNumber) = False Then
					sNumber = CStr(Asc(sNumber) - 55)
				End If
				tbtnClr.BackColor = Color.White
				Exit For
			End If
		Next
		
		Call Clear_MainBookmark(CInt(sNumber))
	End Sub
	
	Private Sub ButtonClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClearAll.Click
		Dim str_Temp As String = ""
		
		For Each a_Item As ToolStripItem In frmPgmEditWindow.ToolStrip1.Items
			str_Temp = a_Item.Text
			If Len(str_Temp) = 1 Then
				' And binds tighter than Or, so this accepts a character in either the ACS_1 to
				' ACS_9 range or the ACS_A to ACS_F range.
				If Asc(str_Temp) >= ACS_1 And Asc(str_Temp) <= ACS_9 Or _
						Asc(str_Temp) >= ACS_A And Asc(str_Temp) <= ACS_F Then
					
					If IsNumeric(str_Temp) = False Then
						str_Temp = CStr(Asc(str_Temp) - 55)
					End If
					a_Item.BackColor = Color.White
					a_Item.ToolTipText = "Set Bookmark " & a_Item.Text
					Call Hide_Bookmark_Image(CInt(str_Temp))
					Str_Config(50 + CInt(str_Temp)) = ""
				End If
			End If
		Next
		
		' Setting DialogResult closes the form when it was shown as a modal dialog.
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub
	
	''' <summary>
	''' Also reachable from other code; it clears only the first toolbar item whose mapped number
	''' equals btn_number.
	''' </summary>
	Friend Sub Clear_MainBookmark(ByVal btn_number As Integer)
		Dim str_Temp As String = ""
		
		For Each a_Item As ToolStripItem In frmPgmEditWindow.ToolStrip1.Items
			str_Temp = a_Item.Text
			If Len(str_Temp) = 1 Then
				If Asc(str_Temp) >= ACS_1 And Asc(str_Temp) <= ACS_9 Or _
						Asc(str_Temp) >= ACS_A And Asc(str_Temp) <= ACS_F Then
					
					If IsNumeric(str_Temp) = False Then
						str_Temp = CStr(Asc(str_Temp) - 55)
					End If
					If str_Temp = CStr(btn_number) Then
						a_Item.BackColor = Color.White
						a_Item.ToolTipText = "Set Bookmark " & a_Item.Text
						Call Hide_Bookmark_Image(btn_number)
						Str_Config(50 + btn_number) = ""
						Exit For
					End If
				End If
			End If
		Next
	End Sub
	
	' To clear bookmark image in picture box
	Private Sub Hide_Bookmark_Image(ByVal btn_number As Integer)
		' Looks up picture boxes by name, so bookmark 12 hides the control named "pb12". The loop
		' continues after a match, so every Panel2 control with that name is hidden.
		With frmPgmEditWindow
			For Each a_Control As Control In .Panel2.Controls
				If a_Control.Name = "pb" & btn_number Then
					a_Control.Visible = False
				End If
			Next
		End With
	End Sub
End Class
