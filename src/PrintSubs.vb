Option Strict On
Option Explicit On
Imports System.Drawing.Printing

''' <summary>
''' File > Page Setup, Print Preview and Print of the current tab's text. The text is drawn in the
''' tab's font, long lines wrapped, over as many pages as it takes.
''' </summary>
Module PrintSubs

    ''' <summary>
    ''' The text and font being printed, kept by Print_Setup for the page handler, and the index
    ''' of the first character not printed yet.
    ''' </summary>
    Dim Print_Text As String = ""
    Dim Print_Font As Font
    Dim Print_Position As Integer
    ''' <summary>
    ''' The document the page handlers are attached to, so they are attached only once.
    ''' </summary>
    Dim Handlers_Document As PrintDocument

    ' With no printer installed the page settings cannot be read, so the preview lays the pages
    ' out on Letter paper with half-inch margins, in hundredths of an inch.
    Const No_Printer_Page_Width As Integer = 850
    Const No_Printer_Page_Height As Integer = 1100
    Const No_Printer_Margin As Integer = 50

    Friend Sub PageSetup(ByVal dlg As PageSetupDialog, ByVal doc As PrintDocument)
        On Error GoTo PageSetup_Err

        ' Without EnableMetric the dialog shrinks the margins in metric locales.
        dlg.EnableMetric = True
        dlg.ShowDialog()
        Exit Sub

PageSetup_Err:
        MsgBox(Err.Description)
    End Sub

    Friend Sub PrintPreview(ByVal rtb As RichTextBox, ByVal dlg As PrintPreviewDialog, ByVal printDlg As PrintDialog, ByVal doc As PrintDocument)
        On Error GoTo Preview_Err

        Print_Setup(rtb, doc)
        If PrinterSettings.InstalledPrinters.Count > 0 Then
            dlg.ShowDialog()
        Else
            frmPrintPreview.Show_Pages(Preview_Pages(doc))
        End If
        Exit Sub

Preview_Err:
        MsgBox(Err.Description)
    End Sub

    Friend Sub PrintTxt(ByVal rtb As RichTextBox, ByVal printDlg As PrintDialog, ByVal doc As PrintDocument)
        On Error GoTo Print_Err

        Print_Setup(rtb, doc)
        ' With no printer installed, Print raises InvalidPrinterException ("No printers are installed").
        If printDlg.ShowDialog() = DialogResult.OK Then
            doc.Print()
        End If
        Exit Sub

Print_Err:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Keeps the text and font for the page handler and attaches the handlers to doc.
    ''' </summary>
    Friend Sub Print_Setup(ByVal rtb As RichTextBox, ByVal doc As PrintDocument)
        Print_Text = rtb.Text
        Print_Font = rtb.Font
        Print_Position = 0
        ' Under Mono the preview leaves its own controller on the shared document (and Print's dialog
        ' wraps whatever controller it finds), so each run starts from the printer's.
        doc.PrintController = New StandardPrintController()
        If doc IsNot Handlers_Document Then
            AddHandler doc.BeginPrint, AddressOf Print_BeginPrint
            AddHandler doc.PrintPage, AddressOf Print_PrintPage
            Handlers_Document = doc
        End If
    End Sub

    ''' <summary>
    ''' Lays the pages out on images through the same page handler, for the preview when no
    ''' printer is installed.
    ''' </summary>
    Friend Function Preview_Pages(ByVal doc As PrintDocument) As List(Of Image)
        Dim pages As New List(Of Image)
        Dim page_bounds As New Rectangle(0, 0, No_Printer_Page_Width, No_Printer_Page_Height)
        Dim margin_bounds As New Rectangle(No_Printer_Margin, No_Printer_Margin, No_Printer_Page_Width - 2 * No_Printer_Margin, No_Printer_Page_Height - 2 * No_Printer_Margin)
        Dim more_pages As Boolean = True

        Print_BeginPrint(doc, New PrintEventArgs())
        Do While more_pages
            ' One pixel per hundredth of an inch, as on a printer page.
            Dim page As New Bitmap(No_Printer_Page_Width, No_Printer_Page_Height)
            page.SetResolution(100, 100)
            Using g As Graphics = Graphics.FromImage(page)
                g.Clear(Color.White)
                Dim e As New PrintPageEventArgs(g, margin_bounds, page_bounds, doc.DefaultPageSettings)
                Print_PrintPage(doc, e)
                more_pages = e.HasMorePages
            End Using
            pages.Add(page)
        Loop
        Return pages
    End Function

    ''' <summary>
    ''' Print after a preview reuses the document, so every run starts at the first character.
    ''' </summary>
    Private Sub Print_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
        Print_Position = 0
    End Sub

    ''' <summary>
    ''' Draws as much of the remaining text as fits in the margins, whole lines only, and asks for
    ''' another page while text remains.
    ''' </summary>
    Private Sub Print_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim format As New StringFormat()
        format.FormatFlags = StringFormatFlags.LineLimit
        Dim area As New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        ' Under Mono the printer's Graphics (a cairo PostScript surface, the only one without bounds)
        ' measures and draws text in points whatever its PageUnit, while the margins are in hundredths of
        ' an inch: there the unit is made the point and the hundredths are scaled to points, so a page
        ' holds what the preview's page image (a pixel to the hundredth) holds. The transform is set, not
        ' added to, as all pages share the Graphics.
        If e.Graphics.VisibleClipBounds.IsEmpty Then
            e.Graphics.PageUnit = GraphicsUnit.Point
            e.Graphics.Transform = New Drawing2D.Matrix(0.72F, 0, 0, 0.72F, 0, 0)
        End If

        ' Only the lines that could fit are measured, not the rest of a long text. Mono sizes the text as
        ' on the screen on the printer and the preview alike, so the line height is the screen's.
        Dim max_lines As Integer = CInt(area.Height / Print_Font.GetHeight()) + 1
        Dim page_end As Integer = Print_Position
        For i As Integer = 1 To max_lines
            page_end = Print_Text.IndexOf(vbLf, page_end, StringComparison.Ordinal) + 1
            If page_end = 0 Then
                page_end = Print_Text.Length
                Exit For
            End If
        Next
        Dim page_text As String = Print_Text.Substring(Print_Position, page_end - Print_Position)

        Dim chars_fitted, lines_filled As Integer
        e.Graphics.MeasureString(page_text, Print_Font, area.Size, format, chars_fitted, lines_filled)
        e.Graphics.DrawString(page_text.Substring(0, chars_fitted), Print_Font, Brushes.Black, area, format)

        Print_Position += chars_fitted
        e.HasMorePages = chars_fitted > 0 AndAlso Print_Position < Print_Text.Length
    End Sub

End Module
