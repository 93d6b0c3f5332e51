<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileReplace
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
        Me.components = New System.ComponentModel.Container
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.ButtonFind = New System.Windows.Forms.Button
        Me.cbMatchCase = New System.Windows.Forms.CheckBox
        Me.lblNote = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnFolderDialog = New System.Windows.Forms.Button
        Me.txtFileFilter = New System.Windows.Forms.ComboBox
        Me.txtPath = New System.Windows.Forms.ComboBox
        Me.ButtonReplace = New System.Windows.Forms.Button
        Me.cbSubDirs = New System.Windows.Forms.CheckBox
        Me.cbRegEx = New System.Windows.Forms.CheckBox
        Me.ButtonReHelp = New System.Windows.Forms.Button
        Me.ButtonSpecial = New System.Windows.Forms.Button
        Me.btnFileDialog = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.txtSearch = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtReplace = New System.Windows.Forms.ComboBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(291, 280)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(86, 23)
        Me.ButtonClose.TabIndex = 5
        Me.ButtonClose.TabStop = False
        Me.ButtonClose.Text = "&Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonFind
        '
        Me.ButtonFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonFind.Location = New System.Drawing.Point(35, 280)
        Me.ButtonFind.Name = "ButtonFind"
        Me.ButtonFind.Size = New System.Drawing.Size(86, 23)
        Me.ButtonFind.TabIndex = 4
        Me.ButtonFind.TabStop = False
        Me.ButtonFind.Text = "&Find"
        Me.ToolTip1.SetToolTip(Me.ButtonFind, "Find next occurrence in the specified files")
        Me.ButtonFind.UseVisualStyleBackColor = True
        '
        'cbMatchCase
        '
        Me.cbMatchCase.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbMatchCase.AutoSize = True
        Me.cbMatchCase.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMatchCase.Location = New System.Drawing.Point(28, 197)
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
        Me.lblNote.Size = New System.Drawing.Size(110, 20)
        Me.lblNote.TabIndex = 46
        Me.lblNote.Tag = ""
        Me.lblNote.Text = "File Replace"
        Me.lblNote.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnFolderDialog
        '
        Me.btnFolderDialog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFolderDialog.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFolderDialog.Location = New System.Drawing.Point(354, 151)
        Me.btnFolderDialog.Name = "btnFolderDialog"
        Me.btnFolderDialog.Size = New System.Drawing.Size(30, 24)
        Me.btnFolderDialog.TabIndex = 58
        Me.btnFolderDialog.TabStop = False
        Me.btnFolderDialog.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btnFolderDialog, "Select folder")
        Me.btnFolderDialog.UseVisualStyleBackColor = True
        '
        'txtFileFilter
        '
        Me.txtFileFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileFilter.FormattingEnabled = True
        Me.txtFileFilter.Location = New System.Drawing.Point(110, 121)
        Me.txtFileFilter.Name = "txtFileFilter"
        Me.txtFileFilter.Size = New System.Drawing.Size(230, 24)
        Me.txtFileFilter.TabIndex = 62
        Me.txtFileFilter.Text = "*.*"
        Me.ToolTip1.SetToolTip(Me.txtFileFilter, "File filter: *.*   *.c   W?n*.html")
        '
        'txtPath
        '
        Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPath.FormattingEnabled = True
        Me.txtPath.Location = New System.Drawing.Point(110, 151)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(230, 24)
        Me.txtPath.TabIndex = 63
        Me.txtPath.Text = "C:\"
        Me.ToolTip1.SetToolTip(Me.txtPath, "Starting path")
        '
        'ButtonReplace
        '
        Me.ButtonReplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonReplace.Location = New System.Drawing.Point(163, 280)
        Me.ButtonReplace.Name = "ButtonReplace"
        Me.ButtonReplace.Size = New System.Drawing.Size(86, 23)
        Me.ButtonReplace.TabIndex = 65
        Me.ButtonReplace.TabStop = False
        Me.ButtonReplace.Text = "&Replace"
        Me.ToolTip1.SetToolTip(Me.ButtonReplace, "Replace the selected text")
        Me.ButtonReplace.UseVisualStyleBackColor = True
        '
        'cbSubDirs
        '
        Me.cbSubDirs.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbSubDirs.AutoSize = True
        Me.cbSubDirs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSubDirs.Location = New System.Drawing.Point(28, 237)
        Me.cbSubDirs.Name = "cbSubDirs"
        Me.cbSubDirs.Size = New System.Drawing.Size(151, 19)
        Me.cbSubDirs.TabIndex = 59
        Me.cbSubDirs.TabStop = False
        Me.cbSubDirs.Text = "Search sub-directories"
        Me.ToolTip1.SetToolTip(Me.cbSubDirs, "Search Folder sub-directories")
        Me.cbSubDirs.UseVisualStyleBackColor = True
        '
        'cbRegEx
        '
        Me.cbRegEx.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbRegEx.AutoSize = True
        Me.cbRegEx.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRegEx.Location = New System.Drawing.Point(28, 217)
        Me.cbRegEx.Name = "cbRegEx"
        Me.cbRegEx.Size = New System.Drawing.Size(135, 19)
        Me.cbRegEx.TabIndex = 66
        Me.cbRegEx.TabStop = False
        Me.cbRegEx.Text = "Regular Expression"
        Me.ToolTip1.SetToolTip(Me.cbRegEx, "Text-to-Find and Replace-with are Regular Expressions")
        Me.cbRegEx.UseVisualStyleBackColor = True
        '
        'ButtonReHelp
        '
        Me.ButtonReHelp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonReHelp.Location = New System.Drawing.Point(300, 215)
        Me.ButtonReHelp.Name = "ButtonReHelp"
        Me.ButtonReHelp.Size = New System.Drawing.Size(70, 23)
        Me.ButtonReHelp.TabIndex = 67
        Me.ButtonReHelp.TabStop = False
        Me.ButtonReHelp.Text = "RE &Link"
        Me.ToolTip1.SetToolTip(Me.ButtonReHelp, "Open Regular Expression Language Reference")
        Me.ButtonReHelp.UseVisualStyleBackColor = True
        '
        'ButtonSpecial
        '
        Me.ButtonSpecial.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSpecial.Location = New System.Drawing.Point(180, 215)
        Me.ButtonSpecial.Name = "ButtonSpecial"
        Me.ButtonSpecial.Size = New System.Drawing.Size(99, 23)
        Me.ButtonSpecial.TabIndex = 68
        Me.ButtonSpecial.TabStop = False
        Me.ButtonSpecial.Text = "&Special Chars"
        Me.ToolTip1.SetToolTip(Me.ButtonSpecial, "Regular Expression Special characters")
        Me.ButtonSpecial.UseVisualStyleBackColor = True
        '
        'btnFileDialog
        '
        Me.btnFileDialog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFileDialog.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFileDialog.Location = New System.Drawing.Point(354, 121)
        Me.btnFileDialog.Name = "btnFileDialog"
        Me.btnFileDialog.Size = New System.Drawing.Size(30, 24)
        Me.btnFileDialog.TabIndex = 69
        Me.btnFileDialog.TabStop = False
        Me.btnFileDialog.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btnFileDialog, "Select file[s]")
        Me.btnFileDialog.UseVisualStyleBackColor = True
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(23, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 15)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "Folder"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 126)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 15)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "File filter"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.ShowNewFolderButton = False
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.FormattingEnabled = True
        Me.txtSearch.Location = New System.Drawing.Point(110, 61)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(230, 24)
        Me.txtSearch.TabIndex = 60
        Me.txtSearch.Text = "Search"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(23, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 15)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "Replace with"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtReplace
        '
        Me.txtReplace.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReplace.FormattingEnabled = True
        Me.txtReplace.Location = New System.Drawing.Point(110, 91)
        Me.txtReplace.Name = "txtReplace"
        Me.txtReplace.Size = New System.Drawing.Size(230, 24)
        Me.txtReplace.TabIndex = 61
        Me.txtReplace.Text = "Replace"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "All Files (*.*)|*.*"
        Me.OpenFileDialog1.Multiselect = True
        '
        'frmFileReplace
        '
        Me.AcceptButton = Me.ButtonFind
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(404, 317)
        Me.Controls.Add(Me.btnFileDialog)
        Me.Controls.Add(Me.ButtonSpecial)
        Me.Controls.Add(Me.ButtonReHelp)
        Me.Controls.Add(Me.cbRegEx)
        Me.Controls.Add(Me.ButtonReplace)
        Me.Controls.Add(Me.ButtonFind)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtReplace)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.txtFileFilter)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.cbSubDirs)
        Me.Controls.Add(Me.btnFolderDialog)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.cbMatchCase)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1500, 356)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(420, 356)
        Me.Name = "frmFileReplace"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "File Replace"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ButtonFind As System.Windows.Forms.Button
    Friend WithEvents cbMatchCase As System.Windows.Forms.CheckBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Private WithEvents btnFolderDialog As System.Windows.Forms.Button
    Friend WithEvents cbSubDirs As System.Windows.Forms.CheckBox
    Friend WithEvents txtSearch As System.Windows.Forms.ComboBox
    Friend WithEvents txtFileFilter As System.Windows.Forms.ComboBox
    Friend WithEvents txtPath As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtReplace As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonReplace As System.Windows.Forms.Button
    Friend WithEvents cbRegEx As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonReHelp As System.Windows.Forms.Button
    Friend WithEvents ButtonSpecial As System.Windows.Forms.Button
    Private WithEvents btnFileDialog As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
#End Region
End Class
