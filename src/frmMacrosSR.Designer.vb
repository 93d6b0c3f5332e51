<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMacrosSR
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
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
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ButtonClose = New System.Windows.Forms.Button()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.txtMacroName = New System.Windows.Forms.TextBox()
		Me.ButtonSaveRecording = New System.Windows.Forms.Button()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.MacroListBox = New System.Windows.Forms.ListBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.MacroText_rtb = New System.Windows.Forms.RichTextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'ButtonClose
		'
		Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.ButtonClose.Location = New System.Drawing.Point(551, 381)
		Me.ButtonClose.Name = "ButtonClose"
		Me.ButtonClose.Size = New System.Drawing.Size(86, 24)
		Me.ButtonClose.TabIndex = 5
		Me.ButtonClose.TabStop = False
		Me.ButtonClose.Text = "Close"
		Me.ButtonClose.UseVisualStyleBackColor = True
		'
		'txtMacroName
		'
		Me.txtMacroName.BackColor = System.Drawing.Color.White
		Me.txtMacroName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtMacroName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMacroName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMacroName.ForeColor = System.Drawing.Color.Black
		Me.txtMacroName.HideSelection = False
		Me.txtMacroName.Location = New System.Drawing.Point(117, 24)
		Me.txtMacroName.MaxLength = 80
		Me.txtMacroName.Name = "txtMacroName"
		Me.txtMacroName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMacroName.Size = New System.Drawing.Size(210, 22)
		Me.txtMacroName.TabIndex = 1
		Me.txtMacroName.TabStop = False
		Me.ToolTip1.SetToolTip(Me.txtMacroName, "Name of macro")
		Me.txtMacroName.WordWrap = False
		'
		'ButtonSaveRecording
		'
		Me.ButtonSaveRecording.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.ButtonSaveRecording.Location = New System.Drawing.Point(26, 381)
		Me.ButtonSaveRecording.Name = "ButtonSaveRecording"
		Me.ButtonSaveRecording.Size = New System.Drawing.Size(120, 24)
		Me.ButtonSaveRecording.TabIndex = 61
		Me.ButtonSaveRecording.TabStop = False
		Me.ButtonSaveRecording.Text = " Save Recording"
		Me.ToolTip1.SetToolTip(Me.ButtonSaveRecording, "Save Recorded keystrokes")
		Me.ButtonSaveRecording.UseVisualStyleBackColor = True
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(28, 68)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(51, 16)
		Me.Label1.TabIndex = 55
		Me.Label1.Text = "Macros"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'MacroListBox
		'
		Me.MacroListBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.MacroListBox.BackColor = System.Drawing.Color.White
		Me.MacroListBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.MacroListBox.Cursor = System.Windows.Forms.Cursors.Hand
		Me.MacroListBox.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MacroListBox.FormattingEnabled = True
		Me.MacroListBox.HorizontalScrollbar = True
		Me.MacroListBox.ItemHeight = 15
		Me.MacroListBox.Location = New System.Drawing.Point(26, 88)
		Me.MacroListBox.Name = "MacroListBox"
		Me.MacroListBox.Size = New System.Drawing.Size(301, 257)
		Me.MacroListBox.Sorted = True
		Me.MacroListBox.TabIndex = 53
		Me.MacroListBox.TabStop = False
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(28, 27)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(80, 16)
		Me.Label3.TabIndex = 59
		Me.Label3.Text = "Macro name"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'MacroText_rtb
		'
		Me.MacroText_rtb.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.MacroText_rtb.BackColor = System.Drawing.Color.White
		Me.MacroText_rtb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.MacroText_rtb.Location = New System.Drawing.Point(362, 88)
		Me.MacroText_rtb.Name = "MacroText_rtb"
		Me.MacroText_rtb.ReadOnly = True
		Me.MacroText_rtb.Size = New System.Drawing.Size(275, 257)
		Me.MacroText_rtb.TabIndex = 63
		Me.MacroText_rtb.TabStop = False
		Me.MacroText_rtb.Text = ""
		Me.MacroText_rtb.WordWrap = False
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(359, 68)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(133, 16)
		Me.Label2.TabIndex = 64
		Me.Label2.Text = "Recorded Keystrokes"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'frmMacrosSR
		'
		Me.AcceptButton = Me.ButtonSaveRecording
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.WhiteSmoke
		Me.CancelButton = Me.ButtonClose
		Me.ClientSize = New System.Drawing.Size(674, 428)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.MacroText_rtb)
		Me.Controls.Add(Me.ButtonSaveRecording)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.txtMacroName)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.MacroListBox)
		Me.Controls.Add(Me.ButtonClose)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.HelpButton = True
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(4, 42)
		Me.MaximizeBox = False
		Me.MaximumSize = New System.Drawing.Size(1500, 800)
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(690, 400)
		Me.Name = "frmMacrosSR"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "Macros - Save Recording"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents MacroListBox As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtMacroName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonSaveRecording As System.Windows.Forms.Button
    Friend WithEvents MacroText_rtb As System.Windows.Forms.RichTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
#End Region
End Class
