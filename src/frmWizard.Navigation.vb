' Runs a step-by-step wizard for a kinetic module. Back and Next move a step counter, and SetStep
' hides every step panel, shows the chosen one, fills its controls from the module, then updates
' the caption and buttons. A name table is built and bound to the grid once on load, and refilled
' each time step 3 is entered. Step 4 opens only when NameGridComplete accepts the grid; otherwise
' the wizard stays on step 3. Finish generates the templates with the stored simulation, closes
' the wizard and shows the results in a confirmation dialog.
Option Strict Off
Option Explicit On

Partial Friend Class frmWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps the simulation in the form's field, which GenerateTemplate receives at Finish, and
    ''' also passes it on to SetACMSimulation.
    ''' </summary>
    Public Sub SetACMSim(ByVal inACMSim As AspenCustomModelerLibrary.AspenModelerSimulation)
        ACMSim = inACMSim
        SetACMSimulation(inACMSim)
    End Sub


    Private Sub frmWizard_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Finish stays disabled until the summary step sets this flag.
        mbFinishOK = False

        LoadResStrings(Me)
        ' Mono scales the step panels over the navigation bar; the bar stays in front.
        picNav.BringToFront()

        chkShowIntro.Visible = False

        ' The table and its columns must exist before FinishGrid binds it, because the grid layout
        ' looks up columns by name.
        InitialTable()
        FinishGrid()

        SetStep(STEP_INTRO)
        lblStep_0.Text = _
       "The wizard gathers information about the kinetic module, and then generates the " & _
        "model templates for coding the user kinetics in the module." & vbCr & vbCr & _
        "To continue, click on the Next button at the bottom of the wizard."

    End Sub

    ''' <summary>
    ''' Key is the primary key, so every row added to NameTable later needs a distinct Key value.
    ''' </summary>
    Private Sub InitialTable()
        Dim TableColumns As Collection
        Dim Column As Data.DataColumn
        TableColumns = New Collection()
        Column = New DataColumn("Key", GetType(Integer)) : TableColumns.Add(Column)
        Column = New DataColumn("Index", GetType(Integer)) : TableColumns.Add(Column)
        Column = New DataColumn("Name", GetType(String)) : TableColumns.Add(Column)
        CreateTableColumns(NameTable, TableColumns)
        SetPrimaryKey("Key", NameTable)

    End Sub

    ''' <summary>
    ''' Key is hidden and Index is drawn as a read-only row label with no header and control colors,
    ''' leaving Name as the only column shown for editing.
    ''' </summary>
    Private Sub FinishGrid()
        With grdName
            .DataSource = NameTable
            .DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            .DisplayLayout.Bands(0).Columns("Key").Hidden = True
            .DisplayLayout.Bands(0).Columns("Index").Header.Caption = String.Empty
            .DisplayLayout.Bands(0).Columns("Index").Width = 40
            .DisplayLayout.Bands(0).Columns("Index").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            .DisplayLayout.Bands(0).Columns("Index").CellAppearance.BackColor = System.Drawing.SystemColors.Control
            .DisplayLayout.Bands(0).Columns("Index").CellAppearance.ForeColor = System.Drawing.SystemColors.ControlText

            .DisplayLayout.Bands(0).Columns("Name").Width = 130
        End With
    End Sub

    ''' <summary>
    ''' Every step change starts with all seven panels hidden, so SetStep only has to show the one
    ''' it wants.
    ''' </summary>
    Private Sub HideAllFrames()
        fraStep_0.Visible = False
        fraStep_1.Visible = False
        fraStep_2.Visible = False
        fraStep_3.Visible = False
        fraStep_4.Visible = False
        fraStep_5.Visible = False
        fraStep_6.Visible = False
    End Sub

    Private Sub Form_Terminate()
        MyKinModule = Nothing
        ACMSim = Nothing
        TemplateSucceed = Nothing
        TemplateFail = Nothing
        TemplateFailText = Nothing
    End Sub

    Private Sub frmWizard_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        Select Case (KeyCode)
            Case System.Windows.Forms.Keys.F1
                ' The Help handler ignores its arguments, so Nothing can be passed for both.
                btnHelp_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHtmlHelp(217)
    End Sub

    ' Mono's Form.Close validates every child control, those of hidden steps too; closing the
    ' wizard validates none, as on Windows.
    Public Overrides Function ValidateChildren() As Boolean
        Return True
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Dim i As Short
        ' There is no range check here; SetNavBtns disables Back on the intro step and Next on the
        ' finish step, which keeps the counter inside the step range.
        i = mnCurStep - 1
        SetStep(i)
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim i As Short
        i = mnCurStep + 1
        SetStep(i)
    End Sub

    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        ' CheckCompact's state goes in as the last argument, and the three template result values
        ' are handed to the confirmation form afterwards.
        GenerateTemplate(ACMSim, MyKinModule, TxtParent.Text, TemplateSucceed, _
        TemplateFail, TemplateFailText, CheckCompact.CheckState)
        'be careful to write to the parent component here!!!
        Me.Close()
        ' The confirmation dialog opens after the wizard has closed, shows the module name with
        ' the results, and is disposed once dismissed.
        Dim ConfirmForm As frmConfirm
        ConfirmForm = New frmConfirm()
        ConfirmForm.SetObj(MyKinModule.Name, TemplateSucceed, TemplateFail, TemplateFailText)
        ConfirmForm.ShowDialog()
        ConfirmForm.Dispose()
    End Sub

    Private Sub SetStep(ByVal nStep As Short)
        ' puts the appropriate panel in view
        Dim vbSummary As String = String.Empty
        Dim canContinue As Boolean = True

        ' bInitial stays True while the chosen step's controls are being filled and is cleared at
        ' the end.
        bInitial = True

        HideAllFrames()

        Select Case nStep
            Case STEP_INTRO
                fraStep_0.Visible = True
            Case STEP_1
                TxtID.Text = MyKinModule.Name
                fraStep_1.Visible = True
                TxtID.Focus()
                TxtID.SelectionStart = 0
                TxtID.SelectionLength = Len(TxtID.Text)
            Case STEP_2
                fraStep_2.Visible = True
            Case STEP_3
                fraStep_3.Visible = True
                bInitial = True

                ' Val reads the leading number of the box, so "3" gives 3 and non-numeric text
                ' gives 0. The classes are rebuilt and the table is cleared and refilled on every
                ' entry to step 3.
                InitKinClass(MyKinModule, Val(NUDNcl.Text))
                NameTable.Clear()
                InitNameGrid(MyKinModule.KinCls, NameTable)

                bInitial = False
                If Not canContinue Then
                    grdName.Focus()
                Else
                    NUDNcl.Focus()
                End If
            Case STEP_4
                ' When the names are incomplete, nStep is moved back one step, so the caption, the
                ' buttons and mnCurStep all show step 3 again. Panel 3 is shown again without
                ' being reloaded, so the user's entries stay.
                canContinue = NameGridComplete()
                If canContinue Then
                    ' Both combo boxes are rebuilt from the current class list, and each keeps its
                    ' earlier choice if that class still exists.
                    InitCboClass(CboClass_0)
                    InitCboClass(CboClass_1)
                    mbFinishOK = False
                    fraStep_4.Visible = True
                Else
                    nStep = nStep - 1
                    fraStep_3.Visible = True
                End If
            Case STEP_5
                fraStep_5.Visible = True
            Case STEP_FINISH
                ' The summary is built only here, and this is the one place that enables Finish.
                InfoSummary(MyKinModule, vbSummary)
                TxtSummary.Text = vbSummary
                mbFinishOK = True
                fraStep_6.Visible = True
        End Select

        SetCaption(nStep)
        SetNavBtns(nStep)

        bInitial = False

    End Sub

    ''' <summary>
    ''' Refills a combo box with the module's class names. If the old selection matches a class name
    ''' without regard to case, it is kept as typed. For example, "rxn1" with classes "RXN1" and "B"
    ''' stays "rxn1". With no match or no earlier choice, the first class is chosen. Items(0) raises
    ''' an exception if the module has no classes.
    ''' </summary>
    Private Sub InitCboClass(ByVal CboClass As Windows.Forms.ComboBox)
        Dim i As Short
        Dim UserSelectClass As String
        Dim CandClass As String
        Dim UserSelectStill As Boolean
        UserSelectStill = False
        UserSelectClass = CStr(CboClass.SelectedItem)
        CboClass.Items.Clear()

        ' KinCls is indexed from 1 to Count.
        For i = 1 To MyKinModule.KinCls.Count
            CandClass = MyKinModule.KinCls(i).Name
            CboClass.Items.Add(CandClass)
            If StrComp(UserSelectClass, CandClass, CompareMethod.Text) = 0 Then
                UserSelectStill = True
            End If
        Next i

        If Not UserSelectStill Then
            UserSelectClass = ""
        End If
        If UserSelectClass = "" Then
            CboClass.Text = CboClass.Items(0).ToString()
        Else
            CboClass.Text = UserSelectClass
        End If

    End Sub

    Private Sub SetNavBtns(ByVal nStep As Short)
        ' mnCurStep is set from the step actually shown, including the fallback to step 3, so Back
        ' and Next always count from the visible panel.
        mnCurStep = nStep

        If mnCurStep = STEP_INTRO Then
            btnBack.Enabled = False
            btnNext.Enabled = True
        ElseIf mnCurStep = STEP_FINISH Then
            btnNext.Enabled = False
            btnBack.Enabled = True
        Else
            btnBack.Enabled = True
            btnNext.Enabled = True
        End If

        If mbFinishOK Then
            btnFinish.Enabled = True
        Else
            btnFinish.Enabled = False
        End If
    End Sub

    Private Sub SetCaption(ByVal nStep As Short)
        ' Steps are zero-based inside the code, so nStep 0 shows "step 1 of" NUM_STEPS.
        Me.Text = FRM_TITLE & " - step " & CStr(nStep + 1) & " of " & CStr(NUM_STEPS)
    End Sub

    Private Sub chkShowIntro_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShowIntro.CheckStateChanged
        ' Any state other than Unchecked counts as True here, so the Indeterminate state also
        ' saves SHOW_INTRO.
        If chkShowIntro.CheckState Then
            SaveSetting(APP_CATEGORY, WIZARD_NAME, INTRO_KEY, SHOW_INTRO)
        Else
            SaveSetting(APP_CATEGORY, WIZARD_NAME, INTRO_KEY, Nothing)
        End If
    End Sub

    Private Sub TxtID_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtID.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        Select Case (KeyCode)
            Case System.Windows.Forms.Keys.Escape

            ' Enter runs the validation at once instead of waiting for focus to leave the box.
            Case System.Windows.Forms.Keys.Enter
                ' A new CancelEventArgs is passed, so a Cancel set by the handler has no effect
                ' here.
                TxtID_Validating(TxtID, New System.ComponentModel.CancelEventArgs(False))

            Case System.Windows.Forms.Keys.Up

            Case System.Windows.Forms.Keys.Down

        End Select
    End Sub

    Private Sub TxtID_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtID.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Select Case KeyAscii
            ' Lets through backspace, tab, line feed, digits, underscore and ASCII letters. Any
            ' other character, such as "-" (45), becomes 0 and is marked handled, so it never
            ' reaches the box.
            Case 8, 9, 10, 48 To 57, 95, 65 To 90, 97 To 122
            Case Else
                KeyAscii = 0
        End Select

        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
