<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSortLines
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
        Me.ButtonApply = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbSelectedText = New System.Windows.Forms.CheckBox
        Me.rbNumeric = New System.Windows.Forms.RadioButton
        Me.rbAlpha = New System.Windows.Forms.RadioButton
        Me.txtKeyStart = New System.Windows.Forms.TextBox
        Me.txtKeyWidth = New System.Windows.Forms.TextBox
        Me.cbCaseSensitive = New System.Windows.Forms.CheckBox
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbZ_A = New System.Windows.Forms.RadioButton
        Me.rbA_Z = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(287, 341)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(86, 23)
        Me.ButtonClose.TabIndex = 5
        Me.ButtonClose.TabStop = False
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonApply
        '
        Me.ButtonApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonApply.Location = New System.Drawing.Point(167, 341)
        Me.ButtonApply.Name = "ButtonApply"
        Me.ButtonApply.Size = New System.Drawing.Size(86, 23)
        Me.ButtonApply.TabIndex = 4
        Me.ButtonApply.TabStop = False
        Me.ButtonApply.Text = "Apply"
        Me.ButtonApply.UseVisualStyleBackColor = True
        '
        'cbSelectedText
        '
        Me.cbSelectedText.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbSelectedText.AutoSize = True
        Me.cbSelectedText.Enabled = False
        Me.cbSelectedText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSelectedText.Location = New System.Drawing.Point(19, 26)
        Me.cbSelectedText.Name = "cbSelectedText"
        Me.cbSelectedText.Size = New System.Drawing.Size(133, 19)
        Me.cbSelectedText.TabIndex = 62
        Me.cbSelectedText.TabStop = False
        Me.cbSelectedText.Text = "Selected Lines only"
        Me.ToolTip1.SetToolTip(Me.cbSelectedText, "Sort selected lines only")
        Me.cbSelectedText.UseVisualStyleBackColor = True
        '
        'rbNumeric
        '
        Me.rbNumeric.AutoSize = True
        Me.rbNumeric.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbNumeric.Location = New System.Drawing.Point(15, 55)
        Me.rbNumeric.Name = "rbNumeric"
        Me.rbNumeric.Size = New System.Drawing.Size(74, 20)
        Me.rbNumeric.TabIndex = 1
        Me.rbNumeric.Text = "Numeric"
        Me.ToolTip1.SetToolTip(Me.rbNumeric, "Sort numbers by value")
        Me.rbNumeric.UseVisualStyleBackColor = True
        '
        'rbAlpha
        '
        Me.rbAlpha.AutoSize = True
        Me.rbAlpha.Checked = True
        Me.rbAlpha.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAlpha.Location = New System.Drawing.Point(15, 27)
        Me.rbAlpha.Name = "rbAlpha"
        Me.rbAlpha.Size = New System.Drawing.Size(87, 20)
        Me.rbAlpha.TabIndex = 0
        Me.rbAlpha.TabStop = True
        Me.rbAlpha.Text = "Alphabetic"
        Me.ToolTip1.SetToolTip(Me.rbAlpha, "Sort text by ASCII codes")
        Me.rbAlpha.UseVisualStyleBackColor = True
        '
        'txtKeyStart
        '
        Me.txtKeyStart.BackColor = System.Drawing.Color.White
        Me.txtKeyStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKeyStart.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtKeyStart.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyStart.ForeColor = System.Drawing.Color.Black
        Me.txtKeyStart.HideSelection = False
        Me.txtKeyStart.Location = New System.Drawing.Point(238, 23)
        Me.txtKeyStart.MaxLength = 5
        Me.txtKeyStart.Name = "txtKeyStart"
        Me.txtKeyStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKeyStart.Size = New System.Drawing.Size(50, 22)
        Me.txtKeyStart.TabIndex = 47
        Me.txtKeyStart.TabStop = False
        Me.txtKeyStart.Text = "1"
        Me.txtKeyStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtKeyStart, "Starting column of sort key")
        Me.txtKeyStart.WordWrap = False
        '
        'txtKeyWidth
        '
        Me.txtKeyWidth.BackColor = System.Drawing.Color.White
        Me.txtKeyWidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKeyWidth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtKeyWidth.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyWidth.ForeColor = System.Drawing.Color.Black
        Me.txtKeyWidth.HideSelection = False
        Me.txtKeyWidth.Location = New System.Drawing.Point(238, 50)
        Me.txtKeyWidth.MaxLength = 5
        Me.txtKeyWidth.Name = "txtKeyWidth"
        Me.txtKeyWidth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKeyWidth.Size = New System.Drawing.Size(50, 22)
        Me.txtKeyWidth.TabIndex = 1
        Me.txtKeyWidth.TabStop = False
        Me.txtKeyWidth.Text = "0"
        Me.txtKeyWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtKeyWidth, "0 = All characters from Starting column")
        Me.txtKeyWidth.WordWrap = False
        '
        'cbCaseSensitive
        '
        Me.cbCaseSensitive.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbCaseSensitive.AutoSize = True
        Me.cbCaseSensitive.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCaseSensitive.Location = New System.Drawing.Point(19, 50)
        Me.cbCaseSensitive.Name = "cbCaseSensitive"
        Me.cbCaseSensitive.Size = New System.Drawing.Size(111, 20)
        Me.cbCaseSensitive.TabIndex = 52
        Me.cbCaseSensitive.TabStop = False
        Me.cbCaseSensitive.Text = "Case sensitive"
        Me.ToolTip1.SetToolTip(Me.cbCaseSensitive, "Sort Key is case-sensitive")
        Me.cbCaseSensitive.UseVisualStyleBackColor = True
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbZ_A)
        Me.GroupBox1.Controls.Add(Me.rbA_Z)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(186, 121)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(194, 90)
        Me.GroupBox1.TabIndex = 51
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Direction "
        '
        'rbZ_A
        '
        Me.rbZ_A.AutoSize = True
        Me.rbZ_A.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbZ_A.Location = New System.Drawing.Point(15, 55)
        Me.rbZ_A.Name = "rbZ_A"
        Me.rbZ_A.Size = New System.Drawing.Size(172, 20)
        Me.rbZ_A.TabIndex = 1
        Me.rbZ_A.Text = "Descending    ( Z-A, 9-0 )"
        Me.rbZ_A.UseVisualStyleBackColor = True
        '
        'rbA_Z
        '
        Me.rbA_Z.AutoSize = True
        Me.rbA_Z.Checked = True
        Me.rbA_Z.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbA_Z.Location = New System.Drawing.Point(15, 27)
        Me.rbA_Z.Name = "rbA_Z"
        Me.rbA_Z.Size = New System.Drawing.Size(168, 20)
        Me.rbA_Z.TabIndex = 0
        Me.rbA_Z.TabStop = True
        Me.rbA_Z.Text = "Ascending     ( A-Z, 0-9 )"
        Me.rbA_Z.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbNumeric)
        Me.GroupBox2.Controls.Add(Me.rbAlpha)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(21, 121)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(138, 90)
        Me.GroupBox2.TabIndex = 63
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Sort mode "
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtKeyStart)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtKeyWidth)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(21, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(359, 85)
        Me.GroupBox3.TabIndex = 64
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = " Sort Key "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(16, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(164, 16)
        Me.Label4.TabIndex = 48
        Me.Label4.Tag = ""
        Me.Label4.Text = "Starting column of sort key"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(17, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(197, 16)
        Me.Label1.TabIndex = 46
        Me.Label1.Tag = ""
        Me.Label1.Text = "Number of characters in sort key"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cbSelectedText)
        Me.GroupBox5.Controls.Add(Me.cbCaseSensitive)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.Black
        Me.GroupBox5.Location = New System.Drawing.Point(21, 229)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(160, 82)
        Me.GroupBox5.TabIndex = 65
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = " Options "
        '
        'frmSortLines
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(406, 379)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonApply)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSortLines"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " Sort Lines"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents ButtonClose As System.Windows.Forms.Button
	Friend WithEvents ButtonApply As System.Windows.Forms.Button
	Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents rbZ_A As System.Windows.Forms.RadioButton
	Friend WithEvents rbA_Z As System.Windows.Forms.RadioButton
	Friend WithEvents cbCaseSensitive As System.Windows.Forms.CheckBox
	Friend WithEvents cbSelectedText As System.Windows.Forms.CheckBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents rbNumeric As System.Windows.Forms.RadioButton
	Friend WithEvents rbAlpha As System.Windows.Forms.RadioButton
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Public WithEvents txtKeyStart As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents txtKeyWidth As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
#End Region
End Class
