Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateRxnStruct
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
    Public WithEvents txtname As System.Windows.Forms.TextBox
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lblName As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCreateRxnStruct))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtname = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmCreateRxnStruct
        '
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Reaction Global Structure"
        Me.ClientSize = New System.Drawing.Size(221, 123)
        Me.Location = New System.Drawing.Point(184, 250)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmCreateRxnStruct"
        '
        'txtname
        '
        Me.txtname.AutoSize = False
        Me.txtname.Size = New System.Drawing.Size(105, 21)
        Me.txtname.Location = New System.Drawing.Point(50, 16)
        Me.txtname.TabIndex = 1
        Me.txtname.AcceptsReturn = True
        Me.txtname.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtname.BackColor = System.Drawing.SystemColors.Window
        Me.txtname.CausesValidation = True
        Me.txtname.Enabled = True
        Me.txtname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtname.HideSelection = True
        Me.txtname.ReadOnly = False
        Me.txtname.MaxLength = 0
        Me.txtname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtname.MultiLine = False
        Me.txtname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtname.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtname.TabStop = True
        Me.txtname.Visible = True
        Me.txtname.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtname.Name = "txtname"
        '
        'cmdCancel
        '
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.Location = New System.Drawing.Point(112, 80)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.CausesValidation = True
        Me.cmdCancel.Enabled = True
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.TabStop = True
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdOK
        '
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdOK.Text = "OK"
        Me.cmdOK.Size = New System.Drawing.Size(81, 25)
        Me.cmdOK.Location = New System.Drawing.Point(8, 80)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.CausesValidation = True
        Me.cmdOK.Enabled = True
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.TabStop = True
        Me.cmdOK.Name = "cmdOK"
        '
        'lblName
        '
        Me.lblName.Text = "Name:"
        Me.lblName.Size = New System.Drawing.Size(40, 17)
        Me.lblName.Location = New System.Drawing.Point(8, 20)
        Me.lblName.TabIndex = 0
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblName.BackColor = System.Drawing.SystemColors.Control
        Me.lblName.Enabled = True
        Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName.UseMnemonic = True
        Me.lblName.Visible = True
        Me.lblName.AutoSize = False
        Me.lblName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblName.Name = "lblName"
        '
        'frmCreateRxnStruct
        '
        Me.Controls.Add(txtname)
        Me.Controls.Add(cmdCancel)
        Me.Controls.Add(cmdOK)
        Me.Controls.Add(lblName)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
