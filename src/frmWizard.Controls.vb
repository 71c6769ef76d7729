Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices 'For interop
Imports Infragistics
Imports Microsoft.Win32


Partial Friend Class frmWizard
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set once Form_Terminate has run, so a second Dispose(True) call does not run the
	''' terminate logic again.
	''' </summary>
	Private formTerminated As Boolean ' Form_Terminate already called?
	
	#Region "Public Flags"

#End Region

#Region "Public Properties"



#End Region
	
	' This code is intended to handle closure of the GUI when
	'   1. the user clicks the X at top right of UI window, or
	'   2. the user selects Close from the System Menu, or
	'   3. Windows shuts down and needs to unload all apps.
	
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Only explicit disposal does the cleanup here. On the finalizer path, other managed
        ' objects may already have been finalized, so the terminate logic and the components
        ' container are left alone.
        If Disposing Then
            If formTerminated = False Then
                ' This runs before the designer components are disposed, so the terminate logic
                ' can still use the form's controls and components.
                Form_Terminate()
                ' The flag is set only after the call returns. If Form_Terminate throws,
                ' the flag stays False, and the components and base disposal below are skipped for
                ' this call.
                formTerminated = True
            End If
            ' components stays Nothing when the designer created no non-visual components, so it
            ' is checked before disposing.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form is always disposed, whatever the value of Disposing. This releases the
        ' window handle and child controls even when the cleanup above was skipped.
        MyBase.Dispose(Disposing)
    End Sub
	' No Form_Unload() stub is needed, because Windows automatically
	' unloads all forms, calling their Terminate events, when a .exe shuts down.
	
	' No user-defined property procs here.
	
    Public WithEvents CommandRxnEdit4 As System.Windows.Forms.Button
    Public WithEvents CommandRxnEdit3 As System.Windows.Forms.Button
    Public WithEvents CommandRxnEdit2 As System.Windows.Forms.Button
    Public WithEvents CommandRxnEdit1 As System.Windows.Forms.Button
    Public WithEvents CommandRxnEdit0 As System.Windows.Forms.Button
    Public WithEvents CboClass_1 As System.Windows.Forms.ComboBox
    Public WithEvents lblRxn_4 As System.Windows.Forms.Label
    Public WithEvents lblStep_5 As System.Windows.Forms.Label
    Public WithEvents lblRxn_3 As System.Windows.Forms.Label
    Public WithEvents lblRxn_2 As System.Windows.Forms.Label
    Public WithEvents lblRxn_1 As System.Windows.Forms.Label
    Public WithEvents lblRxn_0 As System.Windows.Forms.Label
    Public WithEvents imgStep_4 As System.Windows.Forms.PictureBox
    Public WithEvents fraStep_5 As System.Windows.Forms.Panel
    Public WithEvents CommandGlbEdit4 As System.Windows.Forms.Button
    Public WithEvents CommandGlbEdit3 As System.Windows.Forms.Button
    Public WithEvents CommandGlbEdit2 As System.Windows.Forms.Button
    Public WithEvents CommandGlbEdit1 As System.Windows.Forms.Button
    Public WithEvents CommandGlbEdit0 As System.Windows.Forms.Button
    Public WithEvents lbl2_0 As System.Windows.Forms.Label
    Public WithEvents lblStep_2 As System.Windows.Forms.Label
    Public WithEvents lbl2_3 As System.Windows.Forms.Label
    Public WithEvents lbl2_2 As System.Windows.Forms.Label
    Public WithEvents lbl2_1 As System.Windows.Forms.Label
    Public WithEvents lblGlobal_0 As System.Windows.Forms.Label
    Public WithEvents imgStep_6 As System.Windows.Forms.PictureBox
    Public WithEvents fraStep_2 As System.Windows.Forms.Panel
    Public WithEvents chkShowIntro As System.Windows.Forms.CheckBox
    Public WithEvents lbl1 As System.Windows.Forms.Label
    Public WithEvents lblStep_0 As System.Windows.Forms.Label
    Public WithEvents imgStep_0 As System.Windows.Forms.PictureBox
    Public WithEvents fraStep_0 As System.Windows.Forms.Panel
    Public WithEvents TxtParent As System.Windows.Forms.TextBox
    'UPGRADE_WARNING: Event rbtOptionYes.CheckedChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Public WithEvents rbtOptionYes As System.Windows.Forms.RadioButton
    'UPGRADE_WARNING: Event rbtOptionNo.CheckedChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Public WithEvents rbtOptionNo As System.Windows.Forms.RadioButton
    Public WithEvents TxtID As System.Windows.Forms.TextBox
    Public WithEvents lblParent As System.Windows.Forms.Label
    Public WithEvents lbl4 As System.Windows.Forms.Label
    Public WithEvents lblStep_1 As System.Windows.Forms.Label
    Public WithEvents imgStep_1 As System.Windows.Forms.PictureBox
    Public WithEvents fraStep_1 As System.Windows.Forms.Panel
    Public WithEvents lblStep_3 As System.Windows.Forms.Label
    Public WithEvents imgStep_2 As System.Windows.Forms.PictureBox
    Public WithEvents fraStep_3 As System.Windows.Forms.Panel
    Public WithEvents CommandClsEdit4 As System.Windows.Forms.Button
    Public WithEvents CommandClsEdit3 As System.Windows.Forms.Button
    Public WithEvents CommandClsEdit2 As System.Windows.Forms.Button
    Public WithEvents CommandClsEdit1 As System.Windows.Forms.Button
    Public WithEvents CommandClsEdit0 As System.Windows.Forms.Button
    Public WithEvents CboClass_0 As System.Windows.Forms.ComboBox
    Public WithEvents lblCls_4 As System.Windows.Forms.Label
    Public WithEvents lblStep_4 As System.Windows.Forms.Label
    Public WithEvents lblCls_3 As System.Windows.Forms.Label
    Public WithEvents lblCls_2 As System.Windows.Forms.Label
    Public WithEvents lblCls_1 As System.Windows.Forms.Label
    Public WithEvents lblCls_0 As System.Windows.Forms.Label
    Public WithEvents imgStep_3 As System.Windows.Forms.PictureBox
    Public WithEvents fraStep_4 As System.Windows.Forms.Panel
    Public WithEvents CheckCompact As System.Windows.Forms.CheckBox
    Public WithEvents TxtSummary As System.Windows.Forms.TextBox
    Public WithEvents chkSaveSettings As System.Windows.Forms.CheckBox
End Class
