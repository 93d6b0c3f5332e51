<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShortcuts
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
		Me.ShortcutListView = New System.Windows.Forms.ListView()
		Me.ColumnMenuItem = New System.Windows.Forms.ColumnHeader()
		Me.ColumnShortcut = New System.Windows.Forms.ColumnHeader()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txtKeys = New System.Windows.Forms.TextBox()
		Me.ButtonAssign = New System.Windows.Forms.Button()
		Me.ButtonRemove = New System.Windows.Forms.Button()
		Me.ButtonOK = New System.Windows.Forms.Button()
		Me.ButtonCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'ShortcutListView
		'
		Me.ShortcutListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ShortcutListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnMenuItem, Me.ColumnShortcut})
		Me.ShortcutListView.FullRowSelect = True
		Me.ShortcutListView.HideSelection = False
		Me.ShortcutListView.Location = New System.Drawing.Point(12, 12)
		Me.ShortcutListView.MultiSelect = False
		Me.ShortcutListView.Name = "ShortcutListView"
		Me.ShortcutListView.Size = New System.Drawing.Size(470, 330)
		Me.ShortcutListView.TabIndex = 0
		Me.ShortcutListView.UseCompatibleStateImageBehavior = False
		Me.ShortcutListView.View = System.Windows.Forms.View.Details
		'
		'ColumnMenuItem
		'
		Me.ColumnMenuItem.Text = "Menu item"
		Me.ColumnMenuItem.Width = 300
		'
		'ColumnShortcut
		'
		Me.ColumnShortcut.Text = "Shortcut"
		Me.ColumnShortcut.Width = 145
		'
		'Label1
		'
		Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(12, 358)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(106, 16)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Press new keys:"
		'
		'txtKeys
		'
		Me.txtKeys.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtKeys.BackColor = System.Drawing.Color.White
		Me.txtKeys.Location = New System.Drawing.Point(124, 355)
		Me.txtKeys.Name = "txtKeys"
		Me.txtKeys.ReadOnly = True
		Me.txtKeys.ShortcutsEnabled = False
		Me.txtKeys.Size = New System.Drawing.Size(170, 22)
		Me.txtKeys.TabIndex = 2
		Me.ToolTip1.SetToolTip(Me.txtKeys, "Click here and press the key combination")
		'
		'ButtonAssign
		'
		Me.ButtonAssign.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.ButtonAssign.Location = New System.Drawing.Point(304, 354)
		Me.ButtonAssign.Name = "ButtonAssign"
		Me.ButtonAssign.Size = New System.Drawing.Size(86, 24)
		Me.ButtonAssign.TabIndex = 3
		Me.ButtonAssign.Text = "Assign"
		Me.ToolTip1.SetToolTip(Me.ButtonAssign, "Give the keys to the selected menu item")
		Me.ButtonAssign.UseVisualStyleBackColor = True
		'
		'ButtonRemove
		'
		Me.ButtonRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.ButtonRemove.Location = New System.Drawing.Point(396, 354)
		Me.ButtonRemove.Name = "ButtonRemove"
		Me.ButtonRemove.Size = New System.Drawing.Size(86, 24)
		Me.ButtonRemove.TabIndex = 4
		Me.ButtonRemove.Text = "Remove"
		Me.ToolTip1.SetToolTip(Me.ButtonRemove, "Remove the shortcut of the selected menu item")
		Me.ButtonRemove.UseVisualStyleBackColor = True
		'
		'ButtonOK
		'
		Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ButtonOK.Location = New System.Drawing.Point(304, 396)
		Me.ButtonOK.Name = "ButtonOK"
		Me.ButtonOK.Size = New System.Drawing.Size(86, 24)
		Me.ButtonOK.TabIndex = 5
		Me.ButtonOK.Text = "OK"
		Me.ButtonOK.UseVisualStyleBackColor = True
		'
		'ButtonCancel
		'
		Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.ButtonCancel.Location = New System.Drawing.Point(396, 396)
		Me.ButtonCancel.Name = "ButtonCancel"
		Me.ButtonCancel.Size = New System.Drawing.Size(86, 24)
		Me.ButtonCancel.TabIndex = 6
		Me.ButtonCancel.Text = "Cancel"
		Me.ButtonCancel.UseVisualStyleBackColor = True
		'
		'frmShortcuts
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.WhiteSmoke
		Me.CancelButton = Me.ButtonCancel
		Me.ClientSize = New System.Drawing.Size(494, 432)
		Me.Controls.Add(Me.ShortcutListView)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.txtKeys)
		Me.Controls.Add(Me.ButtonAssign)
		Me.Controls.Add(Me.ButtonRemove)
		Me.Controls.Add(Me.ButtonOK)
		Me.Controls.Add(Me.ButtonCancel)
		Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.HelpButton = True
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(510, 300)
		Me.Name = "frmShortcuts"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Customize Shortcuts"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents ShortcutListView As System.Windows.Forms.ListView
	Friend WithEvents ColumnMenuItem As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnShortcut As System.Windows.Forms.ColumnHeader
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtKeys As System.Windows.Forms.TextBox
	Friend WithEvents ButtonAssign As System.Windows.Forms.Button
	Friend WithEvents ButtonRemove As System.Windows.Forms.Button
	Friend WithEvents ButtonOK As System.Windows.Forms.Button
	Friend WithEvents ButtonCancel As System.Windows.Forms.Button
#End Region
End Class
