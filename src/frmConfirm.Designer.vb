<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfirm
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
	Public WithEvents lblModule As System.Windows.Forms.Label
	Public WithEvents TxtList As System.Windows.Forms.TextBox
	Public WithEvents CmdOK As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblModule = New System.Windows.Forms.Label
		Me.TxtList = New System.Windows.Forms.TextBox
		Me.CmdOK = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'lblModule
		'
		Me.lblModule.Location = New System.Drawing.Point(12, 9)
		Me.lblModule.Name = "lblModule"
		Me.lblModule.Size = New System.Drawing.Size(400, 20)
		Me.lblModule.TabIndex = 0
		'
		'TxtList
		'
		Me.TxtList.Location = New System.Drawing.Point(12, 32)
		Me.TxtList.Multiline = True
		Me.TxtList.Name = "TxtList"
		Me.TxtList.ReadOnly = True
		Me.TxtList.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.TxtList.Size = New System.Drawing.Size(400, 240)
		Me.TxtList.TabIndex = 2
		Me.TxtList.WordWrap = False
		'
		'CmdOK
		'
		Me.CmdOK.Location = New System.Drawing.Point(337, 282)
		Me.CmdOK.Name = "CmdOK"
		Me.CmdOK.Size = New System.Drawing.Size(75, 23)
		Me.CmdOK.TabIndex = 1
		Me.CmdOK.Text = "OK"
		'
		'frmConfirm
		'
		Me.AcceptButton = Me.CmdOK
		Me.ClientSize = New System.Drawing.Size(424, 317)
		Me.Controls.Add(Me.lblModule)
		Me.Controls.Add(Me.TxtList)
		Me.Controls.Add(Me.CmdOK)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmConfirm"
		Me.Text = "ART Reactions Model Wizard - Templates"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
