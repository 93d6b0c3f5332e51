<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmHighlight
	Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.cbMatchCase = New System.Windows.Forms.CheckBox
        Me.lblNote = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonReset = New System.Windows.Forms.Button
        Me.cbRegEx = New System.Windows.Forms.CheckBox
        Me.ButtonReHelp = New System.Windows.Forms.Button
        Me.ButtonSpecial = New System.Windows.Forms.Button
        Me.cbSelectedText = New System.Windows.Forms.CheckBox
        Me.cbAllWords = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSearch = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(281, 208)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(86, 23)
        Me.ButtonCancel.TabIndex = 5
        Me.ButtonCancel.TabStop = False
        Me.ButtonCancel.Text = "&Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(25, 208)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(86, 23)
        Me.ButtonOK.TabIndex = 4
        Me.ButtonOK.TabStop = False
        Me.ButtonOK.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.ButtonOK, "Highlight All occurrences of ""Text to find""")
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'cbMatchCase
        '
        Me.cbMatchCase.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbMatchCase.AutoSize = True
        Me.cbMatchCase.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMatchCase.Location = New System.Drawing.Point(28, 127)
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
        Me.lblNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblNote.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.ForeColor = System.Drawing.Color.White
        Me.lblNote.Location = New System.Drawing.Point(25, 20)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(84, 20)
        Me.lblNote.TabIndex = 46
        Me.lblNote.Tag = ""
        Me.lblNote.Text = "HighLight"
        Me.lblNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonReset
        '
        Me.ButtonReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonReset.Location = New System.Drawing.Point(153, 208)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(86, 23)
        Me.ButtonReset.TabIndex = 48
        Me.ButtonReset.TabStop = False
        Me.ButtonReset.Text = "&Reset"
        Me.ToolTip1.SetToolTip(Me.ButtonReset, "Remove highlights")
        Me.ButtonReset.UseVisualStyleBackColor = True
        '
        'cbRegEx
        '
        Me.cbRegEx.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbRegEx.AutoSize = True
        Me.cbRegEx.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRegEx.Location = New System.Drawing.Point(28, 167)
        Me.cbRegEx.Name = "cbRegEx"
        Me.cbRegEx.Size = New System.Drawing.Size(135, 19)
        Me.cbRegEx.TabIndex = 53
        Me.cbRegEx.TabStop = False
        Me.cbRegEx.Text = "Regular Expression"
        Me.ToolTip1.SetToolTip(Me.cbRegEx, "Text-to-Find is a regular expression")
        Me.cbRegEx.UseVisualStyleBackColor = True
        '
        'ButtonReHelp
        '
        Me.ButtonReHelp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonReHelp.Location = New System.Drawing.Point(294, 165)
        Me.ButtonReHelp.Name = "ButtonReHelp"
        Me.ButtonReHelp.Size = New System.Drawing.Size(70, 23)
        Me.ButtonReHelp.TabIndex = 57
        Me.ButtonReHelp.TabStop = False
        Me.ButtonReHelp.Text = "RE &Link"
        Me.ToolTip1.SetToolTip(Me.ButtonReHelp, "Open Regular Expression Language Reference")
        Me.ButtonReHelp.UseVisualStyleBackColor = True
        '
        'ButtonSpecial
        '
        Me.ButtonSpecial.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSpecial.Location = New System.Drawing.Point(174, 165)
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
        Me.cbSelectedText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSelectedText.Location = New System.Drawing.Point(28, 102)
        Me.cbSelectedText.Name = "cbSelectedText"
        Me.cbSelectedText.Size = New System.Drawing.Size(120, 19)
        Me.cbSelectedText.TabIndex = 60
        Me.cbSelectedText.TabStop = False
        Me.cbSelectedText.Text = "Selected text only"
        Me.ToolTip1.SetToolTip(Me.cbSelectedText, "search Selected text only")
        Me.cbSelectedText.UseVisualStyleBackColor = True
        '
        'cbAllWords
        '
        Me.cbAllWords.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbAllWords.AutoSize = True
        Me.cbAllWords.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAllWords.Location = New System.Drawing.Point(28, 147)
        Me.cbAllWords.Name = "cbAllWords"
        Me.cbAllWords.Size = New System.Drawing.Size(76, 19)
        Me.cbAllWords.TabIndex = 63
        Me.cbAllWords.TabStop = False
        Me.cbAllWords.Text = "All words"
        Me.ToolTip1.SetToolTip(Me.cbAllWords, "Highlight all of the space-separated words in Text to Find")
        Me.cbAllWords.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 15)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "Text to Find"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.FormattingEnabled = True
        Me.txtSearch.Location = New System.Drawing.Point(110, 61)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(255, 24)
        Me.txtSearch.TabIndex = 52
        Me.txtSearch.Text = "Search"
        '
        'frmHighlight
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(394, 247)
        Me.Controls.Add(Me.cbAllWords)
        Me.Controls.Add(Me.ButtonSpecial)
        Me.Controls.Add(Me.ButtonReHelp)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonReset)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.cbMatchCase)
        Me.Controls.Add(Me.cbSelectedText)
        Me.Controls.Add(Me.cbRegEx)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1500, 286)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(410, 286)
        Me.Name = "frmHighlight"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Highlight"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents cbMatchCase As System.Windows.Forms.CheckBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonReset As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.ComboBox
    Friend WithEvents cbRegEx As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonReHelp As System.Windows.Forms.Button
    Friend WithEvents ButtonSpecial As System.Windows.Forms.Button
    Friend WithEvents cbSelectedText As System.Windows.Forms.CheckBox
    Friend WithEvents cbAllWords As System.Windows.Forms.CheckBox
End Class
