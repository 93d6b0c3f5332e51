<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMacros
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
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.txtMacroName = New System.Windows.Forms.TextBox()
		Me.ButtonLoad = New System.Windows.Forms.Button()
		Me.ButtonSave = New System.Windows.Forms.Button()
		Me.ButtonDelete = New System.Windows.Forms.Button()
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
		Me.ButtonClose.TabIndex = 8
		Me.ButtonClose.Text = "Close"
		Me.ButtonClose.UseVisualStyleBackColor = True
		'
		'txtMacroName
		'
		Me.txtMacroName.BackColor = System.Drawing.Color.White
		Me.txtMacroName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtMacroName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMacroName.ForeColor = System.Drawing.Color.Black
		Me.txtMacroName.HideSelection = False
		Me.txtMacroName.Location = New System.Drawing.Point(117, 24)
		Me.txtMacroName.MaxLength = 80
		Me.txtMacroName.Name = "txtMacroName"
		Me.txtMacroName.Size = New System.Drawing.Size(210, 22)
		Me.txtMacroName.TabIndex = 1
		Me.ToolTip1.SetToolTip(Me.txtMacroName, "Name of macro (the Save button saves under this name)")
		Me.txtMacroName.WordWrap = False
		'
		'ButtonLoad
		'
		Me.ButtonLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.ButtonLoad.Location = New System.Drawing.Point(26, 381)
		Me.ButtonLoad.Name = "ButtonLoad"
		Me.ButtonLoad.Size = New System.Drawing.Size(86, 24)
		Me.ButtonLoad.TabIndex = 5
		Me.ButtonLoad.Text = "Load"
		Me.ToolTip1.SetToolTip(Me.ButtonLoad, "Make the selected macro the one Play Macro plays")
		Me.ButtonLoad.UseVisualStyleBackColor = True
		'
		'ButtonSave
		'
		Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.ButtonSave.Location = New System.Drawing.Point(118, 381)
		Me.ButtonSave.Name = "ButtonSave"
		Me.ButtonSave.Size = New System.Drawing.Size(86, 24)
		Me.ButtonSave.TabIndex = 6
		Me.ButtonSave.Text = "Save"
		Me.ToolTip1.SetToolTip(Me.ButtonSave, "Save the macro text under the macro name")
		Me.ButtonSave.UseVisualStyleBackColor = True
		'
		'ButtonDelete
		'
		Me.ButtonDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.ButtonDelete.Location = New System.Drawing.Point(210, 381)
		Me.ButtonDelete.Name = "ButtonDelete"
		Me.ButtonDelete.Size = New System.Drawing.Size(86, 24)
		Me.ButtonDelete.TabIndex = 7
		Me.ButtonDelete.Text = "Delete"
		Me.ToolTip1.SetToolTip(Me.ButtonDelete, "Delete the selected macro")
		Me.ButtonDelete.UseVisualStyleBackColor = True
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(28, 68)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(51, 16)
		Me.Label1.TabIndex = 2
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
		Me.MacroListBox.TabIndex = 3
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(28, 27)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(80, 16)
		Me.Label3.TabIndex = 0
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
		Me.MacroText_rtb.Size = New System.Drawing.Size(275, 257)
		Me.MacroText_rtb.TabIndex = 4
		Me.MacroText_rtb.Text = ""
		Me.MacroText_rtb.WordWrap = False
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(359, 68)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(72, 16)
		Me.Label2.TabIndex = 9
		Me.Label2.Text = "Macro text"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'frmMacros
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.WhiteSmoke
		Me.CancelButton = Me.ButtonClose
		Me.ClientSize = New System.Drawing.Size(674, 428)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.MacroText_rtb)
		Me.Controls.Add(Me.ButtonLoad)
		Me.Controls.Add(Me.ButtonSave)
		Me.Controls.Add(Me.ButtonDelete)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.txtMacroName)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.MacroListBox)
		Me.Controls.Add(Me.ButtonClose)
		Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.HelpButton = True
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(4, 42)
		Me.MaximizeBox = False
		Me.MaximumSize = New System.Drawing.Size(1500, 800)
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(690, 400)
		Me.Name = "frmMacros"
		Me.ShowInTaskbar = False
		Me.Text = "Macros - Load / Edit"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents MacroListBox As System.Windows.Forms.ListBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtMacroName As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents ButtonLoad As System.Windows.Forms.Button
	Friend WithEvents ButtonSave As System.Windows.Forms.Button
	Friend WithEvents ButtonDelete As System.Windows.Forms.Button
	Friend WithEvents MacroText_rtb As System.Windows.Forms.RichTextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
#End Region
End Class
