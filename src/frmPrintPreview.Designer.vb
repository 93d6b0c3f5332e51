<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPreview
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.PagePanel = New System.Windows.Forms.FlowLayoutPanel()
		Me.BottomPanel = New System.Windows.Forms.Panel()
		Me.lblPages = New System.Windows.Forms.Label()
		Me.ButtonClose = New System.Windows.Forms.Button()
		Me.BottomPanel.SuspendLayout()
		Me.SuspendLayout()
		'
		'PagePanel
		'
		Me.PagePanel.AutoScroll = True
		Me.PagePanel.BackColor = System.Drawing.Color.Gray
		Me.PagePanel.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PagePanel.Location = New System.Drawing.Point(0, 0)
		Me.PagePanel.Name = "PagePanel"
		Me.PagePanel.Size = New System.Drawing.Size(920, 610)
		Me.PagePanel.TabIndex = 0
		'
		'BottomPanel
		'
		Me.BottomPanel.Controls.Add(Me.lblPages)
		Me.BottomPanel.Controls.Add(Me.ButtonClose)
		Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.BottomPanel.Location = New System.Drawing.Point(0, 610)
		Me.BottomPanel.Name = "BottomPanel"
		Me.BottomPanel.Size = New System.Drawing.Size(920, 40)
		Me.BottomPanel.TabIndex = 1
		'
		'lblPages
		'
		Me.lblPages.AutoSize = True
		Me.lblPages.Location = New System.Drawing.Point(12, 12)
		Me.lblPages.Name = "lblPages"
		Me.lblPages.Size = New System.Drawing.Size(0, 16)
		Me.lblPages.TabIndex = 0
		'
		'ButtonClose
		'
		Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.ButtonClose.Location = New System.Drawing.Point(822, 8)
		Me.ButtonClose.Name = "ButtonClose"
		Me.ButtonClose.Size = New System.Drawing.Size(86, 24)
		Me.ButtonClose.TabIndex = 1
		Me.ButtonClose.Text = "Close"
		Me.ButtonClose.UseVisualStyleBackColor = True
		'
		'frmPrintPreview
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.ButtonClose
		Me.ClientSize = New System.Drawing.Size(920, 650)
		Me.Controls.Add(Me.PagePanel)
		Me.Controls.Add(Me.BottomPanel)
		Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MinimizeBox = False
		Me.Name = "frmPrintPreview"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Print Preview"
		Me.BottomPanel.ResumeLayout(False)
		Me.BottomPanel.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents PagePanel As System.Windows.Forms.FlowLayoutPanel
	Friend WithEvents BottomPanel As System.Windows.Forms.Panel
	Friend WithEvents lblPages As System.Windows.Forms.Label
	Friend WithEvents ButtonClose As System.Windows.Forms.Button
#End Region
End Class
