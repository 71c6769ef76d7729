<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditStruct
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
	Public WithEvents CommandHelp As System.Windows.Forms.Button
	Public WithEvents CommandCancel As System.Windows.Forms.Button
	Public WithEvents CommandOK As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEditStruct))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CommonDialogHelpOpen = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialogHelpSave = New System.Windows.Forms.SaveFileDialog()
        Me.CommonDialogHelpFont = New System.Windows.Forms.FontDialog()
        Me.CommonDialogHelpColor = New System.Windows.Forms.ColorDialog()
        Me.CommonDialogHelpPrint = New System.Windows.Forms.PrintDialog()
        Me.CommandHelp = New System.Windows.Forms.Button()
        Me.CommandCancel = New System.Windows.Forms.Button()
        Me.CommandOK = New System.Windows.Forms.Button()
        Me.grdLib = New Infragistics.Win.UltraWinGrid.UltraGrid()
        CType(Me.grdLib, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CommandHelp
        '
        Me.CommandHelp.BackColor = System.Drawing.SystemColors.Control
        Me.CommandHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandHelp.Location = New System.Drawing.Point(248, 192)
        Me.CommandHelp.Name = "CommandHelp"
        Me.CommandHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandHelp.Size = New System.Drawing.Size(67, 25)
        Me.CommandHelp.TabIndex = 5
        Me.CommandHelp.Text = "&Help"
        Me.CommandHelp.UseVisualStyleBackColor = False
        '
        'CommandCancel
        '
        Me.CommandCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CommandCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandCancel.Location = New System.Drawing.Point(136, 192)
        Me.CommandCancel.Name = "CommandCancel"
        Me.CommandCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandCancel.Size = New System.Drawing.Size(67, 25)
        Me.CommandCancel.TabIndex = 4
        Me.CommandCancel.Text = "&Cancel"
        Me.CommandCancel.UseVisualStyleBackColor = False
        '
        'CommandOK
        '
        Me.CommandOK.BackColor = System.Drawing.SystemColors.Control
        Me.CommandOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandOK.Location = New System.Drawing.Point(40, 192)
        Me.CommandOK.Name = "CommandOK"
        Me.CommandOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandOK.Size = New System.Drawing.Size(67, 25)
        Me.CommandOK.TabIndex = 3
        Me.CommandOK.Text = "&OK"
        Me.CommandOK.UseVisualStyleBackColor = False
        '
        'grdLib
        '
        Me.grdLib.DisplayLayout.Override.AllowMultiCellOperations = CType((Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.Copy Or Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.Paste), Infragistics.Win.UltraWinGrid.AllowMultiCellOperation)
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Me.grdLib.DisplayLayout.Override.RowSelectorHeaderAppearance = Appearance1
        Me.grdLib.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.grdLib.Location = New System.Drawing.Point(24, 8)
        Me.grdLib.Name = "grdLib"
        Me.grdLib.Size = New System.Drawing.Size(305, 153)
        Me.grdLib.TabIndex = 88
        '
        'FrmEditStruct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(425, 230)
        Me.Controls.Add(Me.grdLib)
        Me.Controls.Add(Me.CommandHelp)
        Me.Controls.Add(Me.CommandCancel)
        Me.Controls.Add(Me.CommandOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "FrmEditStruct"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Form1"
        CType(Me.grdLib, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents grdLib As Infragistics.Win.UltraWinGrid.UltraGrid
#End Region 
End Class
