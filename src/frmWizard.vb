Imports System.Data
Imports Microsoft.Win32
Imports Infragistics.Win
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmWizard
	Inherits System.Windows.Forms.Form
	'-----------------------------------------------------------------
	'
	'   Name: Model Wizard
	'   Type: Microsoft Visual Basic Project
	'
	'-----------------------------------------------------------------

	Private Const NUM_STEPS As Short		= 7

	'Base number for error codes returned as error message IDs
	Private Const RES_ERROR_MSG As Short = 30000

	'HTML Help Base
	Private Const HELP_BASE As Short = 1000

	'The following constants are the indices into the button array
	Private Const BTN_HELP As Short = 0
	''' <summary>
	''' Five indices, 0 to 4, one for each of the five navigation buttons declared below. Each value
	''' must stay unique.
	''' </summary>
	Private Const BTN_CANCEL As Short = 1
	Private Const BTN_BACK As Short = 2
	Private Const BTN_NEXT As Short = 3
	Private Const BTN_FINISH As Short = 4

	'The following constants are the indices into the step array
	Private Const STEP_INTRO As Short = 0
	''' <summary>
	''' Seven step indices match the seven fraStep_, imgStep_ and lblStep_ controls declared below,
	''' numbered 0 to 6.
	''' </summary>
	Private Const STEP_1 As Short = 1
	Private Const STEP_2 As Short = 2
	Private Const STEP_3 As Short = 3
	Private Const STEP_4 As Short = 4
	Private Const STEP_5 As Short = 5
	''' <summary>
	''' STEP_FINISH equals NUM_STEPS - 1: seven steps numbered 0 to 6. Adding or removing a step
	''' means changing both constants and keeping the indices contiguous.
	''' </summary>
	Private Const STEP_FINISH As Short = 6

	'The following constants differentiate between direction of step movement
	'buttons
	Private Const DIR_NONE As Short = 0
	''' <summary>
	''' DIR_NONE is 0, which is also the value an unassigned Short holds.
	''' </summary>
	Private Const DIR_BACK As Short = 1
	Private Const DIR_NEXT As Short = 2

	'Text constant
	Private Const FRM_TITLE As String = "ART Reactions Model Wizard"
	Private Const INTRO_KEY As String = "IntroductionScreen"
	Private Const SHOW_INTRO As String = "ShowIntro"
	Private Const TOPIC_TEXT As String = "<TOPIC_TEXT>"

	' Current step number
	Private mnCurStep As Short

	' Finish OK
	Private mbFinishOK As Boolean

	''' <summary>
	''' Unlike the Kin fields below, no instance is created here, so this stays Nothing until code
	''' outside the form assigns it.
	''' </summary>
	Public ACMSim As AspenCustomModelerLibrary.AspenModelerSimulation
	''' <summary>
	''' A new KinModule is created once per form instance, during construction, whether or not the
	''' wizard reaches its last step.
	''' </summary>
	Private MyKinModule As New KINPROCLib.KinModule
	Private TemplateSucceed As New Collection
	Private TemplateFail As New Collection
	Private TemplateFailText As New Collection

	Private bInitial As Boolean = True

	''' <summary>
	''' The table starts with no columns, so columns must be added before any row can be.
	''' </summary>
	Private NameTable As New DataTable

	''' <summary>
	''' The selection strings start as String.Empty rather than Nothing, while objKinCls0 and
	''' objKinCls1 start as Nothing.
	''' </summary>
	Private strCls0Selected As String = String.Empty
	Private objKinCls0 As KINPROCLib.KinCls
	Private strCls1Selected As String = String.Empty
	Private objKinCls1 As KINPROCLib.KinCls

	''' <summary>
	''' The debugger steps over this constructor unless it is set to show non-user code.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		' Field initializers run right after this call, so MyKinModule, the three collections and
		' NameTable already exist before InitializeComponent creates the controls.
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents NUDGlb4 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDGlb0 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDGlb3 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDGlb2 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDGlb1 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDNcl As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDCls4 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDCls3 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDCls2 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDCls1 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDCls0 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDRxn3 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDRxn2 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDRxn1 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDRxn0 As System.Windows.Forms.NumericUpDown
	Friend WithEvents NUDRxn4 As System.Windows.Forms.NumericUpDown
	Friend WithEvents grdName As Infragistics.Win.UltraWinGrid.UltraGrid
	Friend WithEvents pnlSplit As System.Windows.Forms.Panel

End Class
