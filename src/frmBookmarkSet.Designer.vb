<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBookmarkSet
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
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSetBookmark = New System.Windows.Forms.Label()
        Me.Set_ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btn1 = New System.Windows.Forms.ToolStripButton()
        Me.btn2 = New System.Windows.Forms.ToolStripButton()
        Me.btn3 = New System.Windows.Forms.ToolStripButton()
        Me.btn4 = New System.Windows.Forms.ToolStripButton()
        Me.btn5 = New System.Windows.Forms.ToolStripButton()
        Me.btn6 = New System.Windows.Forms.ToolStripButton()
        Me.btn7 = New System.Windows.Forms.ToolStripButton()
        Me.btn8 = New System.Windows.Forms.ToolStripButton()
        Me.btn9 = New System.Windows.Forms.ToolStripButton()
        Me.btn10 = New System.Windows.Forms.ToolStripButton()
        Me.btn11 = New System.Windows.Forms.ToolStripButton()
        Me.btn12 = New System.Windows.Forms.ToolStripButton()
        Me.btn13 = New System.Windows.Forms.ToolStripButton()
        Me.btn14 = New System.Windows.Forms.ToolStripButton()
        Me.btn15 = New System.Windows.Forms.ToolStripButton()
        Me.Panel1.SuspendLayout()
        Me.Set_ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(380, 90)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(86, 23)
        Me.ButtonCancel.TabIndex = 6
        Me.ButtonCancel.TabStop = False
        Me.ButtonCancel.Text = "&Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSetBookmark)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(484, 43)
        Me.Panel1.TabIndex = 65
        '
        'lblSetBookmark
        '
        Me.lblSetBookmark.BackColor = System.Drawing.Color.LightGreen
        Me.lblSetBookmark.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetBookmark.ForeColor = System.Drawing.Color.Black
        Me.lblSetBookmark.Location = New System.Drawing.Point(17, 16)
        Me.lblSetBookmark.Name = "lblSetBookmark"
        Me.lblSetBookmark.Size = New System.Drawing.Size(130, 20)
        Me.lblSetBookmark.TabIndex = 53
        Me.lblSetBookmark.Tag = ""
        Me.lblSetBookmark.Text = " Set Bookmark"
        Me.lblSetBookmark.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Set_ToolStrip1
        '
        Me.Set_ToolStrip1.AutoSize = False
        Me.Set_ToolStrip1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Set_ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn1, Me.btn2, Me.btn3, Me.btn4, Me.btn5, Me.btn6, Me.btn7, Me.btn8, Me.btn9, Me.btn10, Me.btn11, Me.btn12, Me.btn13, Me.btn14, Me.btn15})
        Me.Set_ToolStrip1.Location = New System.Drawing.Point(0, 43)
        Me.Set_ToolStrip1.Name = "Set_ToolStrip1"
        Me.Set_ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Set_ToolStrip1.Size = New System.Drawing.Size(484, 35)
        Me.Set_ToolStrip1.TabIndex = 66
        Me.Set_ToolStrip1.Text = "ToolStrip3"
        '
        'btn1
        '
        Me.btn1.AutoSize = False
        Me.btn1.BackColor = System.Drawing.Color.White
        Me.btn1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn1.Margin = New System.Windows.Forms.Padding(10, 0, 5, 0)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(25, 25)
        Me.btn1.Text = "1"
        Me.btn1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn1.ToolTipText = "Set Bookmark 1"
        '
        'btn2
        '
        Me.btn2.AutoSize = False
        Me.btn2.BackColor = System.Drawing.Color.White
        Me.btn2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn2.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn2.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(25, 25)
        Me.btn2.Text = "2"
        Me.btn2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn2.ToolTipText = "Set Bookmark 2"
        '
        'btn3
        '
        Me.btn3.AutoSize = False
        Me.btn3.BackColor = System.Drawing.Color.White
        Me.btn3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn3.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(25, 25)
        Me.btn3.Text = "3"
        Me.btn3.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn3.ToolTipText = "Set Bookmark 3"
        '
        'btn4
        '
        Me.btn4.AutoSize = False
        Me.btn4.BackColor = System.Drawing.Color.White
        Me.btn4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn4.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn4.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(25, 25)
        Me.btn4.Text = "4"
        Me.btn4.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn4.ToolTipText = "Set Bookmark 4"
        '
        'btn5
        '
        Me.btn5.AutoSize = False
        Me.btn5.BackColor = System.Drawing.Color.White
        Me.btn5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn5.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(25, 25)
        Me.btn5.Text = "5"
        Me.btn5.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn5.ToolTipText = "Set Bookmark 5"
        '
        'btn6
        '
        Me.btn6.AutoSize = False
        Me.btn6.BackColor = System.Drawing.Color.White
        Me.btn6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn6.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn6.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(25, 25)
        Me.btn6.Text = "6"
        Me.btn6.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn6.ToolTipText = "Set Bookmark 6"
        '
        'btn7
        '
        Me.btn7.AutoSize = False
        Me.btn7.BackColor = System.Drawing.Color.White
        Me.btn7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn7.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn7.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(25, 25)
        Me.btn7.Text = "7"
        Me.btn7.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn7.ToolTipText = "Set Bookmark 7"
        '
        'btn8
        '
        Me.btn8.AutoSize = False
        Me.btn8.BackColor = System.Drawing.Color.White
        Me.btn8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn8.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn8.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(25, 25)
        Me.btn8.Text = "8"
        Me.btn8.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn8.ToolTipText = "Set Bookmark 8"
        '
        'btn9
        '
        Me.btn9.AutoSize = False
        Me.btn9.BackColor = System.Drawing.Color.White
        Me.btn9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn9.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn9.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(25, 25)
        Me.btn9.Text = "9"
        Me.btn9.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn9.ToolTipText = "Set Bookmark 9"
        '
        'btn10
        '
        Me.btn10.AutoSize = False
        Me.btn10.BackColor = System.Drawing.Color.White
        Me.btn10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn10.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn10.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn10.Name = "btn10"
        Me.btn10.Size = New System.Drawing.Size(25, 25)
        Me.btn10.Text = "A"
        Me.btn10.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn10.ToolTipText = "Set Bookmark A"
        '
        'btn11
        '
        Me.btn11.AutoSize = False
        Me.btn11.BackColor = System.Drawing.Color.White
        Me.btn11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn11.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn11.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn11.Name = "btn11"
        Me.btn11.Size = New System.Drawing.Size(25, 25)
        Me.btn11.Text = "B"
        Me.btn11.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn11.ToolTipText = "Set Bookmark B"
        '
        'btn12
        '
        Me.btn12.AutoSize = False
        Me.btn12.BackColor = System.Drawing.Color.White
        Me.btn12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn12.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn12.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn12.Name = "btn12"
        Me.btn12.Size = New System.Drawing.Size(25, 25)
        Me.btn12.Text = "C"
        Me.btn12.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn12.ToolTipText = "Set Bookmark C"
        '
        'btn13
        '
        Me.btn13.AutoSize = False
        Me.btn13.BackColor = System.Drawing.Color.White
        Me.btn13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn13.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn13.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn13.Name = "btn13"
        Me.btn13.Size = New System.Drawing.Size(25, 25)
        Me.btn13.Text = "D"
        Me.btn13.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn13.ToolTipText = "Set Bookmark D"
        '
        'btn14
        '
        Me.btn14.AutoSize = False
        Me.btn14.BackColor = System.Drawing.Color.White
        Me.btn14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn14.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn14.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn14.Name = "btn14"
        Me.btn14.Size = New System.Drawing.Size(25, 25)
        Me.btn14.Text = "E"
        Me.btn14.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn14.ToolTipText = "Set Bookmark E"
        '
        'btn15
        '
        Me.btn15.AutoSize = False
        Me.btn15.BackColor = System.Drawing.Color.White
        Me.btn15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btn15.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn15.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn15.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn15.Margin = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.btn15.Name = "btn15"
        Me.btn15.Size = New System.Drawing.Size(25, 25)
        Me.btn15.Text = "F"
        Me.btn15.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btn15.ToolTipText = "Set Bookmark F"
        '
        'frmBookmarkSet
        '
        Me.AcceptButton = Me.ButtonCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(484, 126)
        Me.Controls.Add(Me.Set_ToolStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBookmarkSet"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bookmarks"
        Me.Panel1.ResumeLayout(False)
        Me.Set_ToolStrip1.ResumeLayout(False)
        Me.Set_ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Set_ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblSetBookmark As System.Windows.Forms.Label
    Friend WithEvents btn10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn15 As System.Windows.Forms.ToolStripButton
End Class
