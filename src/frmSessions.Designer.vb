<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSessions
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
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Label1 = New System.Windows.Forms.Label()
		Me.SessionListBox = New System.Windows.Forms.ListBox()
		Me.lblCurrent = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtSessionName = New System.Windows.Forms.TextBox()
		Me.ButtonNew = New System.Windows.Forms.Button()
		Me.ButtonOpen = New System.Windows.Forms.Button()
		Me.ButtonRename = New System.Windows.Forms.Button()
		Me.ButtonDelete = New System.Windows.Forms.Button()
		Me.ButtonClose = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(12, 12)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(64, 16)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Sessions"
		'
		'SessionListBox
		'
		Me.SessionListBox.BackColor = System.Drawing.Color.White
		Me.SessionListBox.FormattingEnabled = True
		Me.SessionListBox.HorizontalScrollbar = True
		Me.SessionListBox.ItemHeight = 16
		Me.SessionListBox.Location = New System.Drawing.Point(12, 32)
		Me.SessionListBox.Name = "SessionListBox"
		Me.SessionListBox.Size = New System.Drawing.Size(270, 196)
		Me.SessionListBox.Sorted = True
		Me.SessionListBox.TabIndex = 1
		'
		'lblCurrent
		'
		Me.lblCurrent.AutoSize = True
		Me.lblCurrent.Location = New System.Drawing.Point(12, 238)
		Me.lblCurrent.Name = "lblCurrent"
		Me.lblCurrent.Size = New System.Drawing.Size(112, 16)
		Me.lblCurrent.TabIndex = 2
		Me.lblCurrent.Text = "Current session:"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(12, 268)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(66, 16)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "New name"
		'
		'txtSessionName
		'
		Me.txtSessionName.BackColor = System.Drawing.Color.White
		Me.txtSessionName.Location = New System.Drawing.Point(90, 265)
		Me.txtSessionName.MaxLength = 80
		Me.txtSessionName.Name = "txtSessionName"
		Me.txtSessionName.Size = New System.Drawing.Size(192, 22)
		Me.txtSessionName.TabIndex = 4
		Me.ToolTip1.SetToolTip(Me.txtSessionName, "Name for New or Rename")
		'
		'ButtonNew
		'
		Me.ButtonNew.Location = New System.Drawing.Point(296, 32)
		Me.ButtonNew.Name = "ButtonNew"
		Me.ButtonNew.Size = New System.Drawing.Size(86, 24)
		Me.ButtonNew.TabIndex = 5
		Me.ButtonNew.Text = "New"
		Me.ToolTip1.SetToolTip(Me.ButtonNew, "Keep the current session and go on in a new one with the typed name")
		Me.ButtonNew.UseVisualStyleBackColor = True
		'
		'ButtonOpen
		'
		Me.ButtonOpen.Location = New System.Drawing.Point(296, 62)
		Me.ButtonOpen.Name = "ButtonOpen"
		Me.ButtonOpen.Size = New System.Drawing.Size(86, 24)
		Me.ButtonOpen.TabIndex = 6
		Me.ButtonOpen.Text = "Open"
		Me.ToolTip1.SetToolTip(Me.ButtonOpen, "Keep the current session and restart in the selected one")
		Me.ButtonOpen.UseVisualStyleBackColor = True
		'
		'ButtonRename
		'
		Me.ButtonRename.Location = New System.Drawing.Point(296, 92)
		Me.ButtonRename.Name = "ButtonRename"
		Me.ButtonRename.Size = New System.Drawing.Size(86, 24)
		Me.ButtonRename.TabIndex = 7
		Me.ButtonRename.Text = "Rename"
		Me.ToolTip1.SetToolTip(Me.ButtonRename, "Give the current session the typed name")
		Me.ButtonRename.UseVisualStyleBackColor = True
		'
		'ButtonDelete
		'
		Me.ButtonDelete.Location = New System.Drawing.Point(296, 122)
		Me.ButtonDelete.Name = "ButtonDelete"
		Me.ButtonDelete.Size = New System.Drawing.Size(86, 24)
		Me.ButtonDelete.TabIndex = 8
		Me.ButtonDelete.Text = "Delete"
		Me.ToolTip1.SetToolTip(Me.ButtonDelete, "Delete the selected session with its settings backups")
		Me.ButtonDelete.UseVisualStyleBackColor = True
		'
		'ButtonClose
		'
		Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.ButtonClose.Location = New System.Drawing.Point(296, 264)
		Me.ButtonClose.Name = "ButtonClose"
		Me.ButtonClose.Size = New System.Drawing.Size(86, 24)
		Me.ButtonClose.TabIndex = 9
		Me.ButtonClose.Text = "Close"
		Me.ButtonClose.UseVisualStyleBackColor = True
		'
		'frmSessions
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.WhiteSmoke
		Me.CancelButton = Me.ButtonClose
		Me.ClientSize = New System.Drawing.Size(394, 302)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.SessionListBox)
		Me.Controls.Add(Me.lblCurrent)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.txtSessionName)
		Me.Controls.Add(Me.ButtonNew)
		Me.Controls.Add(Me.ButtonOpen)
		Me.Controls.Add(Me.ButtonRename)
		Me.Controls.Add(Me.ButtonDelete)
		Me.Controls.Add(Me.ButtonClose)
		Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSessions"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Sessions"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents SessionListBox As System.Windows.Forms.ListBox
	Friend WithEvents lblCurrent As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents txtSessionName As System.Windows.Forms.TextBox
	Friend WithEvents ButtonNew As System.Windows.Forms.Button
	Friend WithEvents ButtonOpen As System.Windows.Forms.Button
	Friend WithEvents ButtonRename As System.Windows.Forms.Button
	Friend WithEvents ButtonDelete As System.Windows.Forms.Button
	Friend WithEvents ButtonClose As System.Windows.Forms.Button
#End Region
End Class
