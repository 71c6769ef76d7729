Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmEditName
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
    Public WithEvents CommandHelp As System.Windows.Forms.Button
    Public WithEvents CommandCancel1 As System.Windows.Forms.Button
    Public WithEvents CommandOK1 As System.Windows.Forms.Button
    Public CommonDialogHelpOpen As System.Windows.Forms.OpenFileDialog
    Public CommonDialogHelpSave As System.Windows.Forms.SaveFileDialog
    Public CommonDialogHelpFont As System.Windows.Forms.FontDialog
    Public CommonDialogHelpColor As System.Windows.Forms.ColorDialog
    Public CommonDialogHelpPrint As System.Windows.Forms.PrintDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEditName))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CommonDialogHelpOpen = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialogHelpSave = New System.Windows.Forms.SaveFileDialog()
        Me.CommonDialogHelpFont = New System.Windows.Forms.FontDialog()
        Me.CommonDialogHelpColor = New System.Windows.Forms.ColorDialog()
        Me.CommonDialogHelpPrint = New System.Windows.Forms.PrintDialog()
        Me.CommandHelp = New System.Windows.Forms.Button()
        Me.CommandCancel1 = New System.Windows.Forms.Button()
        Me.CommandOK1 = New System.Windows.Forms.Button()
        Me.grdLib = New Infragistics.Win.UltraWinGrid.UltraGrid()
        CType(Me.grdLib, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CommandHelp
        '
        Me.CommandHelp.BackColor = System.Drawing.SystemColors.Control
        Me.CommandHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandHelp.Location = New System.Drawing.Point(192, 184)
        Me.CommandHelp.Name = "CommandHelp"
        Me.CommandHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandHelp.Size = New System.Drawing.Size(67, 25)
        Me.CommandHelp.TabIndex = 4
        Me.CommandHelp.Text = "&Help"
        Me.CommandHelp.UseVisualStyleBackColor = False
        '
        'CommandCancel1
        '
        Me.CommandCancel1.BackColor = System.Drawing.SystemColors.Control
        Me.CommandCancel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandCancel1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CommandCancel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandCancel1.Location = New System.Drawing.Point(108, 184)
        Me.CommandCancel1.Name = "CommandCancel1"
        Me.CommandCancel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandCancel1.Size = New System.Drawing.Size(67, 25)
        Me.CommandCancel1.TabIndex = 2
        Me.CommandCancel1.Text = "&Cancel"
        Me.CommandCancel1.UseVisualStyleBackColor = False
        '
        'CommandOK1
        '
        Me.CommandOK1.BackColor = System.Drawing.SystemColors.Control
        Me.CommandOK1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandOK1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandOK1.Location = New System.Drawing.Point(24, 184)
        Me.CommandOK1.Name = "CommandOK1"
        Me.CommandOK1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandOK1.Size = New System.Drawing.Size(67, 25)
        Me.CommandOK1.TabIndex = 1
        Me.CommandOK1.Text = "&OK"
        Me.CommandOK1.UseVisualStyleBackColor = False
        '
        'grdLib
        '
        Me.grdLib.DisplayLayout.Override.AllowMultiCellOperations = CType((Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.Copy Or Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.Paste), Infragistics.Win.UltraWinGrid.AllowMultiCellOperation)
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.grdLib.DisplayLayout.Override.RowSelectorHeaderAppearance = Appearance1
        Me.grdLib.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.grdLib.Location = New System.Drawing.Point(24, 12)
        Me.grdLib.Name = "grdLib"
        Me.grdLib.Size = New System.Drawing.Size(233, 145)
        Me.grdLib.TabIndex = 87
        '
        'FrmEditName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CommandCancel1
        Me.ClientSize = New System.Drawing.Size(282, 231)
        Me.Controls.Add(Me.grdLib)
        Me.Controls.Add(Me.CommandHelp)
        Me.Controls.Add(Me.CommandCancel1)
        Me.Controls.Add(Me.CommandOK1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEditName"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Form1"
        CType(Me.grdLib, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdLib As Infragistics.Win.UltraWinGrid.UltraGrid
#End Region
End Class
