Partial Class frmWizard
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizard))
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
	    
		Me.fraStep_5 = New System.Windows.Forms.Panel
		Me.NUDRxn3 = New System.Windows.Forms.NumericUpDown
		Me.NUDRxn2 = New System.Windows.Forms.NumericUpDown
		Me.NUDRxn1 = New System.Windows.Forms.NumericUpDown
		Me.NUDRxn0 = New System.Windows.Forms.NumericUpDown
		Me.NUDRxn4 = New System.Windows.Forms.NumericUpDown
		Me.CommandRxnEdit4 = New System.Windows.Forms.Button
		Me.CommandRxnEdit3 = New System.Windows.Forms.Button
		Me.CommandRxnEdit2 = New System.Windows.Forms.Button
		Me.CommandRxnEdit1 = New System.Windows.Forms.Button
		Me.CommandRxnEdit0 = New System.Windows.Forms.Button
		Me.CboClass_1 = New System.Windows.Forms.ComboBox
		Me.lblRxn_4 = New System.Windows.Forms.Label
		Me.lblStep_5 = New System.Windows.Forms.Label
		Me.lblRxn_3 = New System.Windows.Forms.Label
		Me.lblRxn_2 = New System.Windows.Forms.Label
		Me.lblRxn_1 = New System.Windows.Forms.Label
		Me.lblRxn_0 = New System.Windows.Forms.Label
		Me.imgStep_4 = New System.Windows.Forms.PictureBox
		Me.fraStep_2 = New System.Windows.Forms.Panel
		Me.NUDGlb3 = New System.Windows.Forms.NumericUpDown
		Me.NUDGlb2 = New System.Windows.Forms.NumericUpDown
		Me.NUDGlb1 = New System.Windows.Forms.NumericUpDown
		Me.NUDGlb0 = New System.Windows.Forms.NumericUpDown
		Me.NUDGlb4 = New System.Windows.Forms.NumericUpDown
		Me.CommandGlbEdit4 = New System.Windows.Forms.Button
		Me.CommandGlbEdit3 = New System.Windows.Forms.Button
		Me.CommandGlbEdit2 = New System.Windows.Forms.Button
		Me.CommandGlbEdit1 = New System.Windows.Forms.Button
		Me.CommandGlbEdit0 = New System.Windows.Forms.Button
		Me.lbl2_0 = New System.Windows.Forms.Label
		Me.lblStep_2 = New System.Windows.Forms.Label
		Me.lbl2_3 = New System.Windows.Forms.Label
		Me.lbl2_2 = New System.Windows.Forms.Label
		Me.lbl2_1 = New System.Windows.Forms.Label
		Me.lblGlobal_0 = New System.Windows.Forms.Label
		Me.imgStep_6 = New System.Windows.Forms.PictureBox
		Me.fraStep_0 = New System.Windows.Forms.Panel
		Me.chkShowIntro = New System.Windows.Forms.CheckBox
		Me.lbl1 = New System.Windows.Forms.Label
		Me.lblStep_0 = New System.Windows.Forms.Label
		Me.imgStep_0 = New System.Windows.Forms.PictureBox
		Me.fraStep_1 = New System.Windows.Forms.Panel
		Me.TxtParent = New System.Windows.Forms.TextBox
		Me.rbtOptionYes = New System.Windows.Forms.RadioButton
		Me.rbtOptionNo = New System.Windows.Forms.RadioButton
		Me.TxtID = New System.Windows.Forms.TextBox
		Me.lblParent = New System.Windows.Forms.Label
		Me.lbl4 = New System.Windows.Forms.Label
		Me.lblStep_1 = New System.Windows.Forms.Label
		Me.imgStep_1 = New System.Windows.Forms.PictureBox
		Me.fraStep_3 = New System.Windows.Forms.Panel
		Me.grdName = New Infragistics.Win.UltraWinGrid.UltraGrid
		Me.NUDNcl = New System.Windows.Forms.NumericUpDown
		Me.lblStep_3 = New System.Windows.Forms.Label
		Me.imgStep_2 = New System.Windows.Forms.PictureBox
		Me.fraStep_6 = New System.Windows.Forms.Panel
		Me.CheckCompact = New System.Windows.Forms.CheckBox
		Me.TxtSummary = New System.Windows.Forms.TextBox
		Me.chkSaveSettings = New System.Windows.Forms.CheckBox
		Me.lbl3 = New System.Windows.Forms.Label
		Me.lblStep_6 = New System.Windows.Forms.Label
		Me.imgStep_5 = New System.Windows.Forms.PictureBox
		Me.fraStep_4 = New System.Windows.Forms.Panel
		Me.NUDCls3 = New System.Windows.Forms.NumericUpDown
		Me.NUDCls2 = New System.Windows.Forms.NumericUpDown
		Me.NUDCls1 = New System.Windows.Forms.NumericUpDown
		Me.NUDCls0 = New System.Windows.Forms.NumericUpDown
		Me.NUDCls4 = New System.Windows.Forms.NumericUpDown
		Me.CommandClsEdit4 = New System.Windows.Forms.Button
		Me.CommandClsEdit3 = New System.Windows.Forms.Button
		Me.CommandClsEdit2 = New System.Windows.Forms.Button
		Me.CommandClsEdit1 = New System.Windows.Forms.Button
		Me.CommandClsEdit0 = New System.Windows.Forms.Button
		Me.CboClass_0 = New System.Windows.Forms.ComboBox
		Me.lblCls_4 = New System.Windows.Forms.Label
		Me.lblStep_4 = New System.Windows.Forms.Label
		Me.lblCls_3 = New System.Windows.Forms.Label
		Me.lblCls_2 = New System.Windows.Forms.Label
		Me.lblCls_1 = New System.Windows.Forms.Label
		Me.lblCls_0 = New System.Windows.Forms.Label
		Me.imgStep_3 = New System.Windows.Forms.PictureBox
		Me.picNav = New System.Windows.Forms.Panel
		Me.pnlSplit = New System.Windows.Forms.Panel
		Me.btnFinish = New System.Windows.Forms.Button
		Me.btnNext = New System.Windows.Forms.Button
		Me.btnBack = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnHelp = New System.Windows.Forms.Button
		Me.fraStep_5.SuspendLayout()
		CType(Me.NUDRxn3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDRxn2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDRxn1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDRxn0, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDRxn4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.imgStep_4, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.fraStep_2.SuspendLayout()
		CType(Me.NUDGlb3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDGlb2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDGlb1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDGlb0, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDGlb4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.imgStep_6, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.fraStep_0.SuspendLayout()
		CType(Me.imgStep_0, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.fraStep_1.SuspendLayout()
		CType(Me.imgStep_1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.fraStep_3.SuspendLayout()
		CType(Me.grdName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDNcl, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.imgStep_2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.fraStep_6.SuspendLayout()
		CType(Me.imgStep_5, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.fraStep_4.SuspendLayout()
		CType(Me.NUDCls3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDCls2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDCls1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDCls0, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NUDCls4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.imgStep_3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.picNav.SuspendLayout()
		Me.SuspendLayout()
		'
		'fraStep_5
		'
		Me.fraStep_5.BackColor = System.Drawing.SystemColors.Control
		Me.fraStep_5.Controls.Add(NUDRxn3)
		Me.fraStep_5.Controls.Add(NUDRxn2)
		Me.fraStep_5.Controls.Add(NUDRxn1)
		Me.fraStep_5.Controls.Add(NUDRxn0)
		Me.fraStep_5.Controls.Add(NUDRxn4)
		Me.fraStep_5.Controls.Add(CommandRxnEdit4)
		Me.fraStep_5.Controls.Add(CommandRxnEdit3)
		Me.fraStep_5.Controls.Add(CommandRxnEdit2)
		Me.fraStep_5.Controls.Add(CommandRxnEdit1)
		Me.fraStep_5.Controls.Add(CommandRxnEdit0)
		Me.fraStep_5.Controls.Add(CboClass_1)
		Me.fraStep_5.Controls.Add(lblRxn_4)
		Me.fraStep_5.Controls.Add(lblStep_5)
		Me.fraStep_5.Controls.Add(lblRxn_3)
		Me.fraStep_5.Controls.Add(lblRxn_2)
		Me.fraStep_5.Controls.Add(lblRxn_1)
		Me.fraStep_5.Controls.Add(lblRxn_0)
		Me.fraStep_5.Controls.Add(imgStep_4)
		Me.fraStep_5.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraStep_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraStep_5.Location = New System.Drawing.Point(0, 0)
		Me.fraStep_5.Name = "fraStep_5"
		Me.fraStep_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraStep_5.Size = New System.Drawing.Size(494, 295)
		Me.fraStep_5.TabIndex = 58
		Me.fraStep_5.Text = "ClassRxn"
		'
		'NUDRxn3
		'
		NUDRxn3.Location = New System.Drawing.Point(187, 269)
		Me.NUDRxn3.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDRxn3.Name = "NUDRxn3"
		Me.NUDRxn3.Size = New System.Drawing.Size(56, 21)
		Me.NUDRxn3.TabIndex = 101
		'
		'NUDRxn2
		'
		NUDRxn2.Location = New System.Drawing.Point(187, 224)
		Me.NUDRxn2.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDRxn2.Name = "NUDRxn2"
		Me.NUDRxn2.Size = New System.Drawing.Size(56, 21)
		Me.NUDRxn2.TabIndex = 100
		'
		'NUDRxn1
		'
		NUDRxn1.Location = New System.Drawing.Point(187, 179)
		Me.NUDRxn1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDRxn1.Name = "NUDRxn1"
		Me.NUDRxn1.Size = New System.Drawing.Size(56, 21)
		Me.NUDRxn1.TabIndex = 99
		'
		'NUDRxn0
		'
		NUDRxn0.Location = New System.Drawing.Point(187, 133)
		Me.NUDRxn0.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDRxn0.Name = "NUDRxn0"
		Me.NUDRxn0.Size = New System.Drawing.Size(56, 21)
		Me.NUDRxn0.TabIndex = 98
		'
		'NUDRxn4
		'
		NUDRxn4.Location = New System.Drawing.Point(187, 84)
		Me.NUDRxn4.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDRxn4.Name = "NUDRxn4"
		Me.NUDRxn4.Size = New System.Drawing.Size(56, 21)
		Me.NUDRxn4.TabIndex = 97
		'
		'CommandRxnEdit4
		'
		Me.CommandRxnEdit4.BackColor = System.Drawing.SystemColors.Control
		Me.CommandRxnEdit4.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandRxnEdit4.Enabled = False
		Me.CommandRxnEdit4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandRxnEdit4.Location = New System.Drawing.Point(320, 84)
		Me.CommandRxnEdit4.Name = "CommandRxnEdit4"
		Me.CommandRxnEdit4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandRxnEdit4.Size = New System.Drawing.Size(80, 23)
		Me.CommandRxnEdit4.TabIndex = 92
		Me.CommandRxnEdit4.Text = "Advanced..."
		Me.CommandRxnEdit4.UseVisualStyleBackColor = False
		'
		'CommandRxnEdit3
		'
		Me.CommandRxnEdit3.BackColor = System.Drawing.SystemColors.Control
		Me.CommandRxnEdit3.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandRxnEdit3.Enabled = False
		Me.CommandRxnEdit3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandRxnEdit3.Location = New System.Drawing.Point(320, 269)
		Me.CommandRxnEdit3.Name = "CommandRxnEdit3"
		Me.CommandRxnEdit3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandRxnEdit3.Size = New System.Drawing.Size(80, 23)
		Me.CommandRxnEdit3.TabIndex = 75
		Me.CommandRxnEdit3.Text = "Edit Names..."
		Me.CommandRxnEdit3.UseVisualStyleBackColor = False
		'
		'CommandRxnEdit2
		'
		Me.CommandRxnEdit2.BackColor = System.Drawing.SystemColors.Control
		Me.CommandRxnEdit2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandRxnEdit2.Enabled = False
		Me.CommandRxnEdit2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandRxnEdit2.Location = New System.Drawing.Point(320, 224)
		Me.CommandRxnEdit2.Name = "CommandRxnEdit2"
		Me.CommandRxnEdit2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandRxnEdit2.Size = New System.Drawing.Size(80, 23)
		Me.CommandRxnEdit2.TabIndex = 71
		Me.CommandRxnEdit2.Text = "Advanced..."
		Me.CommandRxnEdit2.UseVisualStyleBackColor = False
		'
		'CommandRxnEdit1
		'
		Me.CommandRxnEdit1.BackColor = System.Drawing.SystemColors.Control
		Me.CommandRxnEdit1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandRxnEdit1.Enabled = False
		Me.CommandRxnEdit1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandRxnEdit1.Location = New System.Drawing.Point(320, 179)
		Me.CommandRxnEdit1.Name = "CommandRxnEdit1"
		Me.CommandRxnEdit1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandRxnEdit1.Size = New System.Drawing.Size(80, 23)
		Me.CommandRxnEdit1.TabIndex = 67
		Me.CommandRxnEdit1.Text = "Edit Names..."
		Me.CommandRxnEdit1.UseVisualStyleBackColor = False
		'
		'CommandRxnEdit0
		'
		Me.CommandRxnEdit0.BackColor = System.Drawing.SystemColors.Control
		Me.CommandRxnEdit0.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandRxnEdit0.Enabled = False
		Me.CommandRxnEdit0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandRxnEdit0.Location = New System.Drawing.Point(320, 133)
		Me.CommandRxnEdit0.Name = "CommandRxnEdit0"
		Me.CommandRxnEdit0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandRxnEdit0.Size = New System.Drawing.Size(80, 23)
		Me.CommandRxnEdit0.TabIndex = 63
		Me.CommandRxnEdit0.Text = "Advanced..."
		Me.CommandRxnEdit0.UseVisualStyleBackColor = False
		'
		'CboClass_1
		'
		Me.CboClass_1.BackColor = System.Drawing.SystemColors.Window
		Me.CboClass_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CboClass_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CboClass_1.Location = New System.Drawing.Point(187, 37)
		Me.CboClass_1.Name = "CboClass_1"
		Me.CboClass_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CboClass_1.Size = New System.Drawing.Size(145, 21)
		Me.CboClass_1.TabIndex = 59
		'
		'lblRxn_4
		'
		Me.lblRxn_4.BackColor = System.Drawing.SystemColors.Control
		Me.lblRxn_4.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRxn_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRxn_4.Location = New System.Drawing.Point(173, 64)
		Me.lblRxn_4.Name = "lblRxn_4"
		Me.lblRxn_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRxn_4.Size = New System.Drawing.Size(293, 20)
		Me.lblRxn_4.TabIndex = 95
		Me.lblRxn_4.Text = "The number of REACTION global structure variables "
		'
		'lblStep_5
		'
		Me.lblStep_5.BackColor = System.Drawing.Color.Transparent
		Me.lblStep_5.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStep_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblStep_5.Location = New System.Drawing.Point(173, 6)
		Me.lblStep_5.Name = "lblStep_5"
		Me.lblStep_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStep_5.Size = New System.Drawing.Size(320, 27)
		Me.lblStep_5.TabIndex = 77
		Me.lblStep_5.Tag = "2009"
		Me.lblStep_5.Text = "Select the class to delcare its REACTION global structure, variables, and equatio" & _
			"ns."
		'
		'lblRxn_3
		'
		Me.lblRxn_3.BackColor = System.Drawing.SystemColors.Control
		Me.lblRxn_3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRxn_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRxn_3.Location = New System.Drawing.Point(173, 249)
		Me.lblRxn_3.Name = "lblRxn_3"
		Me.lblRxn_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRxn_3.Size = New System.Drawing.Size(293, 20)
		Me.lblRxn_3.TabIndex = 72
		Me.lblRxn_3.Text = "The number of REACTION distributed equations "
		'
		'lblRxn_2
		'
		Me.lblRxn_2.BackColor = System.Drawing.SystemColors.Control
		Me.lblRxn_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRxn_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRxn_2.Location = New System.Drawing.Point(173, 204)
		Me.lblRxn_2.Name = "lblRxn_2"
		Me.lblRxn_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRxn_2.Size = New System.Drawing.Size(293, 20)
		Me.lblRxn_2.TabIndex = 68
		Me.lblRxn_2.Text = "The number of REACTION distributed variables "
		'
		'lblRxn_1
		'
		Me.lblRxn_1.BackColor = System.Drawing.SystemColors.Control
		Me.lblRxn_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRxn_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRxn_1.Location = New System.Drawing.Point(173, 159)
		Me.lblRxn_1.Name = "lblRxn_1"
		Me.lblRxn_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRxn_1.Size = New System.Drawing.Size(293, 20)
		Me.lblRxn_1.TabIndex = 64
		Me.lblRxn_1.Text = "The number of REACTION non-distributed equations "
		'
		'lblRxn_0
		'
		Me.lblRxn_0.BackColor = System.Drawing.SystemColors.Control
		Me.lblRxn_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblRxn_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRxn_0.Location = New System.Drawing.Point(173, 113)
		Me.lblRxn_0.Name = "lblRxn_0"
		Me.lblRxn_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblRxn_0.Size = New System.Drawing.Size(293, 20)
		Me.lblRxn_0.TabIndex = 60
		Me.lblRxn_0.Text = "The number of REACTION non-distributed variables "
		'
		'imgStep_4
		'
		Me.imgStep_4.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgStep_4.Image = CType(resources.GetObject("imgStep_4.Image"), System.Drawing.Image)
		Me.imgStep_4.Location = New System.Drawing.Point(14, 33)
		Me.imgStep_4.Name = "imgStep_4"
		Me.imgStep_4.Size = New System.Drawing.Size(125, 174)
		Me.imgStep_4.TabIndex = 96
		Me.imgStep_4.TabStop = False
		'
		'fraStep_2
		'
		Me.fraStep_2.BackColor = System.Drawing.SystemColors.Control
		Me.fraStep_2.Controls.Add(NUDGlb3)
		Me.fraStep_2.Controls.Add(NUDGlb2)
		Me.fraStep_2.Controls.Add(NUDGlb1)
		Me.fraStep_2.Controls.Add(NUDGlb0)
		Me.fraStep_2.Controls.Add(NUDGlb4)
		Me.fraStep_2.Controls.Add(CommandGlbEdit4)
		Me.fraStep_2.Controls.Add(CommandGlbEdit3)
		Me.fraStep_2.Controls.Add(CommandGlbEdit2)
		Me.fraStep_2.Controls.Add(CommandGlbEdit1)
		Me.fraStep_2.Controls.Add(CommandGlbEdit0)
		Me.fraStep_2.Controls.Add(lbl2_0)
		Me.fraStep_2.Controls.Add(lblStep_2)
		Me.fraStep_2.Controls.Add(lbl2_3)
		Me.fraStep_2.Controls.Add(lbl2_2)
		Me.fraStep_2.Controls.Add(lbl2_1)
		Me.fraStep_2.Controls.Add(lblGlobal_0)
		Me.fraStep_2.Controls.Add(imgStep_6)
		Me.fraStep_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraStep_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraStep_2.Location = New System.Drawing.Point(0, 0)
		Me.fraStep_2.Name = "fraStep_2"
		Me.fraStep_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraStep_2.Size = New System.Drawing.Size(494, 295)
		Me.fraStep_2.TabIndex = 24
		Me.fraStep_2.Tag = "2001"
		Me.fraStep_2.Text = "Global"
		'
		'NUDGlb3
		'
		NUDGlb3.Location = New System.Drawing.Point(187, 265)
		Me.NUDGlb3.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDGlb3.Name = "NUDGlb3"
		Me.NUDGlb3.Size = New System.Drawing.Size(56, 21)
		Me.NUDGlb3.TabIndex = 93
		'
		'NUDGlb2
		'
		NUDGlb2.Location = New System.Drawing.Point(187, 214)
		Me.NUDGlb2.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDGlb2.Name = "NUDGlb2"
		Me.NUDGlb2.Size = New System.Drawing.Size(56, 21)
		Me.NUDGlb2.TabIndex = 92
		'
		'NUDGlb1
		'
		NUDGlb1.Location = New System.Drawing.Point(187, 163)
		Me.NUDGlb1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDGlb1.Name = "NUDGlb1"
		Me.NUDGlb1.Size = New System.Drawing.Size(56, 21)
		Me.NUDGlb1.TabIndex = 91
		'
		'NUDGlb0
		'
		NUDGlb0.Location = New System.Drawing.Point(187, 112)
		Me.NUDGlb0.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDGlb0.Name = "NUDGlb0"
		Me.NUDGlb0.Size = New System.Drawing.Size(56, 21)
		Me.NUDGlb0.TabIndex = 90
		'
		'NUDGlb4
		'
		NUDGlb4.Location = New System.Drawing.Point(187, 59)
		Me.NUDGlb4.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDGlb4.Name = "NUDGlb4"
		Me.NUDGlb4.Size = New System.Drawing.Size(56, 21)
		Me.NUDGlb4.TabIndex = 89
		'
		'CommandGlbEdit4
		'
		Me.CommandGlbEdit4.BackColor = System.Drawing.SystemColors.Control
		Me.CommandGlbEdit4.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandGlbEdit4.Enabled = False
		Me.CommandGlbEdit4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandGlbEdit4.Location = New System.Drawing.Point(320, 59)
		Me.CommandGlbEdit4.Name = "CommandGlbEdit4"
		Me.CommandGlbEdit4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandGlbEdit4.Size = New System.Drawing.Size(80, 20)
		Me.CommandGlbEdit4.TabIndex = 85
		Me.CommandGlbEdit4.Text = "Advanced..."
		Me.CommandGlbEdit4.UseVisualStyleBackColor = False
		'
		'CommandGlbEdit3
		'
		Me.CommandGlbEdit3.BackColor = System.Drawing.SystemColors.Control
		Me.CommandGlbEdit3.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandGlbEdit3.Enabled = False
		Me.CommandGlbEdit3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandGlbEdit3.Location = New System.Drawing.Point(320, 265)
		Me.CommandGlbEdit3.Name = "CommandGlbEdit3"
		Me.CommandGlbEdit3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandGlbEdit3.Size = New System.Drawing.Size(80, 20)
		Me.CommandGlbEdit3.TabIndex = 41
		Me.CommandGlbEdit3.Text = "Edit Names..."
		Me.CommandGlbEdit3.UseVisualStyleBackColor = False
		'
		'CommandGlbEdit2
		'
		Me.CommandGlbEdit2.BackColor = System.Drawing.SystemColors.Control
		Me.CommandGlbEdit2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandGlbEdit2.Enabled = False
		Me.CommandGlbEdit2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandGlbEdit2.Location = New System.Drawing.Point(320, 214)
		Me.CommandGlbEdit2.Name = "CommandGlbEdit2"
		Me.CommandGlbEdit2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandGlbEdit2.Size = New System.Drawing.Size(80, 20)
		Me.CommandGlbEdit2.TabIndex = 40
		Me.CommandGlbEdit2.Text = "Advanced..."
		Me.CommandGlbEdit2.UseVisualStyleBackColor = False
		'
		'CommandGlbEdit1
		'
		Me.CommandGlbEdit1.BackColor = System.Drawing.SystemColors.Control
		Me.CommandGlbEdit1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandGlbEdit1.Enabled = False
		Me.CommandGlbEdit1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandGlbEdit1.Location = New System.Drawing.Point(320, 163)
		Me.CommandGlbEdit1.Name = "CommandGlbEdit1"
		Me.CommandGlbEdit1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandGlbEdit1.Size = New System.Drawing.Size(80, 20)
		Me.CommandGlbEdit1.TabIndex = 39
		Me.CommandGlbEdit1.Text = "Edit Names..."
		Me.CommandGlbEdit1.UseVisualStyleBackColor = False
		'
		'CommandGlbEdit0
		'
		Me.CommandGlbEdit0.BackColor = System.Drawing.SystemColors.Control
		Me.CommandGlbEdit0.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandGlbEdit0.Enabled = False
		Me.CommandGlbEdit0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandGlbEdit0.Location = New System.Drawing.Point(320, 111)
		Me.CommandGlbEdit0.Name = "CommandGlbEdit0"
		Me.CommandGlbEdit0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandGlbEdit0.Size = New System.Drawing.Size(80, 20)
		Me.CommandGlbEdit0.TabIndex = 38
		Me.CommandGlbEdit0.Text = "Advanced..."
		Me.CommandGlbEdit0.UseVisualStyleBackColor = False
		'
		'lbl2_0
		'
		Me.lbl2_0.BackColor = System.Drawing.SystemColors.Control
		Me.lbl2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl2_0.Location = New System.Drawing.Point(173, 40)
		Me.lbl2_0.Name = "lbl2_0"
		Me.lbl2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl2_0.Size = New System.Drawing.Size(317, 20)
		Me.lbl2_0.TabIndex = 84
		Me.lbl2_0.Text = "The number of MODULE global structure variables:"
		'
		'lblStep_2
		'
		Me.lblStep_2.BackColor = System.Drawing.Color.Transparent
		Me.lblStep_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStep_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblStep_2.Location = New System.Drawing.Point(173, 14)
		Me.lblStep_2.Name = "lblStep_2"
		Me.lblStep_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStep_2.Size = New System.Drawing.Size(317, 19)
		Me.lblStep_2.TabIndex = 78
		Me.lblStep_2.Tag = "2003"
		Me.lblStep_2.Text = "Declare MODULE variables and equations."
		'
		'lbl2_3
		'
		Me.lbl2_3.BackColor = System.Drawing.SystemColors.Control
		Me.lbl2_3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl2_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl2_3.Location = New System.Drawing.Point(173, 248)
		Me.lbl2_3.Name = "lbl2_3"
		Me.lbl2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl2_3.Size = New System.Drawing.Size(293, 20)
		Me.lbl2_3.TabIndex = 29
		Me.lbl2_3.Text = "The number of MODULE distributed equations:"
		'
		'lbl2_2
		'
		Me.lbl2_2.BackColor = System.Drawing.SystemColors.Control
		Me.lbl2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl2_2.Location = New System.Drawing.Point(173, 197)
		Me.lbl2_2.Name = "lbl2_2"
		Me.lbl2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl2_2.Size = New System.Drawing.Size(293, 20)
		Me.lbl2_2.TabIndex = 28
		Me.lbl2_2.Text = "The number of MODULE distributed variables:"
		'
		'lbl2_1
		'
		Me.lbl2_1.BackColor = System.Drawing.SystemColors.Control
		Me.lbl2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl2_1.Location = New System.Drawing.Point(173, 145)
		Me.lbl2_1.Name = "lbl2_1"
		Me.lbl2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl2_1.Size = New System.Drawing.Size(293, 20)
		Me.lbl2_1.TabIndex = 27
		Me.lbl2_1.Text = "The number of MODULE non-distributed equations:"
		'
		'lblGlobal_0
		'
		Me.lblGlobal_0.BackColor = System.Drawing.SystemColors.Control
		Me.lblGlobal_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblGlobal_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblGlobal_0.Location = New System.Drawing.Point(173, 93)
		Me.lblGlobal_0.Name = "lblGlobal_0"
		Me.lblGlobal_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblGlobal_0.Size = New System.Drawing.Size(293, 20)
		Me.lblGlobal_0.TabIndex = 26
		Me.lblGlobal_0.Text = "The number of MODULE non-distributed variables:"
		'
		'imgStep_6
		'
		Me.imgStep_6.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgStep_6.Image = CType(resources.GetObject("imgStep_6.Image"), System.Drawing.Image)
		Me.imgStep_6.Location = New System.Drawing.Point(14, 33)
		Me.imgStep_6.Name = "imgStep_6"
		Me.imgStep_6.Size = New System.Drawing.Size(125, 174)
		Me.imgStep_6.TabIndex = 88
		Me.imgStep_6.TabStop = False
		'
		'fraStep_0
		'
		Me.fraStep_0.BackColor = System.Drawing.SystemColors.Control
		Me.fraStep_0.Controls.Add(chkShowIntro)
		Me.fraStep_0.Controls.Add(lbl1)
		Me.fraStep_0.Controls.Add(lblStep_0)
		Me.fraStep_0.Controls.Add(imgStep_0)
		Me.fraStep_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraStep_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraStep_0.Location = New System.Drawing.Point(0, 0)
		Me.fraStep_0.Name = "fraStep_0"
		Me.fraStep_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraStep_0.Size = New System.Drawing.Size(494, 295)
		Me.fraStep_0.TabIndex = 7
		Me.fraStep_0.Tag = "1000"
		Me.fraStep_0.Text = "KML Kinetic Module Wizard"
		'
		'chkShowIntro
		'
		Me.chkShowIntro.BackColor = System.Drawing.SystemColors.Control
		Me.chkShowIntro.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkShowIntro.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkShowIntro.Location = New System.Drawing.Point(174, 200)
		Me.chkShowIntro.Name = "chkShowIntro"
		Me.chkShowIntro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkShowIntro.Size = New System.Drawing.Size(254, 21)
		Me.chkShowIntro.TabIndex = 14
		Me.chkShowIntro.Tag = "1002"
		Me.chkShowIntro.Text = "chkShowIntro"
		Me.chkShowIntro.UseVisualStyleBackColor = False
		'
		'lbl1
		'
		Me.lbl1.BackColor = System.Drawing.SystemColors.Control
		Me.lbl1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl1.Location = New System.Drawing.Point(16, 16)
		Me.lbl1.Name = "lbl1"
		Me.lbl1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl1.Size = New System.Drawing.Size(400, 25)
		Me.lbl1.TabIndex = 16
		Me.lbl1.Text = "Welcome to ART Reactions Model Wizard!"
		'
		'lblStep_0
		'
		Me.lblStep_0.BackColor = System.Drawing.Color.Transparent
		Me.lblStep_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStep_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblStep_0.Location = New System.Drawing.Point(174, 54)
		Me.lblStep_0.Name = "lblStep_0"
		Me.lblStep_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStep_0.Size = New System.Drawing.Size(300, 98)
		Me.lblStep_0.TabIndex = 8
		Me.lblStep_0.Tag = "1001"
		Me.lblStep_0.Text = "The wizard gathers information about the kinetic module, and then generates the m" & _
			"odel templates for the user kinetics in the module."
		'
		'imgStep_0
		'
		Me.imgStep_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgStep_0.Image = CType(resources.GetObject("imgStep_0.Image"), System.Drawing.Image)
		Me.imgStep_0.Location = New System.Drawing.Point(14, 54)
		Me.imgStep_0.Name = "imgStep_0"
		Me.imgStep_0.Size = New System.Drawing.Size(125, 174)
		Me.imgStep_0.TabIndex = 17
		Me.imgStep_0.TabStop = False
		'
		'fraStep_1
		'
		Me.fraStep_1.BackColor = System.Drawing.SystemColors.Control
		Me.fraStep_1.Controls.Add(TxtParent)
		Me.fraStep_1.Controls.Add(rbtOptionYes)
		Me.fraStep_1.Controls.Add(rbtOptionNo)
		Me.fraStep_1.Controls.Add(TxtID)
		Me.fraStep_1.Controls.Add(lblParent)
		Me.fraStep_1.Controls.Add(lbl4)
		Me.fraStep_1.Controls.Add(lblStep_1)
		Me.fraStep_1.Controls.Add(imgStep_1)
		Me.fraStep_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraStep_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraStep_1.Location = New System.Drawing.Point(0, 0)
		Me.fraStep_1.Name = "fraStep_1"
		Me.fraStep_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraStep_1.Size = New System.Drawing.Size(494, 295)
		Me.fraStep_1.TabIndex = 9
		Me.fraStep_1.Tag = "2000"
		Me.fraStep_1.Text = "ModuleID"
		'
		'TxtParent
		'
		Me.TxtParent.AcceptsReturn = True
		Me.TxtParent.BackColor = System.Drawing.SystemColors.Window
		Me.TxtParent.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtParent.Enabled = False
		Me.TxtParent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtParent.Location = New System.Drawing.Point(174, 234)
		Me.TxtParent.MaxLength = 0
		Me.TxtParent.Name = "TxtParent"
		Me.TxtParent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtParent.Size = New System.Drawing.Size(137, 21)
		Me.TxtParent.TabIndex = 21
		Me.TxtParent.Text = "ART"
		Me.TxtParent.Visible = False
		'
		'rbtOptionYes
		'
		Me.rbtOptionYes.BackColor = System.Drawing.SystemColors.Control
		Me.rbtOptionYes.Cursor = System.Windows.Forms.Cursors.Default
		Me.rbtOptionYes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.rbtOptionYes.Location = New System.Drawing.Point(254, 150)
		Me.rbtOptionYes.Name = "rbtOptionYes"
		Me.rbtOptionYes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.rbtOptionYes.Size = New System.Drawing.Size(67, 17)
		Me.rbtOptionYes.TabIndex = 19
		Me.rbtOptionYes.TabStop = True
		Me.rbtOptionYes.Text = "Yes"
		Me.rbtOptionYes.UseVisualStyleBackColor = False
		Me.rbtOptionYes.Visible = False
		'
		'rbtOptionNo
		'
		Me.rbtOptionNo.BackColor = System.Drawing.SystemColors.Control
		Me.rbtOptionNo.Checked = True
		Me.rbtOptionNo.Cursor = System.Windows.Forms.Cursors.Default
		Me.rbtOptionNo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.rbtOptionNo.Location = New System.Drawing.Point(187, 150)
		Me.rbtOptionNo.Name = "rbtOptionNo"
		Me.rbtOptionNo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.rbtOptionNo.Size = New System.Drawing.Size(67, 17)
		Me.rbtOptionNo.TabIndex = 18
		Me.rbtOptionNo.TabStop = True
		Me.rbtOptionNo.Text = "No"
		Me.rbtOptionNo.UseVisualStyleBackColor = False
		Me.rbtOptionNo.Visible = False
		'
		'TxtID
		'
		Me.TxtID.AcceptsReturn = True
		Me.TxtID.BackColor = System.Drawing.SystemColors.Window
		Me.TxtID.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtID.Location = New System.Drawing.Point(174, 77)
		Me.TxtID.MaxLength = 0
		Me.TxtID.Name = "TxtID"
		Me.TxtID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtID.Size = New System.Drawing.Size(129, 21)
		Me.TxtID.TabIndex = 1
		Me.TxtID.Text = "NewModule"
		'
		'lblParent
		'
		Me.lblParent.BackColor = System.Drawing.SystemColors.Control
		Me.lblParent.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblParent.Enabled = False
		Me.lblParent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblParent.Location = New System.Drawing.Point(174, 194)
		Me.lblParent.Name = "lblParent"
		Me.lblParent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblParent.Size = New System.Drawing.Size(300, 25)
		Me.lblParent.TabIndex = 20
		Me.lblParent.Text = "Please enter the name of the reactions model from which you would like to inherit" & _
			" the reaction classes."
		Me.lblParent.Visible = False
		'
		'lbl4
		'
		Me.lbl4.BackColor = System.Drawing.SystemColors.Control
		Me.lbl4.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl4.Location = New System.Drawing.Point(174, 110)
		Me.lbl4.Name = "lbl4"
		Me.lbl4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl4.Size = New System.Drawing.Size(300, 25)
		Me.lbl4.TabIndex = 17
		Me.lbl4.Text = "Would you like to inherit reaction classes from other custom reactions model?"
		Me.lbl4.Visible = False
		'
		'lblStep_1
		'
		Me.lblStep_1.BackColor = System.Drawing.Color.Transparent
		Me.lblStep_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStep_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblStep_1.Location = New System.Drawing.Point(173, 14)
		Me.lblStep_1.Name = "lblStep_1"
		Me.lblStep_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStep_1.Size = New System.Drawing.Size(300, 59)
		Me.lblStep_1.TabIndex = 10
		Me.lblStep_1.Tag = "2001"
		'
		'imgStep_1
		'
		Me.imgStep_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgStep_1.Image = CType(resources.GetObject("imgStep_1.Image"), System.Drawing.Image)
		Me.imgStep_1.Location = New System.Drawing.Point(14, 33)
		Me.imgStep_1.Name = "imgStep_1"
		Me.imgStep_1.Size = New System.Drawing.Size(125, 174)
		Me.imgStep_1.TabIndex = 22
		Me.imgStep_1.TabStop = False
		'
		'fraStep_3
		'
		Me.fraStep_3.BackColor = System.Drawing.SystemColors.Control
		Me.fraStep_3.Controls.Add(grdName)
		Me.fraStep_3.Controls.Add(NUDNcl)
		Me.fraStep_3.Controls.Add(lblStep_3)
		Me.fraStep_3.Controls.Add(imgStep_2)
		Me.fraStep_3.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraStep_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraStep_3.Location = New System.Drawing.Point(0, 0)
		Me.fraStep_3.Name = "fraStep_3"
		Me.fraStep_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraStep_3.Size = New System.Drawing.Size(494, 295)
		Me.fraStep_3.TabIndex = 11
		Me.fraStep_3.Tag = "2002"
		Me.fraStep_3.Text = "Class1"
		'
		'grdName
		'
		Me.grdName.DisplayLayout.Override.AllowMultiCellOperations = CType(34, Infragistics.Win.UltraWinGrid.AllowMultiCellOperation)
		Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
		Me.grdName.DisplayLayout.Override.RowSelectorHeaderAppearance = Appearance1
		Me.grdName.DisplayLayout.Override.RowSelectorHeaderStyle = CType(4, Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle)
		Me.grdName.Location = New System.Drawing.Point(177, 113)
		Me.grdName.Name = "grdName"
		Me.grdName.Size = New System.Drawing.Size(233, 153)
		Me.grdName.TabIndex = 86
		'
		'NUDNcl
		'
		Me.NUDNcl.Location = New System.Drawing.Point(177, 56)
		Me.NUDNcl.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDNcl.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.NUDNcl.Name = "NUDNcl"
		Me.NUDNcl.Size = New System.Drawing.Size(57, 21)
		Me.NUDNcl.TabIndex = 85
		Me.NUDNcl.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'lblStep_3
		'
		Me.lblStep_3.BackColor = System.Drawing.Color.Transparent
		Me.lblStep_3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStep_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lblStep_3.Location = New System.Drawing.Point(174, 14)
		Me.lblStep_3.Name = "lblStep_3"
		Me.lblStep_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStep_3.Size = New System.Drawing.Size(300, 27)
		Me.lblStep_3.TabIndex = 79
		Me.lblStep_3.Tag = "2005"
		Me.lblStep_3.Text = "How many new reaction classes would you like to add to your reactions model?"
		'
		'imgStep_2
		'
		Me.imgStep_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgStep_2.Image = CType(resources.GetObject("imgStep_2.Image"), System.Drawing.Image)
		Me.imgStep_2.Location = New System.Drawing.Point(14, 33)
		Me.imgStep_2.Name = "imgStep_2"
		Me.imgStep_2.Size = New System.Drawing.Size(125, 174)
		Me.imgStep_2.TabIndex = 84
		Me.imgStep_2.TabStop = False
		'
		'fraStep_6
		'
		Me.fraStep_6.BackColor = System.Drawing.SystemColors.Control
		Me.fraStep_6.Controls.Add(CheckCompact)
		Me.fraStep_6.Controls.Add(TxtSummary)
		Me.fraStep_6.Controls.Add(chkSaveSettings)
		Me.fraStep_6.Controls.Add(lbl3)
		Me.fraStep_6.Controls.Add(lblStep_6)
		Me.fraStep_6.Controls.Add(imgStep_5)
		Me.fraStep_6.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraStep_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraStep_6.Location = New System.Drawing.Point(0, 0)
		Me.fraStep_6.Name = "fraStep_6"
		Me.fraStep_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraStep_6.Size = New System.Drawing.Size(494, 295)
		Me.fraStep_6.TabIndex = 13
		Me.fraStep_6.Tag = "3000"
		Me.fraStep_6.Text = "Finished!"
		'
		'CheckCompact
		'
		Me.CheckCompact.BackColor = System.Drawing.SystemColors.Control
		Me.CheckCompact.Checked = True
		Me.CheckCompact.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckCompact.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckCompact.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckCompact.Location = New System.Drawing.Point(168, 64)
		Me.CheckCompact.Name = "CheckCompact"
		Me.CheckCompact.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckCompact.Size = New System.Drawing.Size(17, 17)
		Me.CheckCompact.TabIndex = 96
		Me.CheckCompact.Text = "Check"
		Me.CheckCompact.UseVisualStyleBackColor = False
		'
		'TxtSummary
		'
		Me.TxtSummary.AcceptsReturn = True
		Me.TxtSummary.BackColor = System.Drawing.SystemColors.Window
		Me.TxtSummary.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.TxtSummary.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtSummary.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtSummary.Location = New System.Drawing.Point(168, 104)
		Me.TxtSummary.MaxLength = 0
		Me.TxtSummary.Multiline = True
		Me.TxtSummary.Name = "TxtSummary"
		Me.TxtSummary.ReadOnly = True
		Me.TxtSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtSummary.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.TxtSummary.Size = New System.Drawing.Size(301, 171)
		Me.TxtSummary.TabIndex = 81
		Me.TxtSummary.Text = "Text1"
		Me.TxtSummary.WordWrap = False
		'
		'chkSaveSettings
		'
		Me.chkSaveSettings.BackColor = System.Drawing.SystemColors.Control
		Me.chkSaveSettings.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSaveSettings.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSaveSettings.Location = New System.Drawing.Point(174, 267)
		Me.chkSaveSettings.Name = "chkSaveSettings"
		Me.chkSaveSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSaveSettings.Size = New System.Drawing.Size(237, 37)
		Me.chkSaveSettings.TabIndex = 15
		Me.chkSaveSettings.Tag = "3003"
		Me.chkSaveSettings.Text = "chkSaveSettings"
		Me.chkSaveSettings.UseVisualStyleBackColor = False
		Me.chkSaveSettings.Visible = False
		'
		'lbl3
		'
		Me.lbl3.BackColor = System.Drawing.SystemColors.Control
		Me.lbl3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl3.Location = New System.Drawing.Point(192, 58)
		Me.lbl3.Name = "lbl3"
		Me.lbl3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl3.Size = New System.Drawing.Size(289, 29)
		Me.lbl3.TabIndex = 97
		Me.lbl3.Text = "Do not generate templates for the global structures or submodels where no variabl" & _
			"es or equations are declared."
		'
		'lblStep_6
		'
		Me.lblStep_6.BackColor = System.Drawing.SystemColors.Control
		Me.lblStep_6.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStep_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStep_6.Location = New System.Drawing.Point(168, 8)
		Me.lblStep_6.Name = "lblStep_6"
		Me.lblStep_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStep_6.Size = New System.Drawing.Size(300, 47)
		Me.lblStep_6.TabIndex = 76
		Me.lblStep_6.Tag = "3001"
		'
		'imgStep_5
		'
		Me.imgStep_5.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgStep_5.Image = CType(resources.GetObject("imgStep_5.Image"), System.Drawing.Image)
		Me.imgStep_5.Location = New System.Drawing.Point(14, 33)
		Me.imgStep_5.Name = "imgStep_5"
		Me.imgStep_5.Size = New System.Drawing.Size(125, 174)
		Me.imgStep_5.TabIndex = 98
		Me.imgStep_5.TabStop = False
		'
		'fraStep_4
		'
		Me.fraStep_4.BackColor = System.Drawing.SystemColors.Control
		Me.fraStep_4.Controls.Add(NUDCls3)
		Me.fraStep_4.Controls.Add(NUDCls2)
		Me.fraStep_4.Controls.Add(NUDCls1)
		Me.fraStep_4.Controls.Add(NUDCls0)
		Me.fraStep_4.Controls.Add(NUDCls4)
		Me.fraStep_4.Controls.Add(CommandClsEdit4)
		Me.fraStep_4.Controls.Add(CommandClsEdit3)
		Me.fraStep_4.Controls.Add(CommandClsEdit2)
		Me.fraStep_4.Controls.Add(CommandClsEdit1)
		Me.fraStep_4.Controls.Add(CommandClsEdit0)
		Me.fraStep_4.Controls.Add(CboClass_0)
		Me.fraStep_4.Controls.Add(lblCls_4)
		Me.fraStep_4.Controls.Add(lblStep_4)
		Me.fraStep_4.Controls.Add(lblCls_3)
		Me.fraStep_4.Controls.Add(lblCls_2)
		Me.fraStep_4.Controls.Add(lblCls_1)
		Me.fraStep_4.Controls.Add(lblCls_0)
		Me.fraStep_4.Controls.Add(imgStep_3)
		Me.fraStep_4.Cursor = System.Windows.Forms.Cursors.Default
		Me.fraStep_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraStep_4.Location = New System.Drawing.Point(0, 0)
		Me.fraStep_4.Name = "fraStep_4"
		Me.fraStep_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraStep_4.Size = New System.Drawing.Size(494, 295)
		Me.fraStep_4.TabIndex = 12
		Me.fraStep_4.Tag = "2004"
		Me.fraStep_4.Text = "Class2"
		'
		'NUDCls3
		'
		NUDCls3.Location = New System.Drawing.Point(187, 269)
		Me.NUDCls3.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDCls3.Name = "NUDCls3"
		Me.NUDCls3.Size = New System.Drawing.Size(56, 21)
		Me.NUDCls3.TabIndex = 97
		'
		'NUDCls2
		'
		NUDCls2.Location = New System.Drawing.Point(187, 224)
		Me.NUDCls2.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDCls2.Name = "NUDCls2"
		Me.NUDCls2.Size = New System.Drawing.Size(56, 21)
		Me.NUDCls2.TabIndex = 96
		'
		'NUDCls1
		'
		NUDCls1.Location = New System.Drawing.Point(187, 179)
		Me.NUDCls1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDCls1.Name = "NUDCls1"
		Me.NUDCls1.Size = New System.Drawing.Size(56, 21)
		Me.NUDCls1.TabIndex = 95
		'
		'NUDCls0
		'
		NUDCls0.Location = New System.Drawing.Point(187, 133)
		Me.NUDCls0.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDCls0.Name = "NUDCls0"
		Me.NUDCls0.Size = New System.Drawing.Size(56, 21)
		Me.NUDCls0.TabIndex = 94
		'
		'NUDCls4
		'
		NUDCls4.Location = New System.Drawing.Point(187, 88)
		Me.NUDCls4.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.NUDCls4.Name = "NUDCls4"
		Me.NUDCls4.Size = New System.Drawing.Size(56, 21)
		Me.NUDCls4.TabIndex = 93
		'
		'CommandClsEdit4
		'
		Me.CommandClsEdit4.BackColor = System.Drawing.SystemColors.Control
		Me.CommandClsEdit4.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandClsEdit4.Enabled = False
		Me.CommandClsEdit4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandClsEdit4.Location = New System.Drawing.Point(320, 88)
		Me.CommandClsEdit4.Name = "CommandClsEdit4"
		Me.CommandClsEdit4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandClsEdit4.Size = New System.Drawing.Size(80, 23)
		Me.CommandClsEdit4.TabIndex = 89
		Me.CommandClsEdit4.Text = "Advanced..."
		Me.CommandClsEdit4.UseVisualStyleBackColor = False
		'
		'CommandClsEdit3
		'
		Me.CommandClsEdit3.BackColor = System.Drawing.SystemColors.Control
		Me.CommandClsEdit3.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandClsEdit3.Enabled = False
		Me.CommandClsEdit3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandClsEdit3.Location = New System.Drawing.Point(320, 269)
		Me.CommandClsEdit3.Name = "CommandClsEdit3"
		Me.CommandClsEdit3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandClsEdit3.Size = New System.Drawing.Size(80, 23)
		Me.CommandClsEdit3.TabIndex = 57
		Me.CommandClsEdit3.Text = "Edit Name..."
		Me.CommandClsEdit3.UseVisualStyleBackColor = False
		'
		'CommandClsEdit2
		'
		Me.CommandClsEdit2.BackColor = System.Drawing.SystemColors.Control
		Me.CommandClsEdit2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandClsEdit2.Enabled = False
		Me.CommandClsEdit2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandClsEdit2.Location = New System.Drawing.Point(320, 224)
		Me.CommandClsEdit2.Name = "CommandClsEdit2"
		Me.CommandClsEdit2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandClsEdit2.Size = New System.Drawing.Size(80, 23)
		Me.CommandClsEdit2.TabIndex = 53
		Me.CommandClsEdit2.Text = "Advanced..."
		Me.CommandClsEdit2.UseVisualStyleBackColor = False
		'
		'CommandClsEdit1
		'
		Me.CommandClsEdit1.BackColor = System.Drawing.SystemColors.Control
		Me.CommandClsEdit1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandClsEdit1.Enabled = False
		Me.CommandClsEdit1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandClsEdit1.Location = New System.Drawing.Point(320, 179)
		Me.CommandClsEdit1.Name = "CommandClsEdit1"
		Me.CommandClsEdit1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandClsEdit1.Size = New System.Drawing.Size(80, 23)
		Me.CommandClsEdit1.TabIndex = 49
		Me.CommandClsEdit1.Text = "Edit Name..."
		Me.CommandClsEdit1.UseVisualStyleBackColor = False
		'
		'CommandClsEdit0
		'
		Me.CommandClsEdit0.BackColor = System.Drawing.SystemColors.Control
		Me.CommandClsEdit0.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandClsEdit0.Enabled = False
		Me.CommandClsEdit0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandClsEdit0.Location = New System.Drawing.Point(320, 133)
		Me.CommandClsEdit0.Name = "CommandClsEdit0"
		Me.CommandClsEdit0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandClsEdit0.Size = New System.Drawing.Size(80, 23)
		Me.CommandClsEdit0.TabIndex = 45
		Me.CommandClsEdit0.Text = "Advanced..."
		Me.CommandClsEdit0.UseVisualStyleBackColor = False
		'
		'CboClass_0
		'
		Me.CboClass_0.BackColor = System.Drawing.SystemColors.Window
		Me.CboClass_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.CboClass_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CboClass_0.Location = New System.Drawing.Point(187, 37)
		Me.CboClass_0.Name = "CboClass_0"
		Me.CboClass_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CboClass_0.Size = New System.Drawing.Size(145, 21)
		Me.CboClass_0.TabIndex = 25
		'
		'lblCls_4
		'
		Me.lblCls_4.BackColor = System.Drawing.SystemColors.Control
		Me.lblCls_4.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCls_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCls_4.Location = New System.Drawing.Point(176, 72)
		Me.lblCls_4.Name = "lblCls_4"
		Me.lblCls_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCls_4.Size = New System.Drawing.Size(293, 20)
		Me.lblCls_4.TabIndex = 88
		Me.lblCls_4.Text = "The number of CLASS global structure variables "
		'
		'lblStep_4
		'
		Me.lblStep_4.BackColor = System.Drawing.SystemColors.Control
		Me.lblStep_4.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblStep_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblStep_4.Location = New System.Drawing.Point(173, 6)
		Me.lblStep_4.Name = "lblStep_4"
		Me.lblStep_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblStep_4.Size = New System.Drawing.Size(320, 27)
		Me.lblStep_4.TabIndex = 80
		Me.lblStep_4.Tag = "2007"
		Me.lblStep_4.Text = "Select the class to delcare its CLASS global structure,variables, and equations."
		'
		'lblCls_3
		'
		Me.lblCls_3.BackColor = System.Drawing.SystemColors.Control
		Me.lblCls_3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCls_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCls_3.Location = New System.Drawing.Point(173, 249)
		Me.lblCls_3.Name = "lblCls_3"
		Me.lblCls_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCls_3.Size = New System.Drawing.Size(293, 20)
		Me.lblCls_3.TabIndex = 54
		Me.lblCls_3.Text = "The number of CLASS distributed equations "
		'
		'lblCls_2
		'
		Me.lblCls_2.BackColor = System.Drawing.SystemColors.Control
		Me.lblCls_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCls_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCls_2.Location = New System.Drawing.Point(173, 204)
		Me.lblCls_2.Name = "lblCls_2"
		Me.lblCls_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCls_2.Size = New System.Drawing.Size(293, 20)
		Me.lblCls_2.TabIndex = 50
		Me.lblCls_2.Text = "The number of CLASS distributed variables "
		'
		'lblCls_1
		'
		Me.lblCls_1.BackColor = System.Drawing.SystemColors.Control
		Me.lblCls_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCls_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCls_1.Location = New System.Drawing.Point(173, 159)
		Me.lblCls_1.Name = "lblCls_1"
		Me.lblCls_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCls_1.Size = New System.Drawing.Size(293, 20)
		Me.lblCls_1.TabIndex = 46
		Me.lblCls_1.Text = "The number of CLASS non-distributed equations "
		'
		'lblCls_0
		'
		Me.lblCls_0.BackColor = System.Drawing.SystemColors.Control
		Me.lblCls_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCls_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCls_0.Location = New System.Drawing.Point(173, 113)
		Me.lblCls_0.Name = "lblCls_0"
		Me.lblCls_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCls_0.Size = New System.Drawing.Size(293, 20)
		Me.lblCls_0.TabIndex = 42
		Me.lblCls_0.Text = "The number of CLASS non-distributed variables "
		'
		'imgStep_3
		'
		Me.imgStep_3.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgStep_3.Image = CType(resources.GetObject("imgStep_3.Image"), System.Drawing.Image)
		Me.imgStep_3.Location = New System.Drawing.Point(14, 33)
		Me.imgStep_3.Name = "imgStep_3"
		Me.imgStep_3.Size = New System.Drawing.Size(125, 174)
		Me.imgStep_3.TabIndex = 92
		Me.imgStep_3.TabStop = False
		'
		'picNav
		'
		Me.picNav.BackColor = System.Drawing.SystemColors.Control
		Me.picNav.Controls.Add(pnlSplit)
		Me.picNav.Controls.Add(btnFinish)
		Me.picNav.Controls.Add(btnNext)
		Me.picNav.Controls.Add(btnBack)
		Me.picNav.Controls.Add(btnCancel)
		Me.picNav.Controls.Add(btnHelp)
		Me.picNav.Cursor = System.Windows.Forms.Cursors.Default
		Me.picNav.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.picNav.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picNav.Location = New System.Drawing.Point(0, 292)
		Me.picNav.Name = "picNav"
		Me.picNav.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picNav.Size = New System.Drawing.Size(493, 38)
		Me.picNav.TabIndex = 0
		Me.picNav.TabStop = True
        '
        'pnlSplit
        '
        Me.pnlSplit.BackColor = System.Drawing.Color.DarkGray
        Me.pnlSplit.Location = New System.Drawing.Point(8, 3)
        Me.pnlSplit.Name = "pnlSplit"
        Me.pnlSplit.Size = New System.Drawing.Size(458, 1)
        Me.pnlSplit.TabIndex = 87
        '
        'btnFinish
        '
        Me.btnFinish.BackColor = System.Drawing.SystemColors.Control
        Me.btnFinish.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnFinish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFinish.Location = New System.Drawing.Point(394, 8)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnFinish.Size = New System.Drawing.Size(73, 21)
        Me.btnFinish.TabIndex = 6
        Me.btnFinish.Tag = "104"
        Me.btnFinish.Text = "&Finish"
        Me.btnFinish.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.SystemColors.Control
        Me.btnNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNext.Location = New System.Drawing.Point(303, 8)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNext.Size = New System.Drawing.Size(73, 21)
        Me.btnNext.TabIndex = 5
        Me.btnNext.Tag = "103"
        Me.btnNext.Text = "&Next >"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.SystemColors.Control
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBack.Location = New System.Drawing.Point(229, 8)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnBack.Size = New System.Drawing.Size(73, 21)
        Me.btnBack.TabIndex = 4
        Me.btnBack.Tag = "102"
        Me.btnBack.Text = "< &Back"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(150, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(73, 21)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Tag = "101"
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Location = New System.Drawing.Point(8, 8)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(73, 21)
        Me.btnHelp.TabIndex = 2
        Me.btnHelp.Tag = "100"
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'frmWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(493, 330)
        Me.ControlBox = False
        Me.Controls.Add(fraStep_4)
        Me.Controls.Add(fraStep_0)
        Me.Controls.Add(fraStep_5)
        Me.Controls.Add(fraStep_2)
        Me.Controls.Add(fraStep_6)
        Me.Controls.Add(picNav)
        Me.Controls.Add(fraStep_1)
        Me.Controls.Add(fraStep_3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(131, 121)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWizard"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "10"
        Me.Text = FRM_TITLE
        Me.fraStep_5.ResumeLayout(False)
        CType(Me.NUDRxn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDRxn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDRxn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDRxn0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDRxn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStep_4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraStep_2.ResumeLayout(False)
        CType(Me.NUDGlb3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDGlb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDGlb1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDGlb0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDGlb4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStep_6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraStep_0.ResumeLayout(False)
        CType(Me.imgStep_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraStep_1.ResumeLayout(False)
        Me.fraStep_1.PerformLayout()
        CType(Me.imgStep_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraStep_3.ResumeLayout(False)
        CType(Me.grdName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDNcl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStep_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraStep_6.ResumeLayout(False)
        Me.fraStep_6.PerformLayout()
        CType(Me.imgStep_5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraStep_4.ResumeLayout(False)
        CType(Me.NUDCls3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDCls2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDCls1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDCls0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDCls4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStep_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picNav.ResumeLayout(False)
        Me.ResumeLayout(False)

	End Sub
#End Region
End Class
