<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTidy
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
		Me.ButtonOK = New System.Windows.Forms.Button
		Me.cbQuiet = New System.Windows.Forms.CheckBox
		Me.cbWarnings = New System.Windows.Forms.CheckBox
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.btnFolderDialog = New System.Windows.Forms.Button
		Me.txtFileFilter = New System.Windows.Forms.ComboBox
		Me.txtPath = New System.Windows.Forms.ComboBox
		Me.cbXML = New System.Windows.Forms.CheckBox
		Me.btnFileDialog = New System.Windows.Forms.Button
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
		Me.GroupBox5 = New System.Windows.Forms.GroupBox
		Me.GroupBox5.SuspendLayout()
		Me.SuspendLayout()
		'
		'ButtonClose
		'
		Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.ButtonClose.Location = New System.Drawing.Point(363, 222)
		Me.ButtonClose.Name = "ButtonClose"
		Me.ButtonClose.Size = New System.Drawing.Size(86, 23)
		Me.ButtonClose.TabIndex = 5
		Me.ButtonClose.TabStop = False
		Me.ButtonClose.Text = "&Close"
		Me.ButtonClose.UseVisualStyleBackColor = True
		'
		'ButtonOK
		'
		Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ButtonOK.Location = New System.Drawing.Point(229, 222)
		Me.ButtonOK.Name = "ButtonOK"
		Me.ButtonOK.Size = New System.Drawing.Size(86, 23)
		Me.ButtonOK.TabIndex = 4
		Me.ButtonOK.TabStop = False
		Me.ButtonOK.Text = "&OK"
		Me.ToolTip1.SetToolTip(Me.ButtonOK, "Check HTML for errors")
		Me.ButtonOK.UseVisualStyleBackColor = True
		'
		'cbQuiet
		'
		Me.cbQuiet.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
		Me.cbQuiet.AutoSize = True
		Me.cbQuiet.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbQuiet.Location = New System.Drawing.Point(17, 80)
		Me.cbQuiet.Name = "cbQuiet"
		Me.cbQuiet.Size = New System.Drawing.Size(53, 19)
		Me.cbQuiet.TabIndex = 36
		Me.cbQuiet.TabStop = False
		Me.cbQuiet.Text = "quiet"
		Me.ToolTip1.SetToolTip(Me.cbQuiet, "inhibit Info, warnings/errors summary , and Tidy links")
		Me.cbQuiet.UseVisualStyleBackColor = True
		'
		'cbWarnings
		'
		Me.cbWarnings.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
		Me.cbWarnings.AutoSize = True
		Me.cbWarnings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbWarnings.Location = New System.Drawing.Point(17, 53)
		Me.cbWarnings.Name = "cbWarnings"
		Me.cbWarnings.Size = New System.Drawing.Size(111, 19)
		Me.cbWarnings.TabIndex = 37
		Me.cbWarnings.TabStop = False
		Me.cbWarnings.Text = "show-warnings"
		Me.ToolTip1.SetToolTip(Me.cbWarnings, "enable warnings")
		Me.cbWarnings.UseVisualStyleBackColor = True
		'
		'btnFolderDialog
		'
		Me.btnFolderDialog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnFolderDialog.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnFolderDialog.Location = New System.Drawing.Point(423, 65)
		Me.btnFolderDialog.Name = "btnFolderDialog"
		Me.btnFolderDialog.Size = New System.Drawing.Size(30, 24)
		Me.btnFolderDialog.TabIndex = 57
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
		Me.txtFileFilter.Location = New System.Drawing.Point(93, 32)
		Me.txtFileFilter.Name = "txtFileFilter"
		Me.txtFileFilter.Size = New System.Drawing.Size(314, 24)
		Me.txtFileFilter.TabIndex = 59
		Me.txtFileFilter.Text = "*.html"
		Me.ToolTip1.SetToolTip(Me.txtFileFilter, "File name(s)  or *.*  or  *.html   etc")
		'
		'txtPath
		'
		Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtPath.FormattingEnabled = True
		Me.txtPath.Location = New System.Drawing.Point(93, 65)
		Me.txtPath.Name = "txtPath"
		Me.txtPath.Size = New System.Drawing.Size(314, 24)
		Me.txtPath.TabIndex = 60
		Me.txtPath.Text = "C:\"
		Me.ToolTip1.SetToolTip(Me.txtPath, "path")
		'
		'cbXML
		'
		Me.cbXML.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
		Me.cbXML.AutoSize = True
		Me.cbXML.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbXML.Location = New System.Drawing.Point(17, 26)
		Me.cbXML.Name = "cbXML"
		Me.cbXML.Size = New System.Drawing.Size(76, 19)
		Me.cbXML.TabIndex = 62
		Me.cbXML.TabStop = False
		Me.cbXML.Text = "input-xml"
		Me.ToolTip1.SetToolTip(Me.cbXML, "use XML parser rather than the HTML parser")
		Me.cbXML.UseVisualStyleBackColor = True
		'
		'btnFileDialog
		'
		Me.btnFileDialog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnFileDialog.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnFileDialog.Location = New System.Drawing.Point(423, 32)
		Me.btnFileDialog.Name = "btnFileDialog"
		Me.btnFileDialog.Size = New System.Drawing.Size(30, 24)
		Me.btnFileDialog.TabIndex = 63
		Me.btnFileDialog.TabStop = False
		Me.btnFileDialog.Text = "..."
		Me.ToolTip1.SetToolTip(Me.btnFileDialog, "Select file[s]")
		Me.btnFileDialog.UseVisualStyleBackColor = True
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(23, 69)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(44, 16)
		Me.Label2.TabIndex = 52
		Me.Label2.Text = "Folder"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(23, 36)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(57, 16)
		Me.Label3.TabIndex = 53
		Me.Label3.Text = "File filter"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'FolderBrowserDialog1
		'
		Me.FolderBrowserDialog1.SelectedPath = "C:\"
		Me.FolderBrowserDialog1.ShowNewFolderButton = False
		'
		'OpenFileDialog1
		'
		Me.OpenFileDialog1.Filter = "All Files (*.*)|*.*"
		Me.OpenFileDialog1.Multiselect = True
		'
		'GroupBox5
		'
		Me.GroupBox5.Controls.Add(Me.cbQuiet)
		Me.GroupBox5.Controls.Add(Me.cbXML)
		Me.GroupBox5.Controls.Add(Me.cbWarnings)
		Me.GroupBox5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox5.ForeColor = System.Drawing.Color.Black
		Me.GroupBox5.Location = New System.Drawing.Point(23, 118)
		Me.GroupBox5.Name = "GroupBox5"
		Me.GroupBox5.Size = New System.Drawing.Size(143, 113)
		Me.GroupBox5.TabIndex = 66
		Me.GroupBox5.TabStop = False
		Me.GroupBox5.Text = " Tidy Options "
		'
		'frmTidy
		'
		Me.AcceptButton = Me.ButtonOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.WhiteSmoke
		Me.CancelButton = Me.ButtonClose
		Me.ClientSize = New System.Drawing.Size(480, 268)
		Me.Controls.Add(Me.GroupBox5)
		Me.Controls.Add(Me.btnFileDialog)
		Me.Controls.Add(Me.ButtonClose)
		Me.Controls.Add(Me.ButtonOK)
		Me.Controls.Add(Me.txtPath)
		Me.Controls.Add(Me.txtFileFilter)
		Me.Controls.Add(Me.btnFolderDialog)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.Color.Black
		Me.HelpButton = True
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(4, 42)
		Me.MaximizeBox = False
		Me.MaximumSize = New System.Drawing.Size(1500, 500)
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(300, 97)
		Me.Name = "frmTidy"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = " Tidy - HTML / XML"
		Me.GroupBox5.ResumeLayout(False)
		Me.GroupBox5.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents ButtonClose As System.Windows.Forms.Button
	Friend WithEvents ButtonOK As System.Windows.Forms.Button
	Friend WithEvents cbQuiet As System.Windows.Forms.CheckBox
	Friend WithEvents cbWarnings As System.Windows.Forms.CheckBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Private WithEvents btnFolderDialog As System.Windows.Forms.Button
    Friend WithEvents txtFileFilter As System.Windows.Forms.ComboBox
    Friend WithEvents txtPath As System.Windows.Forms.ComboBox
    Friend WithEvents cbXML As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Private WithEvents btnFileDialog As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
#End Region
End Class
