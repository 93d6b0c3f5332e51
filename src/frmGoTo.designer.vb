<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGoTo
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
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.txtLine = New System.Windows.Forms.TextBox
        Me.lblNote = New System.Windows.Forms.Label
        Me.txtColumn = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(211, 65)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(86, 23)
        Me.ButtonCancel.TabIndex = 5
        Me.ButtonCancel.TabStop = False
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(73, 65)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(86, 23)
        Me.ButtonOK.TabIndex = 4
        Me.ButtonOK.TabStop = False
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'txtLine
        '
        Me.txtLine.BackColor = System.Drawing.Color.White
        Me.txtLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLine.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLine.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLine.ForeColor = System.Drawing.Color.Black
        Me.txtLine.HideSelection = False
        Me.txtLine.Location = New System.Drawing.Point(55, 20)
        Me.txtLine.Name = "txtLine"
        Me.txtLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLine.Size = New System.Drawing.Size(71, 22)
        Me.txtLine.TabIndex = 1
        Me.txtLine.Text = "1"
        Me.txtLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLine.WordWrap = False
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblNote.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.ForeColor = System.Drawing.Color.Black
        Me.lblNote.Location = New System.Drawing.Point(19, 23)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(32, 16)
        Me.lblNote.TabIndex = 46
        Me.lblNote.Tag = ""
        Me.lblNote.Text = "Line"
        Me.ToolTip1.SetToolTip(Me.lblNote, "Sets the distance in spaces between tab stops")
        '
        'txtColumn
        '
        Me.txtColumn.BackColor = System.Drawing.Color.White
        Me.txtColumn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtColumn.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtColumn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtColumn.ForeColor = System.Drawing.Color.Black
        Me.txtColumn.HideSelection = False
        Me.txtColumn.Location = New System.Drawing.Point(214, 20)
        Me.txtColumn.Name = "txtColumn"
        Me.txtColumn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtColumn.Size = New System.Drawing.Size(71, 22)
        Me.txtColumn.TabIndex = 2
        Me.txtColumn.Text = "1"
        Me.txtColumn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtColumn.WordWrap = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(156, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 16)
        Me.Label1.TabIndex = 47
        Me.Label1.Tag = ""
        Me.Label1.Text = "Column"
        Me.ToolTip1.SetToolTip(Me.Label1, "RH margin for word wrap")
        '
        'frmGoTo
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(316, 103)
        Me.Controls.Add(Me.txtColumn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLine)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.ButtonOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGoTo"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " GoTo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Public WithEvents txtLine As System.Windows.Forms.TextBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents txtColumn As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region
End Class
