<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDebug
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' LineNumbers.ZoomFactorChange measures the font in RichTextBox1 while this form is hidden;
		' under Mono a box without a handle gives every character position as 0, so create it now.
		Dim rtb_handle As System.IntPtr = Me.RichTextBox1.Handle
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
		Me.SuspendLayout()
		'
		'RichTextBox1
		'
		Me.RichTextBox1.BackColor = System.Drawing.Color.White
		Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.RichTextBox1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
		Me.RichTextBox1.Name = "RichTextBox1"
		Me.RichTextBox1.ReadOnly = True
		Me.RichTextBox1.Size = New System.Drawing.Size(484, 161)
		Me.RichTextBox1.TabIndex = 0
		' Two lines, the second at least three characters long: Font_Calc_Zoom measures the cell
		' from them. Set here, not in Load, because the form is used without being shown.
		Me.RichTextBox1.Text = " abcjklABCDEFGHIJKLMNOPQRSTUVWXYZ" & Global.Microsoft.VisualBasic.ChrW(10) & " 0123456789!@#$%^&*()_-+=|\{}[]<>"
		Me.RichTextBox1.WordWrap = False
		'
		'frmDebug
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(484, 161)
		Me.Controls.Add(Me.RichTextBox1)
		Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "frmDebug"
		Me.ShowInTaskbar = False
		Me.Text = "Debug Window"
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
#End Region
End Class
