<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInsertChar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonInsert = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.InsertCharListBox = New System.Windows.Forms.ListBox
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonClose.Location = New System.Drawing.Point(193, 447)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(86, 25)
        Me.ButtonClose.TabIndex = 5
        Me.ButtonClose.TabStop = False
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonInsert
        '
        Me.ButtonInsert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonInsert.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonInsert.Location = New System.Drawing.Point(42, 447)
        Me.ButtonInsert.Name = "ButtonInsert"
        Me.ButtonInsert.Size = New System.Drawing.Size(86, 25)
        Me.ButtonInsert.TabIndex = 52
        Me.ButtonInsert.TabStop = False
        Me.ButtonInsert.Text = "Insert"
        Me.ToolTip1.SetToolTip(Me.ButtonInsert, "Insert character/symbol")
        Me.ButtonInsert.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 17)
        Me.Label1.TabIndex = 55
        Me.Label1.Text = "Decimal   Hex  Character"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InsertCharListBox
        '
        Me.InsertCharListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InsertCharListBox.BackColor = System.Drawing.Color.White
        Me.InsertCharListBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InsertCharListBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.InsertCharListBox.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InsertCharListBox.FormattingEnabled = True
        Me.InsertCharListBox.ItemHeight = 15
        Me.InsertCharListBox.Items.AddRange(New Object() {"   0      00      NUL", "  32      20       ", "  33      21       !", "  34      22       """, "  35      23       #", "  36      24       $", "  65      41       A", "  97      61       a"})
        Me.InsertCharListBox.Location = New System.Drawing.Point(26, 35)
        Me.InsertCharListBox.Name = "InsertCharListBox"
        Me.InsertCharListBox.ScrollAlwaysVisible = True
        Me.InsertCharListBox.Size = New System.Drawing.Size(248, 377)
        Me.InsertCharListBox.TabIndex = 53
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Select Session folder"
        '
        'frmInsertChar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonClose
        Me.ClientSize = New System.Drawing.Size(304, 493)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.InsertCharListBox)
        Me.Controls.Add(Me.ButtonInsert)
        Me.Controls.Add(Me.ButtonClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(320, 1064)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(320, 424)
        Me.Name = "frmInsertChar"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = " Insert Character/Symbol"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonInsert As System.Windows.Forms.Button
    Friend WithEvents InsertCharListBox As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
