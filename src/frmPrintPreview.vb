Option Strict On
Option Explicit On
''' <summary>
''' Print Preview when no printer is installed: the print dialogs then cannot lay out a page, so
''' PrintSubs.Preview_Pages draws the pages on images and this window shows them side by side,
''' at half size.
''' </summary>
Friend Class frmPrintPreview

	Friend Sub Show_Pages(ByVal pages As List(Of Image))
		For Each page As Image In pages
			Dim page_box As New PictureBox()
			page_box.Image = page
			page_box.SizeMode = PictureBoxSizeMode.Zoom
			page_box.Size = New Size(page.Width \ 2, page.Height \ 2)
			page_box.BackColor = Color.White
			page_box.Margin = New Padding(12)
			PagePanel.Controls.Add(page_box)
		Next
		lblPages.Text = CStr(pages.Count) & If(pages.Count = 1, " page", " pages") & " (no printer installed: Letter paper, half-inch margins)"
		Me.ShowDialog()
	End Sub

	Private Sub frmPrintPreview_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		For Each page_box As PictureBox In PagePanel.Controls
			page_box.Image.Dispose()
		Next
		Me.Dispose()
	End Sub

End Class
