<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanguageSettings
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
        Me.lstLanguages = New System.Windows.Forms.ListBox
        Me.lblExtensions = New System.Windows.Forms.Label
        Me.txtExtensions = New System.Windows.Forms.TextBox
        Me.lblBlockStart = New System.Windows.Forms.Label
        Me.txtBlockStart = New System.Windows.Forms.TextBox
        Me.txtBlockEnd = New System.Windows.Forms.TextBox
        Me.lblEol = New System.Windows.Forms.Label
        Me.txtEol1 = New System.Windows.Forms.TextBox
        Me.txtEol2 = New System.Windows.Forms.TextBox
        Me.cbCaseSensitive = New System.Windows.Forms.CheckBox
        Me.lblKeyWords = New System.Windows.Forms.Label
        Me.txtKeyWords = New System.Windows.Forms.TextBox
        Me.lblNote = New System.Windows.Forms.Label
        Me.ButtonNew = New System.Windows.Forms.Button
        Me.ButtonDelete = New System.Windows.Forms.Button
        Me.ButtonSave = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lstLanguages
        '
        Me.lstLanguages.IntegralHeight = False
        Me.lstLanguages.Location = New System.Drawing.Point(12, 12)
        Me.lstLanguages.Name = "lstLanguages"
        Me.lstLanguages.Size = New System.Drawing.Size(150, 364)
        Me.lstLanguages.TabIndex = 0
        '
        'lblExtensions
        '
        Me.lblExtensions.AutoSize = True
        Me.lblExtensions.Location = New System.Drawing.Point(175, 15)
        Me.lblExtensions.Name = "lblExtensions"
        Me.lblExtensions.Size = New System.Drawing.Size(110, 16)
        Me.lblExtensions.TabIndex = 1
        Me.lblExtensions.Text = "Extensions"
        '
        'txtExtensions
        '
        Me.txtExtensions.Location = New System.Drawing.Point(295, 12)
        Me.txtExtensions.Name = "txtExtensions"
        Me.txtExtensions.Size = New System.Drawing.Size(245, 22)
        Me.txtExtensions.TabIndex = 2
        '
        'lblBlockStart
        '
        Me.lblBlockStart.AutoSize = True
        Me.lblBlockStart.Location = New System.Drawing.Point(175, 45)
        Me.lblBlockStart.Name = "lblBlockStart"
        Me.lblBlockStart.Size = New System.Drawing.Size(110, 16)
        Me.lblBlockStart.TabIndex = 3
        Me.lblBlockStart.Text = "Block comment"
        '
        'txtBlockStart
        '
        Me.txtBlockStart.Location = New System.Drawing.Point(295, 42)
        Me.txtBlockStart.Name = "txtBlockStart"
        Me.txtBlockStart.Size = New System.Drawing.Size(100, 22)
        Me.txtBlockStart.TabIndex = 4
        '
        'txtBlockEnd
        '
        Me.txtBlockEnd.Location = New System.Drawing.Point(440, 42)
        Me.txtBlockEnd.Name = "txtBlockEnd"
        Me.txtBlockEnd.Size = New System.Drawing.Size(100, 22)
        Me.txtBlockEnd.TabIndex = 5
        '
        'lblEol
        '
        Me.lblEol.AutoSize = True
        Me.lblEol.Location = New System.Drawing.Point(175, 75)
        Me.lblEol.Name = "lblEol"
        Me.lblEol.Size = New System.Drawing.Size(110, 16)
        Me.lblEol.TabIndex = 6
        Me.lblEol.Text = "Line comments"
        '
        'txtEol1
        '
        Me.txtEol1.Location = New System.Drawing.Point(295, 72)
        Me.txtEol1.Name = "txtEol1"
        Me.txtEol1.Size = New System.Drawing.Size(100, 22)
        Me.txtEol1.TabIndex = 7
        '
        'txtEol2
        '
        Me.txtEol2.Location = New System.Drawing.Point(440, 72)
        Me.txtEol2.Name = "txtEol2"
        Me.txtEol2.Size = New System.Drawing.Size(100, 22)
        Me.txtEol2.TabIndex = 8
        '
        'cbCaseSensitive
        '
        Me.cbCaseSensitive.AutoSize = True
        Me.cbCaseSensitive.Location = New System.Drawing.Point(295, 102)
        Me.cbCaseSensitive.Name = "cbCaseSensitive"
        Me.cbCaseSensitive.Size = New System.Drawing.Size(150, 22)
        Me.cbCaseSensitive.TabIndex = 9
        Me.cbCaseSensitive.Text = "Case sensitive"
        '
        'lblKeyWords
        '
        Me.lblKeyWords.AutoSize = False
        Me.lblKeyWords.Location = New System.Drawing.Point(175, 132)
        Me.lblKeyWords.Name = "lblKeyWords"
        Me.lblKeyWords.Size = New System.Drawing.Size(365, 16)
        Me.lblKeyWords.TabIndex = 10
        Me.lblKeyWords.Text = "Keywords"
        '
        'txtKeyWords
        '
        Me.txtKeyWords.Multiline = True
        Me.txtKeyWords.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtKeyWords.AcceptsReturn = True
        Me.txtKeyWords.Location = New System.Drawing.Point(175, 152)
        Me.txtKeyWords.Name = "txtKeyWords"
        Me.txtKeyWords.Size = New System.Drawing.Size(365, 224)
        Me.txtKeyWords.TabIndex = 11
        '
        'lblNote
        '
        Me.lblNote.AutoSize = False
        Me.lblNote.Location = New System.Drawing.Point(12, 385)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(528, 16)
        Me.lblNote.TabIndex = 12
        Me.lblNote.Text = ""
        '
        'ButtonNew
        '
        Me.ButtonNew.Location = New System.Drawing.Point(12, 410)
        Me.ButtonNew.Name = "ButtonNew"
        Me.ButtonNew.Size = New System.Drawing.Size(86, 23)
        Me.ButtonNew.TabIndex = 13
        Me.ButtonNew.Text = "New..."
        Me.ButtonNew.UseVisualStyleBackColor = True
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Location = New System.Drawing.Point(104, 410)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Size = New System.Drawing.Size(86, 23)
        Me.ButtonDelete.TabIndex = 14
        Me.ButtonDelete.Text = "Delete"
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(362, 410)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(86, 23)
        Me.ButtonSave.TabIndex = 15
        Me.ButtonSave.Text = "Save"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Location = New System.Drawing.Point(454, 410)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(86, 23)
        Me.ButtonClose.TabIndex = 16
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'frmLanguageSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(552, 445)
        Me.Controls.Add(Me.lstLanguages)
        Me.Controls.Add(Me.lblExtensions)
        Me.Controls.Add(Me.txtExtensions)
        Me.Controls.Add(Me.lblBlockStart)
        Me.Controls.Add(Me.txtBlockStart)
        Me.Controls.Add(Me.txtBlockEnd)
        Me.Controls.Add(Me.lblEol)
        Me.Controls.Add(Me.txtEol1)
        Me.Controls.Add(Me.txtEol2)
        Me.Controls.Add(Me.cbCaseSensitive)
        Me.Controls.Add(Me.lblKeyWords)
        Me.Controls.Add(Me.txtKeyWords)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.ButtonNew)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonClose)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLanguageSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Language Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstLanguages As System.Windows.Forms.ListBox
    Friend WithEvents lblExtensions As System.Windows.Forms.Label
    Friend WithEvents txtExtensions As System.Windows.Forms.TextBox
    Friend WithEvents lblBlockStart As System.Windows.Forms.Label
    Friend WithEvents txtBlockStart As System.Windows.Forms.TextBox
    Friend WithEvents txtBlockEnd As System.Windows.Forms.TextBox
    Friend WithEvents lblEol As System.Windows.Forms.Label
    Friend WithEvents txtEol1 As System.Windows.Forms.TextBox
    Friend WithEvents txtEol2 As System.Windows.Forms.TextBox
    Friend WithEvents cbCaseSensitive As System.Windows.Forms.CheckBox
    Friend WithEvents lblKeyWords As System.Windows.Forms.Label
    Friend WithEvents txtKeyWords As System.Windows.Forms.TextBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents ButtonNew As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
#End Region
End Class
