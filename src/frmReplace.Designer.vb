<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReplace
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ButtonClose = New System.Windows.Forms.Button()
		Me.ButtonFind = New System.Windows.Forms.Button()
		Me.cbMatchCase = New System.Windows.Forms.CheckBox()
		Me.lblNote = New System.Windows.Forms.Label()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.ButtonReplace = New System.Windows.Forms.Button()
		Me.cbRegEx = New System.Windows.Forms.CheckBox()
		Me.ButtonReHelp = New System.Windows.Forms.Button()
		Me.ButtonSpecial = New System.Windows.Forms.Button()
		Me.cbSelectedText = New System.Windows.Forms.CheckBox()
		Me.ButtonReplaceAll = New System.Windows.Forms.Button()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txtSearch = New System.Windows.Forms.ComboBox()
		Me.txtReplace = New System.Windows.Forms.ComboBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'ButtonClose
		'
		Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.ButtonClose.Location = New System.Drawing.Point(352, 212)
		Me.ButtonClose.Name = "ButtonClose"
		Me.ButtonClose.Size = New System.Drawing.Size(86, 22)
		Me.ButtonClose.TabIndex = 5
		Me.ButtonClose.TabStop = False
		Me.ButtonClose.Text = "&Close"
		Me.ToolTip1.SetToolTip(Me.ButtonClose, "exit Replace")
		Me.ButtonClose.UseVisualStyleBackColor = True
		'
		'ButtonFind
		'
		Me.ButtonFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ButtonFind.Location = New System.Drawing.Point(22, 212)
		Me.ButtonFind.Name = "ButtonFind"
		Me.ButtonFind.Size = New System.Drawing.Size(86, 22)
		Me.ButtonFind.TabIndex = 4
		Me.ButtonFind.TabStop = False
		Me.ButtonFind.Text = "&Find"
		Me.ToolTip1.SetToolTip(Me.ButtonFind, "Find next occurrence in the current file")
		Me.ButtonFind.UseVisualStyleBackColor = True
		'
		'cbMatchCase
		'
		Me.cbMatchCase.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
		Me.cbMatchCase.AutoSize = True
		Me.cbMatchCase.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbMatchCase.Location = New System.Drawing.Point(28, 151)
		Me.cbMatchCase.Name = "cbMatchCase"
		Me.cbMatchCase.Size = New System.Drawing.Size(88, 19)
		Me.cbMatchCase.TabIndex = 36
		Me.cbMatchCase.TabStop = False
		Me.cbMatchCase.Text = "Match case"
		Me.ToolTip1.SetToolTip(Me.cbMatchCase, "Match the case of Text to Find")
		Me.cbMatchCase.UseVisualStyleBackColor = True
		'
		'lblNote
		'
		Me.lblNote.BackColor = System.Drawing.Color.Black
		Me.lblNote.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblNote.ForeColor = System.Drawing.Color.White
		Me.lblNote.Location = New System.Drawing.Point(25, 20)
		Me.lblNote.Name = "lblNote"
		Me.lblNote.Size = New System.Drawing.Size(84, 19)
		Me.lblNote.TabIndex = 46
		Me.lblNote.Tag = ""
		Me.lblNote.Text = "Replace"
		Me.lblNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'ButtonReplace
		'
		Me.ButtonReplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ButtonReplace.Location = New System.Drawing.Point(129, 212)
		Me.ButtonReplace.Name = "ButtonReplace"
		Me.ButtonReplace.Size = New System.Drawing.Size(86, 22)
		Me.ButtonReplace.TabIndex = 48
		Me.ButtonReplace.TabStop = False
		Me.ButtonReplace.Text = "&Replace"
		Me.ToolTip1.SetToolTip(Me.ButtonReplace, "Replace ""Text to find""")
		Me.ButtonReplace.UseVisualStyleBackColor = True
		'
		'cbRegEx
		'
		Me.cbRegEx.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
		Me.cbRegEx.AutoSize = True
		Me.cbRegEx.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbRegEx.Location = New System.Drawing.Point(28, 171)
		Me.cbRegEx.Name = "cbRegEx"
		Me.cbRegEx.Size = New System.Drawing.Size(135, 19)
		Me.cbRegEx.TabIndex = 55
		Me.cbRegEx.TabStop = False
		Me.cbRegEx.Text = "Regular Expression"
		Me.ToolTip1.SetToolTip(Me.cbRegEx, "Text-to-Find and Replace-with are Regular Expressions")
		Me.cbRegEx.UseVisualStyleBackColor = True
		'
		'ButtonReHelp
		'
		Me.ButtonReHelp.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ButtonReHelp.Location = New System.Drawing.Point(296, 169)
		Me.ButtonReHelp.Name = "ButtonReHelp"
		Me.ButtonReHelp.Size = New System.Drawing.Size(70, 22)
		Me.ButtonReHelp.TabIndex = 56
		Me.ButtonReHelp.TabStop = False
		Me.ButtonReHelp.Text = "RE &Link"
		Me.ToolTip1.SetToolTip(Me.ButtonReHelp, "Open Regular Expression Language Reference")
		Me.ButtonReHelp.UseVisualStyleBackColor = True
		'
		'ButtonSpecial
		'
		Me.ButtonSpecial.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ButtonSpecial.Location = New System.Drawing.Point(177, 169)
		Me.ButtonSpecial.Name = "ButtonSpecial"
		Me.ButtonSpecial.Size = New System.Drawing.Size(99, 23)
		Me.ButtonSpecial.TabIndex = 59
		Me.ButtonSpecial.TabStop = False
		Me.ButtonSpecial.Text = "&Special Chars"
		Me.ToolTip1.SetToolTip(Me.ButtonSpecial, "Regular Expression Special characters")
		Me.ButtonSpecial.UseVisualStyleBackColor = True
		'
		'cbSelectedText
		'
		Me.cbSelectedText.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
		Me.cbSelectedText.AutoSize = True
		Me.cbSelectedText.Enabled = False
		Me.cbSelectedText.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbSelectedText.Location = New System.Drawing.Point(28, 126)
		Me.cbSelectedText.Name = "cbSelectedText"
		Me.cbSelectedText.Size = New System.Drawing.Size(120, 19)
		Me.cbSelectedText.TabIndex = 61
		Me.cbSelectedText.TabStop = False
		Me.cbSelectedText.Text = "Selected text only"
		Me.ToolTip1.SetToolTip(Me.cbSelectedText, "search Selected text only")
		Me.cbSelectedText.UseVisualStyleBackColor = True
		'
		'ButtonReplaceAll
		'
		Me.ButtonReplaceAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ButtonReplaceAll.Location = New System.Drawing.Point(236, 212)
		Me.ButtonReplaceAll.Name = "ButtonReplaceAll"
		Me.ButtonReplaceAll.Size = New System.Drawing.Size(86, 22)
		Me.ButtonReplaceAll.TabIndex = 62
		Me.ButtonReplaceAll.TabStop = False
		Me.ButtonReplaceAll.Text = "Replace  &All"
		Me.ToolTip1.SetToolTip(Me.ButtonReplaceAll, "Replace all occurrences starting at the beginning of the file")
		Me.ButtonReplaceAll.UseVisualStyleBackColor = True
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(23, 66)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(68, 15)
		Me.Label1.TabIndex = 50
		Me.Label1.Text = "Text to Find"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtSearch
		'
		Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtSearch.FormattingEnabled = True
		Me.txtSearch.Location = New System.Drawing.Point(110, 62)
		Me.txtSearch.Name = "txtSearch"
		Me.txtSearch.Size = New System.Drawing.Size(320, 23)
		Me.txtSearch.TabIndex = 52
		Me.txtSearch.Text = "Search"
		'
		'txtReplace
		'
		Me.txtReplace.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtReplace.FormattingEnabled = True
		Me.txtReplace.Location = New System.Drawing.Point(110, 92)
		Me.txtReplace.Name = "txtReplace"
		Me.txtReplace.Size = New System.Drawing.Size(320, 23)
		Me.txtReplace.TabIndex = 53
		Me.txtReplace.Text = "Replace"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(23, 96)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(78, 15)
		Me.Label2.TabIndex = 54
		Me.Label2.Text = "Replace with"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'frmReplace
		'
		Me.AcceptButton = Me.ButtonFind
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 15!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.WhiteSmoke
		Me.CancelButton = Me.ButtonClose
		Me.ClientSize = New System.Drawing.Size(459, 251)
		Me.Controls.Add(Me.ButtonReplaceAll)
		Me.Controls.Add(Me.cbSelectedText)
		Me.Controls.Add(Me.ButtonSpecial)
		Me.Controls.Add(Me.ButtonReHelp)
		Me.Controls.Add(Me.cbRegEx)
		Me.Controls.Add(Me.ButtonReplace)
		Me.Controls.Add(Me.ButtonClose)
		Me.Controls.Add(Me.ButtonFind)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.txtReplace)
		Me.Controls.Add(Me.txtSearch)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lblNote)
		Me.Controls.Add(Me.cbMatchCase)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.HelpButton = True
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(4, 42)
		Me.MaximizeBox = False
		Me.MaximumSize = New System.Drawing.Size(1500, 290)
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(475, 290)
		Me.Name = "frmReplace"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "Replace"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ButtonFind As System.Windows.Forms.Button
    Friend WithEvents cbMatchCase As System.Windows.Forms.CheckBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents ButtonReplace As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtReplace As System.Windows.Forms.ComboBox
    Friend WithEvents cbRegEx As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonReHelp As System.Windows.Forms.Button
    Friend WithEvents ButtonSpecial As System.Windows.Forms.Button
    Friend WithEvents cbSelectedText As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonReplaceAll As System.Windows.Forms.Button
#End Region
End Class
