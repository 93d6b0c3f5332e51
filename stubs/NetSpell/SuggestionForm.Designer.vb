' Stand-in written for this project: the layout of NetSpell's suggestion dialog (see SuggestionForm.vb).
Option Strict On

Namespace Global.NetSpell.SpellChecker.Forms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class SuggestionForm

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container
            Me.lblWord = New System.Windows.Forms.Label
            Me.rtbLine = New System.Windows.Forms.RichTextBox
            Me.lblChangeTo = New System.Windows.Forms.Label
            Me.txtChangeTo = New System.Windows.Forms.TextBox
            Me.lblSuggestions = New System.Windows.Forms.Label
            Me.lstSuggestions = New System.Windows.Forms.ListBox
            Me.ButtonIgnore = New System.Windows.Forms.Button
            Me.ButtonIgnoreAll = New System.Windows.Forms.Button
            Me.ButtonReplace = New System.Windows.Forms.Button
            Me.ButtonReplaceAll = New System.Windows.Forms.Button
            Me.ButtonDelete = New System.Windows.Forms.Button
            Me.ButtonCancel = New System.Windows.Forms.Button
            Me.SuspendLayout()
            '
            'lblWord
            '
            Me.lblWord.AutoSize = True
            Me.lblWord.Location = New System.Drawing.Point(12, 9)
            Me.lblWord.Name = "lblWord"
            Me.lblWord.Text = "Not in dictionary:"
            '
            'rtbLine
            '
            Me.rtbLine.DetectUrls = False
            Me.rtbLine.Location = New System.Drawing.Point(12, 27)
            Me.rtbLine.Name = "rtbLine"
            Me.rtbLine.ReadOnly = True
            Me.rtbLine.Size = New System.Drawing.Size(300, 56)
            Me.rtbLine.TabIndex = 0
            Me.rtbLine.TabStop = False
            '
            'lblChangeTo
            '
            Me.lblChangeTo.AutoSize = True
            Me.lblChangeTo.Location = New System.Drawing.Point(12, 91)
            Me.lblChangeTo.Name = "lblChangeTo"
            Me.lblChangeTo.Text = "Change to:"
            '
            'txtChangeTo
            '
            Me.txtChangeTo.Location = New System.Drawing.Point(12, 109)
            Me.txtChangeTo.Name = "txtChangeTo"
            Me.txtChangeTo.Size = New System.Drawing.Size(300, 20)
            Me.txtChangeTo.TabIndex = 1
            '
            'lblSuggestions
            '
            Me.lblSuggestions.AutoSize = True
            Me.lblSuggestions.Location = New System.Drawing.Point(12, 137)
            Me.lblSuggestions.Name = "lblSuggestions"
            Me.lblSuggestions.Text = "Suggestions:"
            '
            'lstSuggestions
            '
            Me.lstSuggestions.IntegralHeight = False
            Me.lstSuggestions.Location = New System.Drawing.Point(12, 155)
            Me.lstSuggestions.Name = "lstSuggestions"
            Me.lstSuggestions.Size = New System.Drawing.Size(300, 134)
            Me.lstSuggestions.TabIndex = 2
            '
            'ButtonIgnore
            '
            Me.ButtonIgnore.Location = New System.Drawing.Point(326, 27)
            Me.ButtonIgnore.Name = "ButtonIgnore"
            Me.ButtonIgnore.Size = New System.Drawing.Size(96, 23)
            Me.ButtonIgnore.TabIndex = 3
            Me.ButtonIgnore.Text = "&Ignore"
            '
            'ButtonIgnoreAll
            '
            Me.ButtonIgnoreAll.Location = New System.Drawing.Point(326, 56)
            Me.ButtonIgnoreAll.Name = "ButtonIgnoreAll"
            Me.ButtonIgnoreAll.Size = New System.Drawing.Size(96, 23)
            Me.ButtonIgnoreAll.TabIndex = 4
            Me.ButtonIgnoreAll.Text = "I&gnore All"
            '
            'ButtonReplace
            '
            Me.ButtonReplace.Location = New System.Drawing.Point(326, 107)
            Me.ButtonReplace.Name = "ButtonReplace"
            Me.ButtonReplace.Size = New System.Drawing.Size(96, 23)
            Me.ButtonReplace.TabIndex = 5
            Me.ButtonReplace.Text = "&Replace"
            '
            'ButtonReplaceAll
            '
            Me.ButtonReplaceAll.Location = New System.Drawing.Point(326, 136)
            Me.ButtonReplaceAll.Name = "ButtonReplaceAll"
            Me.ButtonReplaceAll.Size = New System.Drawing.Size(96, 23)
            Me.ButtonReplaceAll.TabIndex = 6
            Me.ButtonReplaceAll.Text = "Replace &All"
            '
            'ButtonDelete
            '
            Me.ButtonDelete.Location = New System.Drawing.Point(326, 187)
            Me.ButtonDelete.Name = "ButtonDelete"
            Me.ButtonDelete.Size = New System.Drawing.Size(96, 23)
            Me.ButtonDelete.TabIndex = 7
            Me.ButtonDelete.Text = "&Delete"
            '
            'ButtonCancel
            '
            Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.ButtonCancel.Location = New System.Drawing.Point(326, 266)
            Me.ButtonCancel.Name = "ButtonCancel"
            Me.ButtonCancel.Size = New System.Drawing.Size(96, 23)
            Me.ButtonCancel.TabIndex = 8
            Me.ButtonCancel.Text = "Cancel"
            '
            'SuggestionForm
            '
            Me.AcceptButton = Me.ButtonReplace
            Me.CancelButton = Me.ButtonCancel
            Me.ClientSize = New System.Drawing.Size(434, 301)
            Me.Controls.Add(Me.lblWord)
            Me.Controls.Add(Me.rtbLine)
            Me.Controls.Add(Me.lblChangeTo)
            Me.Controls.Add(Me.txtChangeTo)
            Me.Controls.Add(Me.lblSuggestions)
            Me.Controls.Add(Me.lstSuggestions)
            Me.Controls.Add(Me.ButtonIgnore)
            Me.Controls.Add(Me.ButtonIgnoreAll)
            Me.Controls.Add(Me.ButtonReplace)
            Me.Controls.Add(Me.ButtonReplaceAll)
            Me.Controls.Add(Me.ButtonDelete)
            Me.Controls.Add(Me.ButtonCancel)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "SuggestionForm"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Spell Check"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents lblWord As System.Windows.Forms.Label
        Friend WithEvents rtbLine As System.Windows.Forms.RichTextBox
        Friend WithEvents lblChangeTo As System.Windows.Forms.Label
        Friend WithEvents txtChangeTo As System.Windows.Forms.TextBox
        Friend WithEvents lblSuggestions As System.Windows.Forms.Label
        Friend WithEvents lstSuggestions As System.Windows.Forms.ListBox
        Friend WithEvents ButtonIgnore As System.Windows.Forms.Button
        Friend WithEvents ButtonIgnoreAll As System.Windows.Forms.Button
        Friend WithEvents ButtonReplace As System.Windows.Forms.Button
        Friend WithEvents ButtonReplaceAll As System.Windows.Forms.Button
        Friend WithEvents ButtonDelete As System.Windows.Forms.Button
        Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    End Class

End Namespace
