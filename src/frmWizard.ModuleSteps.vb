' Runs the wizard steps that name a new kinetic module, pick the parent module it builds on, size
' its module-level variable and equation lists, and name its reaction classes, storing the results
' in MyKinModule. TxtID_Validating and TxtParent_Validating work in opposite senses: the new ID is
' rejected if any structure or model name derived from it already exists, while the parent is
' rejected if any of its derived model names cannot be found. The count handlers resize the lists
' through WizardUtil using names built from TxtID.Text, so the ID should be validated before those
' counts are changed. The shared bInitial flag stops grid and count handlers from reacting to
' values the code itself writes.
Partial Friend Class frmWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure: reserved word, empty, too long,
    ''' bad first character, then twelve derived names. Each failure shows a message and sets
    ''' Cancel, which keeps focus in the ID box. Only an ID that passes every check is written to
    ''' MyKinModule.Name.
    ''' </summary>
    Private Sub TxtID_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TxtID.Validating
        ' Cancel starts from the incoming value, so a cancel already requested by the caller is
        ' kept through to the final assignment at the end.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim s As String
        Dim sStructName As String

        Dim strBadName As String
        strBadName = "Model"

        ' The reserved-word test upper-cases and trims both sides, so " model " or "MODEL" is
        ' rejected as well as "Model".
        strBadName = strBadName.ToUpper
        Dim strModelName As String
        strModelName = Me.TxtID.Text
        strModelName = strModelName.Trim
        strModelName = strModelName.ToUpper
        If strBadName = strModelName Then
            MsgBox("""Model"" is reserved name by ACM. Please choose another Module ID.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' Every space is removed, including inner ones, and the result is written back to the box,
        ' so "ab c" is shown as "abc". An entry made only of spaces then counts as empty.
        TxtID.Text = Replace(TxtID.Text, " ", "")
        If TxtID.Text = "" Then
            MsgBox("Module ID has to be provided.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' The length is measured after spaces are removed: 12 characters pass and 13 fail.
        ' Selecting the whole text lets the user retype it at once.
        If Len(TxtID.Text) > 12 Then
            MsgBox("ID can not be longer than 12 characters.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        ElseIf IsNumeric(TxtID.Text.Substring(0, 1)) Or TxtID.Text.Substring(0, 1) = "_" Then
            MsgBox("Name should start with an alphabetic character.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' check model existence
        ' ModParam
        '
        sStructName = TxtID.Text & "ModParam"

        ' The ID is the prefix of every structure and model the wizard will create, so with ID
        ' "Abc" this looks for "AbcModParam". Any name that is found blocks the ID, and the whole
        ' ID is selected for retyping.
        If WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            ' Chr(13) & Chr(10) puts the request to enter another ID on its own line under the
            ' name that clashed.
            s = "Reactions Model """ & TxtID.Text & """ may already exist. " & "(Structure """ & sStructName & """ already exists.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' ClsParamUnion
        '
        sStructName = TxtID.Text & "ClsParamUnion"

        If WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            s = "Reactions Model """ & TxtID.Text & """ may already exist. " & "(Structure """ & sStructName & """ already exists.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' RxnParamUnion
        '
        sStructName = TxtID.Text & "RxnParamUnion"

        If WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            s = "Reactions Model """ & TxtID.Text & """ may already exist. " & "(Structure """ & sStructName & """ already exists.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' RxnCfg
        '
        sStructName = TxtID.Text & "RxnCfg"

        If WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            s = "Reactions Model """ & TxtID.Text & """ may already exist. " & "(Structure """ & sStructName & """ already exists.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' check model existence
        ' ModND
        '
        sStructName = TxtID.Text & "ModND"

        ' From this check on, the message calls the clashing name a model rather than a structure.
        ' The lookup call itself is the same.
        If WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            s = "Reactions Model """ & TxtID.Text & """ may already exist. " & "(Model """ & sStructName & """ already exists.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' check model existence
        ' ModDist
        '
        sStructName = TxtID.Text & "ModDist"

        If WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            s = "Reactions Model """ & TxtID.Text & """ may already exist. " & "(Model """ & sStructName & """ already exists.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' ClsNDUnion
        '
        sStructName = TxtID.Text & "ClsNDUnion"

        If WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            s = "Reactions Model """ & TxtID.Text & """ may already exist. " & "(Model """ & sStructName & """ already exists.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' ClsDistUnion
        '
        sStructName = TxtID.Text & "ClsDistUnion"

        If WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            s = "Reactions Model """ & TxtID.Text & """ may already exist. " & "(Model """ & sStructName & """ already exists.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' RxnNDUnion
        '
        sStructName = TxtID.Text & "RxnNDUnion"

        If WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            s = "Reactions Model """ & TxtID.Text & """ may already exist. " & "(Model """ & sStructName & """ already exists.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' RxnDistUnion
        '
        sStructName = TxtID.Text & "RxnDistUnion"

        If WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            s = "Reactions Model """ & TxtID.Text & """ may already exist. " & "(Model """ & sStructName & """ already exists.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' RxnCfgModel
        '
        sStructName = TxtID.Text & "RxnCfgModel"

        If WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            s = "Reactions Model """ & TxtID.Text & """ may already exist. " & "(Model """ & sStructName & """ already exists.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' RxnModel
        '
        sStructName = TxtID.Text & "RxnModel"

        If WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            s = "Reactions Model """ & TxtID.Text & """ may already exist. " & "(Model """ & sStructName & """ already exists.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' Reached only when all checks pass, so the stored name has no spaces, is at most 12
        ' characters and is not "Model" in any case.
        MyKinModule.Name = TxtID.Text
        TxtID.SelectionStart = 0
        TxtID.SelectionLength = Len(TxtID.Text)
        ' Cancel still holds the incoming value here, so success does not clear a cancel set
        ' elsewhere.
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Choosing "No" forces the parent to "ART" and locks the box, so the user cannot leave a
    ''' different parent in place.
    ''' </summary>
    Private Sub rbtOptionNo_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbtOptionNo.CheckedChanged
        If eventSender.Checked Then
            lblParent.Enabled = False
            TxtParent.Text = "ART"
            TxtParent.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing "Yes" unlocks the box, moves focus into it and selects the current text, so typing
    ''' replaces the default parent.
    ''' </summary>
    Private Sub rbtOptionYes_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbtOptionYes.CheckedChanged
        If eventSender.Checked Then
            lblParent.Enabled = True
            TxtParent.Enabled = True
            TxtParent.Focus()
            TxtParent.SelectionStart = 0
            TxtParent.SelectionLength = Len(TxtParent.Text)
        End If
    End Sub

    ''' <summary>
    ''' Only Enter does anything: it runs the parent checks with a new CancelEventArgs. The Cancel
    ''' set on that object is not read back, so a failure shows its message but does not hold focus.
    ''' The Escape, Up and Down cases are empty.
    ''' </summary>
    Private Sub TxtParent_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtParent.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Escape
            Case System.Windows.Forms.Keys.Enter
                TxtParent_Validating(TxtParent, New System.ComponentModel.CancelEventArgs(False))
            Case System.Windows.Forms.Keys.Up
            Case System.Windows.Forms.Keys.Down
        End Select
    End Sub

    ''' <summary>
    ''' Enter (13) and Escape (27) are turned into character 0 and marked handled, so the text box
    ''' never receives them. Any other key passes through unchanged.
    ''' </summary>
    Private Sub TxtParent_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtParent.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Select Case KeyAscii
            Case 13, 27
                KeyAscii = 0
        End Select
        ' KeyChar is rewritten in every case, but it only changes for the two keys mapped to 0.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each model the parent must supply is checked in turn, and the first missing one stops the
    ''' method with Cancel set. An empty entry is reset to "ART" before cancelling.
    ''' </summary>
    Private Sub TxtParent_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TxtParent.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim s As String
        Dim sStructName As String

        ' Spaces are removed and written back, as for the module ID. A blank entry is replaced
        ' with "ART" and selected, so the user sees the default while focus stays in the box.
        TxtParent.Text = Replace(TxtParent.Text, " ", "")
        If TxtParent.Text = "" Then
            s = "Module ID has to be provided.  Default is ""ART""."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            TxtParent.Text = "ART"
            TxtParent.SelectionStart = 0
            TxtParent.SelectionLength = Len(TxtParent.Text)
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If
        ' check model existence
        ' ModNDModel
        '
        sStructName = TxtParent.Text & "ModNDModel"

        ' With parent "XYZ" this needs "XYZModNDModel" to exist. The later checks add the other
        ' suffixes in the same way, each using the text exactly as typed.
        If Not WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtParent.SelectionStart = 0
            TxtParent.SelectionLength = Len(TxtParent.Text)
            s = "Kinetic Module """ & TxtParent.Text & """ may not exist yet. " & "(Can not find model """ & sStructName & """.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' ModDistModel
        '
        sStructName = TxtParent.Text & "ModDistModel"

        If Not WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtParent.SelectionStart = 0
            TxtParent.SelectionLength = Len(TxtParent.Text)
            s = "Kinetic Module """ & TxtParent.Text & """ may not exist yet. " & "(Can not find model """ & sStructName & """.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' ClsNDModelUnion
        '
        sStructName = TxtParent.Text & "ClsNDModelUnion"

        If Not WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtParent.SelectionStart = 0
            TxtParent.SelectionLength = Len(TxtParent.Text)
            s = "Kinetic Module """ & TxtParent.Text & """ may not exist yet. " & "(Can not find model """ & sStructName & """.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' ClsDistModelUnion
        '
        sStructName = TxtParent.Text & "ClsDistModelUnion"

        If Not WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtParent.SelectionStart = 0
            TxtParent.SelectionLength = Len(TxtParent.Text)
            s = "Kinetic Module """ & TxtParent.Text & """ may not exist yet. " & "(Can not find model """ & sStructName & """.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' RxnNDModelUnion
        '
        sStructName = TxtParent.Text & "RxnNDModelUnion"

        If Not WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtParent.SelectionStart = 0
            TxtParent.SelectionLength = Len(TxtParent.Text)
            s = "Kinetic Module """ & TxtParent.Text & """ may not exist yet. " & "(Can not find model """ & sStructName & """.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' RxnDistModelUnion
        '
        sStructName = TxtParent.Text & "RxnDistModelUnion"

        If Not WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtParent.SelectionStart = 0
            TxtParent.SelectionLength = Len(TxtParent.Text)
            s = "Kinetic Module """ & TxtParent.Text & """ may not exist yet. " & "(Can not find model """ & sStructName & """.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If

        ' RxnCfgModel
        '
        If StrComp("ART", TxtParent.Text, vbTextCompare) = 0 Then
            ' StrComp with vbTextCompare ignores case, so "art" or "Art" map to the fixed spelling
            ' "ARTRxnCfgModel". Any other parent keeps the casing the user typed.
            sStructName = "ARTRxnCfgModel"
        Else
            sStructName = TxtParent.Text & "RxnCfgModel"
        End If

        ' The RxnModel lookup sits in the Else branch, so it only runs after the RxnCfgModel
        ' lookup has succeeded. It uses the same case-insensitive "ART" rule.
        If Not WizardUtil.CheckModelExist(ACMSim, sStructName) Then
            TxtParent.SelectionStart = 0
            TxtParent.SelectionLength = Len(TxtParent.Text)
            s = "Kinetic Module """ & TxtParent.Text & """ may not exist yet. " & "(Can not find model """ & sStructName & """.)" & Chr(13) & Chr(10) & "Please enter another ID."
            MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        Else
            If StrComp("ART", TxtParent.Text, vbTextCompare) = 0 Then
                sStructName = "ARTRxnModel"
            Else
                sStructName = TxtParent.Text & "RxnModel"
            End If

            If Not WizardUtil.CheckModelExist(ACMSim, sStructName) Then
                TxtParent.SelectionStart = 0
                TxtParent.SelectionLength = Len(TxtParent.Text)
                s = "Kinetic Module """ & TxtParent.Text & """ may not exist yet. " & "(Can not find model """ & sStructName & """.)" & Chr(13) & Chr(10) & "Please enter another ID."
                MsgBox(s, MsgBoxStyle.OkOnly, "Reactions model wizard")
                Cancel = True
                eventArgs.Cancel = Cancel
                Exit Sub
            End If
        End If

        ' On success the whole parent text is selected again and the incoming Cancel value is
        ' passed back unchanged.
        TxtParent.SelectionStart = 0
        TxtParent.SelectionLength = Len(TxtParent.Text)
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub NUDGlb4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDGlb4.ValueChanged
        ' Resizes the parameter list under a name built from the current ID plus "ModND". Unlike
        ' the other counts it has no partner count to check against. The edit button is enabled
        ' only while the count is above zero.
        WizardUtil.InitVars(MyKinModule.NDGlb.Param, TxtID.Text & "ModND", CShort(Val(NUDGlb4.Value)))

        If Val(NUDGlb4.Value) > 0 Then
            CommandGlbEdit4.Enabled = True
        Else
            CommandGlbEdit4.Enabled = False
        End If

    End Sub

    Private Sub NUDGlb0_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDGlb0.ValueChanged
        ' Keeps the variable count at or above the equation count. For example, with 4 equations,
        ' lowering variables from 5 to 3 shows the message and snaps the value back to 4. That
        ' assignment raises this event again, the check then passes, and the list is resized to 4.
        If Val(NUDGlb1.Value) > Val(NUDGlb0.Value) Then
            MsgBox("Number of module non-distributed variables has to be greater than or equal to that of module non-distributed equations.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            NUDGlb0.Value = NUDGlb1.Value
            Exit Sub
        End If

        ' Only reached when the counts are consistent, so the variable list is never resized below
        ' the equation count.
        WizardUtil.InitVars(MyKinModule.NDGlb.Var, TxtID.Text & "ModND", CShort(Val(NUDGlb0.Value)))

        If Val(NUDGlb0.Value) > 0 Then
            CommandGlbEdit0.Enabled = True
        Else
            CommandGlbEdit0.Enabled = False
        End If
    End Sub

    Private Sub NUDGlb1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDGlb1.ValueChanged
        ' The mirror rule: with 5 variables, raising equations to 6 snaps the value back to 5. The
        ' re-raised event then resizes the equation list to 5.
        If Val(NUDGlb1.Value) > Val(NUDGlb0.Value) Then
            MsgBox("Number of module non-distributed equations can not exceed that of module non-distributed variables.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            NUDGlb1.Value = NUDGlb0.Value
            Exit Sub
        End If

        WizardUtil.InitEqns(MyKinModule.NDGlb.Eqn, TxtID.Text & "ModND", CShort(Val(NUDGlb1.Value)))

        If Val(NUDGlb1.Value) > 0 Then
            CommandGlbEdit1.Enabled = True
        Else
            CommandGlbEdit1.Enabled = False
        End If
    End Sub

    Private Sub NUDGlb2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDGlb2.ValueChanged
        ' Applies the same variables-at-least-equations rule to the distributed lists, built under
        ' the ID plus "ModDist".
        If Val(NUDGlb3.Value) > Val(NUDGlb2.Value) Then
            MsgBox("Number of module distributed variables has to be greater than or equal to that of module distributed equations.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            NUDGlb2.Value = NUDGlb3.Value
            Exit Sub
        End If

        WizardUtil.InitVars(MyKinModule.DistGlb.Var, TxtID.Text & "ModDist", CShort(Val(NUDGlb2.Value)))

        If Val(NUDGlb2.Value) > 0 Then
            CommandGlbEdit2.Enabled = True
        Else
            CommandGlbEdit2.Enabled = False
        End If
    End Sub

    Private Sub NUDGlb3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDGlb3.ValueChanged
        ' Caps distributed equations at the distributed variable count. A rejected value is
        ' snapped back and handled again by the re-raised event.
        If Val(NUDGlb3.Value) > Val(NUDGlb2.Value) Then
            MsgBox("Number of module distributed equations can not exceed that of module distributed variables.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            NUDGlb3.Value = NUDGlb2.Value
            Exit Sub
        End If

        WizardUtil.InitEqns(MyKinModule.DistGlb.Eqn, TxtID.Text & "ModDist", CShort(Val(NUDGlb3.Value)))

        If Val(NUDGlb3.Value) > 0 Then
            CommandGlbEdit3.Enabled = True
        Else
            CommandGlbEdit3.Enabled = False
        End If
    End Sub

    Private Sub CommandGlbEdit4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandGlbEdit4.Click
        ' The button is enabled only while the parameter count is above zero, so this editor opens
        ' only on a list that has entries.
        WizardUtil.InvokeFormStruct("Declare module global structure variables", MyKinModule.NDGlb.Param, 225)
    End Sub

    Private Sub CommandGlbEdit0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandGlbEdit0.Click
        ' Opens the editor for the non-distributed variable list sized by NUDGlb0. It is reachable
        ' only while that count is positive.
        WizardUtil.InvokeFormVar("Declare module non-distributed variables", MyKinModule.NDGlb.Var, 225)
    End Sub

    Private Sub CommandGlbEdit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandGlbEdit1.Click
        ' Opens the name editor for the non-distributed equation list sized by NUDGlb1. It is
        ' reachable only while that count is positive.
        WizardUtil.InvokeFormEditName("Declare module non-distributed equations", MyKinModule.NDGlb.Eqn, 220)
    End Sub

    Private Sub CommandGlbEdit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandGlbEdit2.Click
        ' Opens the editor for the distributed variable list sized by NUDGlb2.
        WizardUtil.InvokeFormVar("Declare module distributed variables", MyKinModule.DistGlb.Var, 225)
    End Sub

    Private Sub CommandGlbEdit3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandGlbEdit3.Click
        ' Opens the name editor for the distributed equation list sized by NUDGlb3.
        WizardUtil.InvokeFormEditName("Declare module distributed equations", MyKinModule.DistGlb.Eqn, 220)
    End Sub

    Private Sub NUDNcl_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDNcl.ValueChanged
        ' Ignored while bInitial is set, so value changes made during setup do not rebuild the
        ' classes.
        If bInitial Then Exit Sub
        ' A count of zero only shows the message: the spinner stays at zero and the existing
        ' classes and name table are left unchanged.
        If NUDNcl.Value = 0 Then
            MsgBox("Kinetic module has to have at least one reaction class.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            Exit Sub
        End If
        ' bInitial stays set while the classes are rebuilt and the name table is refilled. This
        ' stops grdName_AfterCellUpdate from treating the refill as user edits. It is cleared
        ' before focus moves to Next.
        bInitial = True
        WizardUtil.InitKinClass(MyKinModule, CShort(Val(NUDNcl.Value)))
        NameTable.Clear()
        WizardUtil.InitNameGrid(MyKinModule.KinCls, NameTable)
        bInitial = False
        btnNext.Focus()
    End Sub

    ''' <summary>
    ''' Scans the name column (cell index 2) of every grid row and returns False at the first name
    ''' that is blank or only spaces. It activates that cell so the user lands on it. An empty grid
    ''' returns True.
    ''' </summary>
    Private Function NameGridComplete() As Boolean
        Dim i As Short
        Dim sTxt As String
        NameGridComplete = True
        ' Stopping with Exit For means only the first missing name is reported, even when several
        ' rows are blank.
        For i = 0 To grdName.Rows.Count - 1
            sTxt = grdName.Rows(i).Cells(2).Text
            sTxt = Replace(sTxt, " ", "")
            If sTxt = String.Empty Then
                NameGridComplete = False
                grdName.Rows(i).Cells(2).Activate()
                MsgBox("Name has to be specified.", MsgBoxStyle.OkOnly, "Reactions model wizard")
                Exit For
            End If
        Next i
    End Function

    Private Sub grdName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdName.KeyDown
        ' Key handling for the grid is passed to the shared helper in WizardUtil, so this grid
        ' behaves like the wizard's other grids.
        WizardUtil.ControlKeyDownEventOfGrid(grdName, e)
    End Sub

    Private Sub grdName_AfterCellUpdate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdName.AfterCellUpdate
        ' Edits written by code while bInitial is set are skipped, including the restore below.
        If bInitial Then Return

        Dim sName As String = e.Cell.Text.Replace(" ", "")
        ' Grid rows count from 0 while the class collection is indexed from 1 here, so row 0
        ' updates KinCls item 1.
        Dim i As Integer = e.Cell.Row.Index + 1
        If CheckValidation(sName, i) Then
            ' The class receives the space-free name, while the cell keeps the text as the user
            ' typed it.
            MyKinModule.KinCls.Item(i).Name = sName
        Else
            ' A rejected name puts the cell's original value back. bInitial is set around the
            ' restore so this handler ignores the update that the restore raises.
            bInitial = True
            e.Cell.Value = e.Cell.OriginalValue
            bInitial = False
        End If
    End Sub
End Class
