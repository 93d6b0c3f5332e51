<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDict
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
        Me.components = New System.ComponentModel.Container
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.ButtonInstall = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rtbDictionary = New System.Windows.Forms.RichTextBox
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.txtSpellDictionary = New System.Windows.Forms.ComboBox
        Me.GroupBox14.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(236, 236)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(86, 23)
        Me.ButtonClose.TabIndex = 5
        Me.ButtonClose.TabStop = False
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonInstall
        '
        Me.ButtonInstall.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonInstall.Location = New System.Drawing.Point(25, 236)
        Me.ButtonInstall.Name = "ButtonInstall"
        Me.ButtonInstall.Size = New System.Drawing.Size(86, 23)
        Me.ButtonInstall.TabIndex = 4
        Me.ButtonInstall.TabStop = False
        Me.ButtonInstall.Text = "Install"
        Me.ButtonInstall.UseVisualStyleBackColor = True
        '
        'rtbDictionary
        '
        Me.rtbDictionary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbDictionary.DetectUrls = False
        Me.rtbDictionary.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbDictionary.Location = New System.Drawing.Point(28, 22)
        Me.rtbDictionary.Name = "rtbDictionary"
        Me.rtbDictionary.ReadOnly = True
        Me.rtbDictionary.Size = New System.Drawing.Size(290, 103)
        Me.rtbDictionary.TabIndex = 61
        Me.rtbDictionary.Text = "This Tool will install one or more Spell-Check Dictionaries into the ProgramEdito" & _
            "r\bin\dic folder." & Global.Microsoft.VisualBasic.ChrW(10) & "1. Select the Dictionary to install" & Global.Microsoft.VisualBasic.ChrW(10) & "2. Click th" & _
            "e Install button" & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(10) & "F1 key for Spell Check Help"
        Me.ToolTip1.SetToolTip(Me.rtbDictionary, "Instructions")
        '
        'FontDialog1
        '
        Me.FontDialog1.AllowSimulations = False
        Me.FontDialog1.AllowVectorFonts = False
        Me.FontDialog1.AllowVerticalFonts = False
        Me.FontDialog1.FixedPitchOnly = True
        Me.FontDialog1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontDialog1.ShowEffects = False
        Me.FontDialog1.ShowHelp = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.txtSpellDictionary)
        Me.GroupBox14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox14.ForeColor = System.Drawing.Color.Black
        Me.GroupBox14.Location = New System.Drawing.Point(14, 143)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(266, 72)
        Me.GroupBox14.TabIndex = 60
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = " Spell Check Dictionary"
        '
        'txtSpellDictionary
        '
        Me.txtSpellDictionary.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSpellDictionary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSpellDictionary.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpellDictionary.FormattingEnabled = True
        Me.txtSpellDictionary.IntegralHeight = False
        Me.txtSpellDictionary.Location = New System.Drawing.Point(13, 27)
        Me.txtSpellDictionary.MaxDropDownItems = 16
        Me.txtSpellDictionary.Name = "txtSpellDictionary"
        Me.txtSpellDictionary.Size = New System.Drawing.Size(233, 24)
        Me.txtSpellDictionary.TabIndex = 53
        Me.txtSpellDictionary.TabStop = False
        '
        'frmDict
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(348, 277)
        Me.Controls.Add(Me.rtbDictionary)
        Me.Controls.Add(Me.GroupBox14)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonInstall)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDict"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Spell Dictionary Installer"
        Me.GroupBox14.ResumeLayout(False)
        Me.ResumeLayout(False)

End Sub
    Friend WithEvents ButtonInstall As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSpellDictionary As System.Windows.Forms.ComboBox
    Friend WithEvents rtbDictionary As System.Windows.Forms.RichTextBox
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
#End Region 
End Class
