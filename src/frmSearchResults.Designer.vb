<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchResults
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
    Public WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.info_text = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SearchListBox = New System.Windows.Forms.ListBox()
        Me.MainMenu1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.BackColor = System.Drawing.Color.FromArgb(CType(CType(165, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExport, Me.mnuView})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.ShowItemToolTips = True
        Me.MainMenu1.Size = New System.Drawing.Size(379, 24)
        Me.MainMenu1.TabIndex = 1
        '
        'mnuExport
        '
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(53, 20)
        Me.mnuExport.Text = "Export"
        Me.mnuExport.ToolTipText = "Export SearchResults to a ""New?"" window"
        '
        'mnuView
        '
        Me.mnuView.Margin = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(44, 20)
        Me.mnuView.Text = "View"
        Me.mnuView.ToolTipText = "View line in file"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.info_text})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 240)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.ShowItemToolTips = True
        Me.StatusStrip1.Size = New System.Drawing.Size(379, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'info_text
        '
        Me.info_text.Name = "info_text"
        Me.info_text.Size = New System.Drawing.Size(22, 17)
        Me.info_text.Text = "     "
        '
        'SearchListBox
        '
        Me.SearchListBox.BackColor = System.Drawing.Color.White
        Me.SearchListBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SearchListBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SearchListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchListBox.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchListBox.FormattingEnabled = True
        Me.SearchListBox.HorizontalScrollbar = True
        Me.SearchListBox.IntegralHeight = False
        Me.SearchListBox.ItemHeight = 15
        Me.SearchListBox.Location = New System.Drawing.Point(0, 24)
        Me.SearchListBox.Name = "SearchListBox"
        Me.SearchListBox.Size = New System.Drawing.Size(379, 216)
        Me.SearchListBox.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.SearchListBox, "Double-click to view file")
        '
        'frmSearchResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(379, 262)
        Me.Controls.Add(Me.SearchListBox)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 250)
        Me.Name = "frmSearchResults"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " Search Results"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SearchListBox As System.Windows.Forms.ListBox
    Friend WithEvents info_text As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
End Class
