Partial Class frmWizard
    Inherits System.Windows.Forms.Form

    Public WithEvents lbl3 As System.Windows.Forms.Label
    Public WithEvents lblStep_6 As System.Windows.Forms.Label
    Public WithEvents imgStep_5 As System.Windows.Forms.PictureBox
    Public WithEvents fraStep_6 As System.Windows.Forms.Panel
    Public WithEvents btnFinish As System.Windows.Forms.Button
    Public WithEvents btnNext As System.Windows.Forms.Button
    Public WithEvents btnBack As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnHelp As System.Windows.Forms.Button
    Public WithEvents picNav As System.Windows.Forms.Panel
End Class
