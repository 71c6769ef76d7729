<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditVar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public CommonDialogHelpOpen As System.Windows.Forms.OpenFileDialog
    Public CommonDialogHelpSave As System.Windows.Forms.SaveFileDialog
    Public CommonDialogHelpFont As System.Windows.Forms.FontDialog
    Public CommonDialogHelpColor As System.Windows.Forms.ColorDialog
    Public CommonDialogHelpPrint As System.Windows.Forms.PrintDialog
    Public WithEvents CommandCancel2 As System.Windows.Forms.Button
    Public WithEvents CommandOK2 As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEditVar))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CommonDialogHelpOpen = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialogHelpSave = New System.Windows.Forms.SaveFileDialog()
        Me.CommonDialogHelpFont = New System.Windows.Forms.FontDialog()
        Me.CommonDialogHelpColor = New System.Windows.Forms.ColorDialog()
        Me.CommonDialogHelpPrint = New System.Windows.Forms.PrintDialog()
        Me.CommandHelp = New System.Windows.Forms.Button()
        Me.CommandCancel2 = New System.Windows.Forms.Button()
        Me.CommandOK2 = New System.Windows.Forms.Button()
        Me.grdLib = New Infragistics.Win.UltraWinGrid.UltraGrid()
        CType(Me.grdLib, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CommandHelp
        '
        Me.CommandHelp.BackColor = System.Drawing.SystemColors.Control
        Me.CommandHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandHelp.Location = New System.Drawing.Point(320, 176)
        Me.CommandHelp.Name = "CommandHelp"
        Me.CommandHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandHelp.Size = New System.Drawing.Size(67, 25)
        Me.CommandHelp.TabIndex = 6
        Me.CommandHelp.Text = "&Help"
        Me.CommandHelp.UseVisualStyleBackColor = False
        '
        'CommandCancel2
        '
        Me.CommandCancel2.BackColor = System.Drawing.SystemColors.Control
        Me.CommandCancel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandCancel2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CommandCancel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandCancel2.Location = New System.Drawing.Point(136, 176)
        Me.CommandCancel2.Name = "CommandCancel2"
        Me.CommandCancel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandCancel2.Size = New System.Drawing.Size(67, 25)
        Me.CommandCancel2.TabIndex = 2
        Me.CommandCancel2.Text = "&Cancel"
        Me.CommandCancel2.UseVisualStyleBackColor = False
        '
        'CommandOK2
        '
        Me.CommandOK2.BackColor = System.Drawing.SystemColors.Control
        Me.CommandOK2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandOK2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandOK2.Location = New System.Drawing.Point(40, 176)
        Me.CommandOK2.Name = "CommandOK2"
        Me.CommandOK2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandOK2.Size = New System.Drawing.Size(67, 25)
        Me.CommandOK2.TabIndex = 1
        Me.CommandOK2.Text = "&OK"
        Me.CommandOK2.UseVisualStyleBackColor = False
        '
        'grdLib
        '
        Me.grdLib.DisplayLayout.Override.AllowMultiCellOperations = CType((Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.Copy Or Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.Paste), Infragistics.Win.UltraWinGrid.AllowMultiCellOperation)
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.grdLib.DisplayLayout.Override.RowSelectorHeaderAppearance = Appearance1
        Me.grdLib.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        Me.grdLib.Location = New System.Drawing.Point(24, 8)
        Me.grdLib.Name = "grdLib"
        Me.grdLib.Size = New System.Drawing.Size(377, 145)
        Me.grdLib.TabIndex = 89
        '
        'FrmEditVar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CommandCancel2
        Me.ClientSize = New System.Drawing.Size(424, 221)
        Me.Controls.Add(Me.grdLib)
        Me.Controls.Add(Me.CommandHelp)
        Me.Controls.Add(Me.CommandCancel2)
        Me.Controls.Add(Me.CommandOK2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEditVar"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Form1"
        CType(Me.grdLib, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdLib As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
