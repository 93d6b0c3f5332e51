<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
	Public WithEvents txtSpaces As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.cbTabExpand = New System.Windows.Forms.CheckBox
        Me.txtSpaces = New System.Windows.Forms.TextBox
        Me.lblNote = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cbAutoIndent = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtRHmargin = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.DomainUpDown1 = New System.Windows.Forms.DomainUpDown
        Me.cbFixedWidth = New System.Windows.Forms.CheckBox
        Me.ButtonFont = New System.Windows.Forms.Button
        Me.cbPreviewHex = New System.Windows.Forms.CheckBox
        Me.txtLHmargin = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtDateFormat = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblDate = New System.Windows.Forms.Label
        Me.btnTest = New System.Windows.Forms.Button
        Me.rbBuiltIn = New System.Windows.Forms.RadioButton
        Me.rbWeb = New System.Windows.Forms.RadioButton
        Me.cbVersionCheckEna = New System.Windows.Forms.CheckBox
        Me.txtDays = New System.Windows.Forms.TextBox
        Me.rbFileFolder = New System.Windows.Forms.RadioButton
        Me.rbBackupFilesFolder = New System.Windows.Forms.RadioButton
        Me.rbFirstSave = New System.Windows.Forms.RadioButton
        Me.rbBackupOff = New System.Windows.Forms.RadioButton
        Me.rbEverySave = New System.Windows.Forms.RadioButton
        Me.Example_rtb = New System.Windows.Forms.RichTextBox
        Me.txtSettingsBackups = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtFileBackups = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtChangesMax = New System.Windows.Forms.TextBox
        Me.cbOverwrite = New System.Windows.Forms.CheckBox
        Me.txtSpellDictionary = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.gbFont = New System.Windows.Forms.GroupBox
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtDateTimeFormat = New System.Windows.Forms.ComboBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gbFont.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(551, 563)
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
        Me.ButtonOK.Location = New System.Drawing.Point(424, 563)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(86, 23)
        Me.ButtonOK.TabIndex = 4
        Me.ButtonOK.TabStop = False
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'cbTabExpand
        '
        Me.cbTabExpand.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbTabExpand.AutoSize = True
        Me.cbTabExpand.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTabExpand.Location = New System.Drawing.Point(22, 48)
        Me.cbTabExpand.Name = "cbTabExpand"
        Me.cbTabExpand.Size = New System.Drawing.Size(195, 20)
        Me.cbTabExpand.TabIndex = 36
        Me.cbTabExpand.TabStop = False
        Me.cbTabExpand.Text = " Insert Spaces instead of Tab"
        Me.ToolTip1.SetToolTip(Me.cbTabExpand, "Tab key will generate spaces instead of the Tab character (Recommended)")
        Me.cbTabExpand.UseVisualStyleBackColor = True
        '
        'txtSpaces
        '
        Me.txtSpaces.BackColor = System.Drawing.Color.White
        Me.txtSpaces.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSpaces.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpaces.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpaces.ForeColor = System.Drawing.Color.Black
        Me.txtSpaces.HideSelection = False
        Me.txtSpaces.Location = New System.Drawing.Point(268, 23)
        Me.txtSpaces.MaxLength = 2
        Me.txtSpaces.Name = "txtSpaces"
        Me.txtSpaces.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpaces.Size = New System.Drawing.Size(40, 22)
        Me.txtSpaces.TabIndex = 1
        Me.txtSpaces.TabStop = False
        Me.txtSpaces.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtSpaces, "Distance between Tabs")
        Me.txtSpaces.WordWrap = False
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblNote.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.ForeColor = System.Drawing.Color.Black
        Me.lblNote.Location = New System.Drawing.Point(201, 26)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(56, 16)
        Me.lblNote.TabIndex = 46
        Me.lblNote.Tag = ""
        Me.lblNote.Text = "Tab size"
        Me.ToolTip1.SetToolTip(Me.lblNote, "Sets the distance in spaces between tab stops")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbAutoIndent)
        Me.GroupBox1.Controls.Add(Me.cbTabExpand)
        Me.GroupBox1.Controls.Add(Me.txtSpaces)
        Me.GroupBox1.Controls.Add(Me.lblNote)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(27, 434)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(338, 78)
        Me.GroupBox1.TabIndex = 46
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "  Editing "
        '
        'cbAutoIndent
        '
        Me.cbAutoIndent.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbAutoIndent.AutoSize = True
        Me.cbAutoIndent.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAutoIndent.Location = New System.Drawing.Point(22, 24)
        Me.cbAutoIndent.Name = "cbAutoIndent"
        Me.cbAutoIndent.Size = New System.Drawing.Size(96, 20)
        Me.cbAutoIndent.TabIndex = 47
        Me.cbAutoIndent.TabStop = False
        Me.cbAutoIndent.Text = " Auto Indent"
        Me.ToolTip1.SetToolTip(Me.cbAutoIndent, " Automatically indent new lines (Recommended for coding)")
        Me.cbAutoIndent.UseVisualStyleBackColor = True
        '
        'txtRHmargin
        '
        Me.txtRHmargin.BackColor = System.Drawing.Color.White
        Me.txtRHmargin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRHmargin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRHmargin.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRHmargin.ForeColor = System.Drawing.Color.Black
        Me.txtRHmargin.HideSelection = False
        Me.txtRHmargin.Location = New System.Drawing.Point(268, 26)
        Me.txtRHmargin.MaxLength = 3
        Me.txtRHmargin.Name = "txtRHmargin"
        Me.txtRHmargin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRHmargin.Size = New System.Drawing.Size(40, 22)
        Me.txtRHmargin.TabIndex = 1
        Me.txtRHmargin.TabStop = False
        Me.txtRHmargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtRHmargin, "RH margin for word wrap")
        Me.txtRHmargin.WordWrap = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(176, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 16)
        Me.Label1.TabIndex = 46
        Me.Label1.Tag = ""
        Me.Label1.Text = "Right margin"
        Me.ToolTip1.SetToolTip(Me.Label1, "RH margin for word wrap")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(20, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 16)
        Me.Label2.TabIndex = 46
        Me.Label2.Tag = ""
        Me.Label2.Text = "Size (points)"
        Me.ToolTip1.SetToolTip(Me.Label2, "Font size in points (1-32) - Default is 9")
        '
        'DomainUpDown1
        '
        Me.DomainUpDown1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DomainUpDown1.Items.Add("32")
        Me.DomainUpDown1.Items.Add("31.5")
        Me.DomainUpDown1.Items.Add("31")
        Me.DomainUpDown1.Items.Add("30.5")
        Me.DomainUpDown1.Items.Add("30")
        Me.DomainUpDown1.Items.Add("29.5")
        Me.DomainUpDown1.Items.Add("29")
        Me.DomainUpDown1.Items.Add("28.5")
        Me.DomainUpDown1.Items.Add("28")
        Me.DomainUpDown1.Items.Add("27.5")
        Me.DomainUpDown1.Items.Add("27")
        Me.DomainUpDown1.Items.Add("26.5")
        Me.DomainUpDown1.Items.Add("26")
        Me.DomainUpDown1.Items.Add("25.5")
        Me.DomainUpDown1.Items.Add("25")
        Me.DomainUpDown1.Items.Add("24.5")
        Me.DomainUpDown1.Items.Add("24")
        Me.DomainUpDown1.Items.Add("23.5")
        Me.DomainUpDown1.Items.Add("23")
        Me.DomainUpDown1.Items.Add("22.5")
        Me.DomainUpDown1.Items.Add("22")
        Me.DomainUpDown1.Items.Add("21.5")
        Me.DomainUpDown1.Items.Add("21")
        Me.DomainUpDown1.Items.Add("20.5")
        Me.DomainUpDown1.Items.Add("20")
        Me.DomainUpDown1.Items.Add("19.5")
        Me.DomainUpDown1.Items.Add("19")
        Me.DomainUpDown1.Items.Add("18.5")
        Me.DomainUpDown1.Items.Add("18")
        Me.DomainUpDown1.Items.Add("17.5")
        Me.DomainUpDown1.Items.Add("17")
        Me.DomainUpDown1.Items.Add("16.5")
        Me.DomainUpDown1.Items.Add("16")
        Me.DomainUpDown1.Items.Add("15.5")
        Me.DomainUpDown1.Items.Add("15")
        Me.DomainUpDown1.Items.Add("14.5")
        Me.DomainUpDown1.Items.Add("14")
        Me.DomainUpDown1.Items.Add("13.5")
        Me.DomainUpDown1.Items.Add("13")
        Me.DomainUpDown1.Items.Add("12.5")
        Me.DomainUpDown1.Items.Add("12")
        Me.DomainUpDown1.Items.Add("11.5")
        Me.DomainUpDown1.Items.Add("11")
        Me.DomainUpDown1.Items.Add("10.5")
        Me.DomainUpDown1.Items.Add("10")
        Me.DomainUpDown1.Items.Add("9.5")
        Me.DomainUpDown1.Items.Add("9")
        Me.DomainUpDown1.Items.Add("8.5")
        Me.DomainUpDown1.Items.Add("8")
        Me.DomainUpDown1.Items.Add("7.5")
        Me.DomainUpDown1.Items.Add("7")
        Me.DomainUpDown1.Items.Add("6.5")
        Me.DomainUpDown1.Items.Add("6")
        Me.DomainUpDown1.Items.Add("5.5")
        Me.DomainUpDown1.Items.Add("5")
        Me.DomainUpDown1.Items.Add("4.5")
        Me.DomainUpDown1.Items.Add("4")
        Me.DomainUpDown1.Items.Add("3.5")
        Me.DomainUpDown1.Items.Add("3")
        Me.DomainUpDown1.Items.Add("2.5")
        Me.DomainUpDown1.Items.Add("2")
        Me.DomainUpDown1.Items.Add("1.5")
        Me.DomainUpDown1.Items.Add("1")
        Me.DomainUpDown1.Location = New System.Drawing.Point(110, 26)
        Me.DomainUpDown1.Name = "DomainUpDown1"
        Me.DomainUpDown1.ReadOnly = True
        Me.DomainUpDown1.Size = New System.Drawing.Size(56, 22)
        Me.DomainUpDown1.TabIndex = 47
        Me.DomainUpDown1.TabStop = False
        Me.DomainUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.DomainUpDown1, "Font size in points (1-32) - Default is 9")
        '
        'cbFixedWidth
        '
        Me.cbFixedWidth.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbFixedWidth.AutoSize = True
        Me.cbFixedWidth.Checked = True
        Me.cbFixedWidth.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFixedWidth.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFixedWidth.Location = New System.Drawing.Point(202, 27)
        Me.cbFixedWidth.Name = "cbFixedWidth"
        Me.cbFixedWidth.Size = New System.Drawing.Size(101, 20)
        Me.cbFixedWidth.TabIndex = 49
        Me.cbFixedWidth.TabStop = False
        Me.cbFixedWidth.Text = " Fixed-width "
        Me.ToolTip1.SetToolTip(Me.cbFixedWidth, "Only fixed-width fonts  (Recommended for coding)")
        Me.cbFixedWidth.UseVisualStyleBackColor = True
        '
        'ButtonFont
        '
        Me.ButtonFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ButtonFont.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonFont.Location = New System.Drawing.Point(64, 60)
        Me.ButtonFont.Name = "ButtonFont"
        Me.ButtonFont.Size = New System.Drawing.Size(248, 23)
        Me.ButtonFont.TabIndex = 49
        Me.ButtonFont.TabStop = False
        Me.ButtonFont.Text = "Courier New Narrow"
        Me.ToolTip1.SetToolTip(Me.ButtonFont, "Click to select font")
        Me.ButtonFont.UseVisualStyleBackColor = True
        '
        'cbPreviewHex
        '
        Me.cbPreviewHex.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbPreviewHex.AutoSize = True
        Me.cbPreviewHex.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPreviewHex.Location = New System.Drawing.Point(22, 22)
        Me.cbPreviewHex.Name = "cbPreviewHex"
        Me.cbPreviewHex.Size = New System.Drawing.Size(111, 20)
        Me.cbPreviewHex.TabIndex = 37
        Me.cbPreviewHex.TabStop = False
        Me.cbPreviewHex.Text = " Preview mode"
        Me.ToolTip1.SetToolTip(Me.cbPreviewHex, "Limit hex display to 10,000 lines (Recommended)")
        Me.cbPreviewHex.UseVisualStyleBackColor = True
        '
        'txtLHmargin
        '
        Me.txtLHmargin.BackColor = System.Drawing.Color.White
        Me.txtLHmargin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLHmargin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLHmargin.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLHmargin.ForeColor = System.Drawing.Color.Black
        Me.txtLHmargin.HideSelection = False
        Me.txtLHmargin.Location = New System.Drawing.Point(98, 26)
        Me.txtLHmargin.MaxLength = 3
        Me.txtLHmargin.Name = "txtLHmargin"
        Me.txtLHmargin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLHmargin.Size = New System.Drawing.Size(40, 22)
        Me.txtLHmargin.TabIndex = 47
        Me.txtLHmargin.TabStop = False
        Me.txtLHmargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtLHmargin, "LH margin for word wrap")
        Me.txtLHmargin.WordWrap = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(15, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 48
        Me.Label4.Tag = ""
        Me.Label4.Text = "Left margin"
        Me.ToolTip1.SetToolTip(Me.Label4, "LH margin for word wrap")
        '
        'txtDateFormat
        '
        Me.txtDateFormat.BackColor = System.Drawing.Color.White
        Me.txtDateFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDateFormat.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDateFormat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDateFormat.ForeColor = System.Drawing.Color.Black
        Me.txtDateFormat.HideSelection = False
        Me.txtDateFormat.Location = New System.Drawing.Point(78, 27)
        Me.txtDateFormat.MaxLength = 25
        Me.txtDateFormat.Name = "txtDateFormat"
        Me.txtDateFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDateFormat.Size = New System.Drawing.Size(232, 22)
        Me.txtDateFormat.TabIndex = 47
        Me.txtDateFormat.TabStop = False
        Me.txtDateFormat.Text = "m-dd-yy"
        Me.txtDateFormat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtDateFormat, "day-month-year code" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "See Options Help (F1)")
        Me.txtDateFormat.WordWrap = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(24, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 16)
        Me.Label5.TabIndex = 48
        Me.Label5.Tag = ""
        Me.Label5.Text = "d-m-y"
        Me.ToolTip1.SetToolTip(Me.Label5, "day-month-year code")
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDate.ForeColor = System.Drawing.Color.Black
        Me.lblDate.Location = New System.Drawing.Point(147, 61)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(36, 16)
        Me.lblDate.TabIndex = 50
        Me.lblDate.Tag = ""
        Me.lblDate.Text = "  - - -"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDate, "Date text")
        '
        'btnTest
        '
        Me.btnTest.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTest.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTest.Location = New System.Drawing.Point(84, 58)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(55, 23)
        Me.btnTest.TabIndex = 52
        Me.btnTest.TabStop = False
        Me.btnTest.Text = "Test"
        Me.ToolTip1.SetToolTip(Me.btnTest, "Test Date code")
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'rbBuiltIn
        '
        Me.rbBuiltIn.AutoSize = True
        Me.rbBuiltIn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbBuiltIn.ForeColor = System.Drawing.Color.Black
        Me.rbBuiltIn.Location = New System.Drawing.Point(22, 21)
        Me.rbBuiltIn.Name = "rbBuiltIn"
        Me.rbBuiltIn.Size = New System.Drawing.Size(66, 20)
        Me.rbBuiltIn.TabIndex = 3
        Me.rbBuiltIn.Text = "Built-In"
        Me.ToolTip1.SetToolTip(Me.rbBuiltIn, "ProgramEditor\bin\SupportFiles folder")
        Me.rbBuiltIn.UseVisualStyleBackColor = True
        '
        'rbWeb
        '
        Me.rbWeb.AutoSize = True
        Me.rbWeb.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbWeb.ForeColor = System.Drawing.Color.Black
        Me.rbWeb.Location = New System.Drawing.Point(117, 21)
        Me.rbWeb.Name = "rbWeb"
        Me.rbWeb.Size = New System.Drawing.Size(53, 20)
        Me.rbWeb.TabIndex = 4
        Me.rbWeb.Text = "Web"
        Me.ToolTip1.SetToolTip(Me.rbWeb, "https://www.editorhelp.example")
        Me.rbWeb.UseVisualStyleBackColor = True
        '
        'cbVersionCheckEna
        '
        Me.cbVersionCheckEna.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbVersionCheckEna.AutoSize = True
        Me.cbVersionCheckEna.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbVersionCheckEna.Location = New System.Drawing.Point(22, 23)
        Me.cbVersionCheckEna.Name = "cbVersionCheckEna"
        Me.cbVersionCheckEna.Size = New System.Drawing.Size(67, 20)
        Me.cbVersionCheckEna.TabIndex = 38
        Me.cbVersionCheckEna.TabStop = False
        Me.cbVersionCheckEna.Text = "Enable"
        Me.ToolTip1.SetToolTip(Me.cbVersionCheckEna, "Enable Version check")
        Me.cbVersionCheckEna.UseVisualStyleBackColor = True
        '
        'txtDays
        '
        Me.txtDays.BackColor = System.Drawing.Color.White
        Me.txtDays.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDays.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDays.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDays.ForeColor = System.Drawing.Color.Black
        Me.txtDays.HideSelection = False
        Me.txtDays.Location = New System.Drawing.Point(101, 22)
        Me.txtDays.MaxLength = 2
        Me.txtDays.Name = "txtDays"
        Me.txtDays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDays.Size = New System.Drawing.Size(40, 22)
        Me.txtDays.TabIndex = 39
        Me.txtDays.TabStop = False
        Me.txtDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtDays, "Number of days (1-99) between PgmEdit Version checks")
        Me.txtDays.WordWrap = False
        '
        'rbFileFolder
        '
        Me.rbFileFolder.AutoSize = True
        Me.rbFileFolder.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbFileFolder.Location = New System.Drawing.Point(15, 44)
        Me.rbFileFolder.Name = "rbFileFolder"
        Me.rbFileFolder.Size = New System.Drawing.Size(170, 20)
        Me.rbFileFolder.TabIndex = 1
        Me.rbFileFolder.Text = "Folder of file being edited"
        Me.ToolTip1.SetToolTip(Me.rbFileFolder, "Save backup files in the same folder as the file being saved")
        Me.rbFileFolder.UseVisualStyleBackColor = True
        '
        'rbBackupFilesFolder
        '
        Me.rbBackupFilesFolder.AutoSize = True
        Me.rbBackupFilesFolder.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbBackupFilesFolder.Location = New System.Drawing.Point(15, 21)
        Me.rbBackupFilesFolder.Name = "rbBackupFilesFolder"
        Me.rbBackupFilesFolder.Size = New System.Drawing.Size(137, 20)
        Me.rbBackupFilesFolder.TabIndex = 0
        Me.rbBackupFilesFolder.Text = "BackupFiles folder "
        Me.ToolTip1.SetToolTip(Me.rbBackupFilesFolder, "Save backup files in the ProgramEditor\bin\BackupFiles folder")
        Me.rbBackupFilesFolder.UseVisualStyleBackColor = True
        '
        'rbFirstSave
        '
        Me.rbFirstSave.AutoSize = True
        Me.rbFirstSave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbFirstSave.Location = New System.Drawing.Point(15, 44)
        Me.rbFirstSave.Name = "rbFirstSave"
        Me.rbFirstSave.Size = New System.Drawing.Size(171, 20)
        Me.rbFirstSave.TabIndex = 1
        Me.rbFirstSave.Text = "Backup on first save only"
        Me.ToolTip1.SetToolTip(Me.rbFirstSave, "Backup only on the first save after the file is opened")
        Me.rbFirstSave.UseVisualStyleBackColor = True
        '
        'rbBackupOff
        '
        Me.rbBackupOff.AutoSize = True
        Me.rbBackupOff.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbBackupOff.Location = New System.Drawing.Point(15, 21)
        Me.rbBackupOff.Name = "rbBackupOff"
        Me.rbBackupOff.Size = New System.Drawing.Size(42, 20)
        Me.rbBackupOff.TabIndex = 0
        Me.rbBackupOff.Text = "Off"
        Me.ToolTip1.SetToolTip(Me.rbBackupOff, "Do not backup files")
        Me.rbBackupOff.UseVisualStyleBackColor = True
        '
        'rbEverySave
        '
        Me.rbEverySave.AutoSize = True
        Me.rbEverySave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbEverySave.Location = New System.Drawing.Point(15, 67)
        Me.rbEverySave.Name = "rbEverySave"
        Me.rbEverySave.Size = New System.Drawing.Size(152, 20)
        Me.rbEverySave.TabIndex = 2
        Me.rbEverySave.Text = "Backup on every save"
        Me.ToolTip1.SetToolTip(Me.rbEverySave, "Backup file on every save of the file")
        Me.rbEverySave.UseVisualStyleBackColor = True
        '
        'Example_rtb
        '
        Me.Example_rtb.AcceptsTab = True
        Me.Example_rtb.Location = New System.Drawing.Point(23, 99)
        Me.Example_rtb.Name = "Example_rtb"
        Me.Example_rtb.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.Example_rtb.Size = New System.Drawing.Size(290, 47)
        Me.Example_rtb.TabIndex = 47
        Me.Example_rtb.TabStop = False
        Me.Example_rtb.Text = ""
        Me.ToolTip1.SetToolTip(Me.Example_rtb, "View font and size")
        Me.Example_rtb.WordWrap = False
        '
        'txtSettingsBackups
        '
        Me.txtSettingsBackups.BackColor = System.Drawing.Color.White
        Me.txtSettingsBackups.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSettingsBackups.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSettingsBackups.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSettingsBackups.ForeColor = System.Drawing.Color.Black
        Me.txtSettingsBackups.HideSelection = False
        Me.txtSettingsBackups.Location = New System.Drawing.Point(21, 22)
        Me.txtSettingsBackups.MaxLength = 1
        Me.txtSettingsBackups.Name = "txtSettingsBackups"
        Me.txtSettingsBackups.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSettingsBackups.Size = New System.Drawing.Size(40, 22)
        Me.txtSettingsBackups.TabIndex = 39
        Me.txtSettingsBackups.TabStop = False
        Me.txtSettingsBackups.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtSettingsBackups, "Maximum number of files (1-9) in each BackupSettings folder")
        Me.txtSettingsBackups.WordWrap = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(68, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 47
        Me.Label7.Tag = ""
        Me.Label7.Text = "files (maximum)"
        Me.ToolTip1.SetToolTip(Me.Label7, "Maximum number of files (1-9) in each BackupSettings folder")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(68, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        Me.Label8.TabIndex = 55
        Me.Label8.Tag = ""
        Me.Label8.Text = "files (maximum)"
        Me.ToolTip1.SetToolTip(Me.Label8, "Maximum number of files (1-9) in each File backup folder")
        '
        'txtFileBackups
        '
        Me.txtFileBackups.BackColor = System.Drawing.Color.White
        Me.txtFileBackups.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFileBackups.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFileBackups.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileBackups.ForeColor = System.Drawing.Color.Black
        Me.txtFileBackups.HideSelection = False
        Me.txtFileBackups.Location = New System.Drawing.Point(21, 22)
        Me.txtFileBackups.MaxLength = 1
        Me.txtFileBackups.Name = "txtFileBackups"
        Me.txtFileBackups.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFileBackups.Size = New System.Drawing.Size(40, 22)
        Me.txtFileBackups.TabIndex = 54
        Me.txtFileBackups.TabStop = False
        Me.txtFileBackups.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtFileBackups, "Maximum number of files (1-9) in each File backup folder")
        Me.txtFileBackups.WordWrap = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(68, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(181, 16)
        Me.Label9.TabIndex = 47
        Me.Label9.Tag = ""
        Me.Label9.Text = "Change Indicators (maximum)"
        Me.ToolTip1.SetToolTip(Me.Label9, "Maximum number of most-recent Change Indicators (0-99)")
        '
        'txtChangesMax
        '
        Me.txtChangesMax.BackColor = System.Drawing.Color.White
        Me.txtChangesMax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtChangesMax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtChangesMax.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChangesMax.ForeColor = System.Drawing.Color.Black
        Me.txtChangesMax.HideSelection = False
        Me.txtChangesMax.Location = New System.Drawing.Point(21, 23)
        Me.txtChangesMax.MaxLength = 2
        Me.txtChangesMax.Name = "txtChangesMax"
        Me.txtChangesMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtChangesMax.Size = New System.Drawing.Size(40, 22)
        Me.txtChangesMax.TabIndex = 39
        Me.txtChangesMax.TabStop = False
        Me.txtChangesMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtChangesMax, "Maximum number of most-recent Change Indicators (0-99)")
        Me.txtChangesMax.WordWrap = False
        '
        'cbOverwrite
        '
        Me.cbOverwrite.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.cbOverwrite.AutoSize = True
        Me.cbOverwrite.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbOverwrite.Location = New System.Drawing.Point(22, 22)
        Me.cbOverwrite.Name = "cbOverwrite"
        Me.cbOverwrite.Size = New System.Drawing.Size(115, 20)
        Me.cbOverwrite.TabIndex = 37
        Me.cbOverwrite.TabStop = False
        Me.cbOverwrite.Text = " Show MsgBox"
        Me.ToolTip1.SetToolTip(Me.cbOverwrite, "Show MessageBox when Overwrite is selected")
        Me.cbOverwrite.UseVisualStyleBackColor = True
        '
        'txtSpellDictionary
        '
        Me.txtSpellDictionary.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtSpellDictionary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtSpellDictionary.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpellDictionary.FormattingEnabled = True
        Me.txtSpellDictionary.IntegralHeight = False
        Me.txtSpellDictionary.Location = New System.Drawing.Point(17, 22)
        Me.txtSpellDictionary.MaxDropDownItems = 16
        Me.txtSpellDictionary.Name = "txtSpellDictionary"
        Me.txtSpellDictionary.Size = New System.Drawing.Size(220, 24)
        Me.txtSpellDictionary.TabIndex = 53
        Me.txtSpellDictionary.TabStop = False
        Me.ToolTip1.SetToolTip(Me.txtSpellDictionary, "Default dictionary")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(146, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 16)
        Me.Label6.TabIndex = 47
        Me.Label6.Tag = ""
        Me.Label6.Text = "days"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(20, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 16)
        Me.Label3.TabIndex = 50
        Me.Label3.Tag = ""
        Me.Label3.Text = "Font"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtLHmargin)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtRHmargin)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(27, 363)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(338, 62)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "  Word wrap margins "
        '
        'gbFont
        '
        Me.gbFont.Controls.Add(Me.Label3)
        Me.gbFont.Controls.Add(Me.ButtonFont)
        Me.gbFont.Controls.Add(Me.cbFixedWidth)
        Me.gbFont.Controls.Add(Me.Example_rtb)
        Me.gbFont.Controls.Add(Me.DomainUpDown1)
        Me.gbFont.Controls.Add(Me.Label2)
        Me.gbFont.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbFont.ForeColor = System.Drawing.Color.Black
        Me.gbFont.Location = New System.Drawing.Point(27, 6)
        Me.gbFont.Name = "gbFont"
        Me.gbFont.Size = New System.Drawing.Size(338, 160)
        Me.gbFont.TabIndex = 48
        Me.gbFont.TabStop = False
        Me.gbFont.Text = "  Font "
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
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbPreviewHex)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(27, 524)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(154, 54)
        Me.GroupBox3.TabIndex = 49
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = " Hexadecimal file view "
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnTest)
        Me.GroupBox5.Controls.Add(Me.lblDate)
        Me.GroupBox5.Controls.Add(Me.txtDateFormat)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.Black
        Me.GroupBox5.Location = New System.Drawing.Point(27, 183)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(338, 94)
        Me.GroupBox5.TabIndex = 51
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "  Date format "
        '
        'txtDateTimeFormat
        '
        Me.txtDateTimeFormat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtDateTimeFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtDateTimeFormat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDateTimeFormat.FormattingEnabled = True
        Me.txtDateTimeFormat.Items.AddRange(New Object() {"1/1/2001 4:45 PM", "1/1/2001 4:45:20 PM", "Monday, January 01, 2001 4:45 PM", "Monday, January 01, 2001 4:45:20 PM", "2001-01-01T16:45:20"})
        Me.txtDateTimeFormat.Location = New System.Drawing.Point(32, 26)
        Me.txtDateTimeFormat.Name = "txtDateTimeFormat"
        Me.txtDateTimeFormat.Size = New System.Drawing.Size(281, 24)
        Me.txtDateTimeFormat.TabIndex = 52
        Me.txtDateTimeFormat.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtDateTimeFormat)
        Me.GroupBox6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.Black
        Me.GroupBox6.Location = New System.Drawing.Point(27, 286)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(338, 66)
        Me.GroupBox6.TabIndex = 53
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "  Date and Time format "
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rbWeb)
        Me.GroupBox4.Controls.Add(Me.rbBuiltIn)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(396, 437)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(256, 50)
        Me.GroupBox4.TabIndex = 54
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "  Help File source - Global "
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label6)
        Me.GroupBox7.Controls.Add(Me.txtDays)
        Me.GroupBox7.Controls.Add(Me.cbVersionCheckEna)
        Me.GroupBox7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.ForeColor = System.Drawing.Color.Black
        Me.GroupBox7.Location = New System.Drawing.Point(396, 497)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(256, 54)
        Me.GroupBox7.TabIndex = 55
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "  PgmEdit Version check - Global "
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label8)
        Me.GroupBox8.Controls.Add(Me.GroupBox10)
        Me.GroupBox8.Controls.Add(Me.GroupBox9)
        Me.GroupBox8.Controls.Add(Me.txtFileBackups)
        Me.GroupBox8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.ForeColor = System.Drawing.Color.Black
        Me.GroupBox8.Location = New System.Drawing.Point(396, 70)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(256, 232)
        Me.GroupBox8.TabIndex = 56
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "  File Backups "
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.rbEverySave)
        Me.GroupBox10.Controls.Add(Me.rbFirstSave)
        Me.GroupBox10.Controls.Add(Me.rbBackupOff)
        Me.GroupBox10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox10.ForeColor = System.Drawing.Color.Black
        Me.GroupBox10.Location = New System.Drawing.Point(22, 52)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(210, 94)
        Me.GroupBox10.TabIndex = 53
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = " Backup when save "
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.rbFileFolder)
        Me.GroupBox9.Controls.Add(Me.rbBackupFilesFolder)
        Me.GroupBox9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.ForeColor = System.Drawing.Color.Black
        Me.GroupBox9.Location = New System.Drawing.Point(22, 153)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(210, 70)
        Me.GroupBox9.TabIndex = 52
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = " Location of backup files "
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label7)
        Me.GroupBox11.Controls.Add(Me.txtSettingsBackups)
        Me.GroupBox11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox11.ForeColor = System.Drawing.Color.Black
        Me.GroupBox11.Location = New System.Drawing.Point(396, 372)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(256, 56)
        Me.GroupBox11.TabIndex = 57
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "  Settings Backups - Global "
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label9)
        Me.GroupBox12.Controls.Add(Me.txtChangesMax)
        Me.GroupBox12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox12.ForeColor = System.Drawing.Color.Black
        Me.GroupBox12.Location = New System.Drawing.Point(396, 6)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(256, 58)
        Me.GroupBox12.TabIndex = 58
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "  Line Change Indicators "
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.cbOverwrite)
        Me.GroupBox13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox13.ForeColor = System.Drawing.Color.Black
        Me.GroupBox13.Location = New System.Drawing.Point(206, 524)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(159, 54)
        Me.GroupBox13.TabIndex = 59
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = " Overwrite text"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.txtSpellDictionary)
        Me.GroupBox14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox14.ForeColor = System.Drawing.Color.Black
        Me.GroupBox14.Location = New System.Drawing.Point(396, 308)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(256, 60)
        Me.GroupBox14.TabIndex = 60
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = " Spell Check Dictionary"
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(671, 607)
        Me.Controls.Add(Me.GroupBox14)
        Me.Controls.Add(Me.GroupBox13)
        Me.Controls.Add(Me.GroupBox12)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.gbFont)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.HelpButton = True
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 42)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Option Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gbFont.ResumeLayout(False)
        Me.gbFont.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents cbTabExpand As System.Windows.Forms.CheckBox
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents txtRHmargin As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbFont As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DomainUpDown1 As System.Windows.Forms.DomainUpDown
    Friend WithEvents Example_rtb As System.Windows.Forms.RichTextBox
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ButtonFont As System.Windows.Forms.Button
    Friend WithEvents cbFixedWidth As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbPreviewHex As System.Windows.Forms.CheckBox
    Public WithEvents txtLHmargin As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbAutoIndent As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Public WithEvents txtDateFormat As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents txtDateTimeFormat As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rbWeb As System.Windows.Forms.RadioButton
    Friend WithEvents rbBuiltIn As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents txtDays As System.Windows.Forms.TextBox
    Friend WithEvents cbVersionCheckEna As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents rbFileFolder As System.Windows.Forms.RadioButton
    Friend WithEvents rbBackupFilesFolder As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents rbFirstSave As System.Windows.Forms.RadioButton
    Friend WithEvents rbBackupOff As System.Windows.Forms.RadioButton
    Friend WithEvents rbEverySave As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents txtSettingsBackups As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents txtFileBackups As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents txtChangesMax As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents cbOverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSpellDictionary As System.Windows.Forms.ComboBox
#End Region 
End Class
