<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCompile
	Inherits System.Windows.Forms.Form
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public CommonDialogHelpOpen As System.Windows.Forms.OpenFileDialog
	Public CommonDialogHelpSave As System.Windows.Forms.SaveFileDialog
	Public CommonDialogHelpFont As System.Windows.Forms.FontDialog
	Public CommonDialogHelpColor As System.Windows.Forms.ColorDialog
	Public CommonDialogHelpPrint As System.Windows.Forms.PrintDialog
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents CmdCancel As System.Windows.Forms.Button
	Public WithEvents CmdCompile As System.Windows.Forms.Button
	Public WithEvents TxtID As System.Windows.Forms.TextBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmCompile))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.CommonDialogHelpOpen = New System.Windows.Forms.OpenFileDialog
		Me.CommonDialogHelpSave = New System.Windows.Forms.SaveFileDialog
		Me.CommonDialogHelpFont = New System.Windows.Forms.FontDialog
		Me.CommonDialogHelpColor = New System.Windows.Forms.ColorDialog
		Me.CommonDialogHelpPrint = New System.Windows.Forms.PrintDialog
		Me.Command1 = New System.Windows.Forms.Button
		Me.CmdCancel = New System.Windows.Forms.Button
		Me.CmdCompile = New System.Windows.Forms.Button
		Me.TxtID = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.Text = "Compile ART Reactions Model "
		Me.ClientSize = New System.Drawing.Size(303, 167)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "FrmCompile"
		Me.Command1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Command1.Text = "&Help"
		Me.Command1.CausesValidation = False
		Me.Command1.Size = New System.Drawing.Size(73, 25)
		Me.Command1.Location = New System.Drawing.Point(208, 120)
		Me.Command1.TabIndex = 4
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Enabled = True
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.TabStop = True
		Me.Command1.Name = "Command1"
		Me.CmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CancelButton = CmdCancel
		Me.CmdCancel.Text = "&Cancel"
		Me.CmdCancel.CausesValidation = False
		Me.CmdCancel.Size = New System.Drawing.Size(73, 25)
		Me.CmdCancel.Location = New System.Drawing.Point(112, 120)
		Me.CmdCancel.TabIndex = 3
		Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.CmdCancel.Enabled = True
		Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdCancel.TabStop = True
		Me.CmdCancel.Name = "CmdCancel"
		Me.CmdCompile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CmdCompile.Text = "Com&pile"
		Me.CmdCompile.Size = New System.Drawing.Size(73, 25)
		Me.CmdCompile.Location = New System.Drawing.Point(16, 120)
		Me.CmdCompile.TabIndex = 2
		Me.CmdCompile.BackColor = System.Drawing.SystemColors.Control
		Me.CmdCompile.CausesValidation = True
		Me.CmdCompile.Enabled = True
		Me.CmdCompile.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdCompile.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdCompile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdCompile.TabStop = True
		Me.CmdCompile.Name = "CmdCompile"
		Me.TxtID.AutoSize = False
		Me.TxtID.Size = New System.Drawing.Size(137, 25)
		Me.TxtID.Location = New System.Drawing.Point(16, 64)
		Me.TxtID.TabIndex = 1
		Me.TxtID.AcceptsReturn = True
		Me.TxtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TxtID.BackColor = System.Drawing.SystemColors.Window
		Me.TxtID.CausesValidation = True
		Me.TxtID.Enabled = True
		Me.TxtID.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtID.HideSelection = True
		Me.TxtID.ReadOnly = False
		Me.TxtID.Maxlength = 0
		Me.TxtID.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtID.MultiLine = False
		Me.TxtID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtID.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TxtID.TabStop = True
		Me.TxtID.Visible = True
		Me.TxtID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TxtID.Name = "TxtID"
		Me.Label1.Text = "Please enter the ID for the Reactions Model you would like to compile."
		Me.Label1.Size = New System.Drawing.Size(273, 33)
		Me.Label1.Location = New System.Drawing.Point(16, 16)
		Me.Label1.TabIndex = 0
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Enabled = True
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.UseMnemonic = True
		Me.Label1.Visible = True
		Me.Label1.AutoSize = False
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label1.Name = "Label1"
		Me.Controls.Add(Command1)
		Me.Controls.Add(CmdCancel)
		Me.Controls.Add(CmdCompile)
		Me.Controls.Add(TxtID)
		Me.Controls.Add(Label1)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
