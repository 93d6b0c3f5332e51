<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTidyResults
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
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
        Me.components = New System.ComponentModel.Container()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.info_text = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TidyListBox = New System.Windows.Forms.ListBox()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.info_text})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 340)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(560, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'info_text
        '
        Me.info_text.Name = "info_text"
        Me.info_text.Size = New System.Drawing.Size(22, 17)
        Me.info_text.Text = "     "
        '
        'TidyListBox
        '
        Me.TidyListBox.BackColor = System.Drawing.Color.White
        Me.TidyListBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TidyListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TidyListBox.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TidyListBox.FormattingEnabled = True
        Me.TidyListBox.HorizontalScrollbar = True
        Me.TidyListBox.IntegralHeight = False
        Me.TidyListBox.ItemHeight = 15
        Me.TidyListBox.Location = New System.Drawing.Point(0, 0)
        Me.TidyListBox.Name = "TidyListBox"
        Me.TidyListBox.Size = New System.Drawing.Size(560, 340)
        Me.TidyListBox.TabIndex = 0
        '
        'frmTidyResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(560, 362)
        Me.Controls.Add(Me.TidyListBox)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 250)
        Me.Name = "frmTidyResults"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " Tidy Results"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents info_text As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TidyListBox As System.Windows.Forms.ListBox
End Class
