' Validates a proposed reaction-class name and runs two count-and-edit panels: one for the class
' picked in CboClass_0 (class non-distributed and distributed items) and one for the class picked
' in CboClass_1 (reaction items). Picking a class in a combo looks it up in MyKinModule.KinCls,
' stores it in objKinCls0 or objKinCls1, and loads its collection counts into the spinners while
' bInitial is set. Each spinner's ValueChanged handler enforces variables >= equations, then
' resizes the matching collection through WizardUtil.InitVars or InitEqns, using a name prefix
' built from the selected class name. The Edit buttons open WizardUtil editor forms on those same
' collections. Every spinner and button handler reads objKinCls0 or objKinCls1, so a class must be
' selected in the matching combo before they are used.
Option Strict Off
Option Explicit On

Partial Friend Class frmWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every check passes. The name must be non-empty and at most 12
    ''' characters, must not start with a digit or underscore, and must not match another grid row
    ''' ignoring case. It must also not collide with any of six structure or model names derived
    ''' from it in ACMSim. The first failing check shows a message box and returns False, so later
    ''' checks never run.
    ''' </summary>
    Private Function CheckValidation(ByVal strValue As String, ByVal NumRow As Integer) As Boolean
        Dim strMsg As String
        ' i is a Short, so the loop below relies on the grid having fewer than 32768 rows.
        Dim i As Short
        Dim strCheckFormName As String

        If strValue = "" Then
            MsgBox("Name has to be specified.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            CheckValidation = False
            Exit Function
        End If

        ' For example, a 12-character name such as "ABCDEFGHIJKL" passes, while a 13-character
        ' name fails here.
        If Len(strValue) > 12 Then
            MsgBox("Name can not be longer than 12 characters.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            CheckValidation = False
            Exit Function
        End If

        ' Substring(0, 1) cannot fail here because the empty-string check above already exited.
        ' For example, "2Ox" and "_Ox" are rejected, while "Ox2" passes.
        If (IsNumeric(strValue.Substring(0, 1))) Or (strValue.Substring(0, 1) = "_") Then
            MsgBox("Name should start with an alphabetic character.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            CheckValidation = False
            Exit Function
        End If

        ' NumRow is treated as a 1-based row number: row NumRow-1 is skipped so a row being
        ' renamed does not clash with its own current name. If NumRow is 0, no row is skipped.
        For i = 0 To grdName.Rows.Count - 1
            If i <> NumRow - 1 Then
                ' CompareMethod.Text makes the match case-insensitive, so "ox" is reported as a
                ' duplicate of an existing "Ox".
                If StrComp(grdName.Rows(i).Cells("Name").Text, strValue, CompareMethod.Text) = 0 Then
                    MsgBox("Name: " & strValue & " already exists.", MsgBoxStyle.OkOnly, "Reactions model wizard")
                    CheckValidation = False
                    Exit Function
                End If
            End If
        Next i

        'make sure no structures etc exist
        strCheckFormName = strValue & "ClsParam"
        ' Six derived names are checked in turn: ClsParam and RxnParam are reported as structures,
        ' and ClsND, ClsDist, RxnND and RxnRate as models. For example, the name "Ox" is rejected
        ' if "OxClsParam" already exists in ACMSim.
        If WizardUtil.CheckModelExist(ACMSim, strCheckFormName) = True Then
            strMsg = "Reaction class """ & strValue & """ may already exist." & vbCrLf & "(Structure """ & strCheckFormName & """ already exists.)" & vbCrLf & "Please enter another name."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            CheckValidation = False
            Exit Function
        End If


        ' The same probe, for the reaction parameter structure name.
        strCheckFormName = strValue & "RxnParam"
        If WizardUtil.CheckModelExist(ACMSim, strCheckFormName) = True Then
            strMsg = "Reaction class """ & strValue & """ may already exist." & vbCrLf & "(Structure """ & strCheckFormName & """ already exists.)" & vbCrLf & "Please enter another name."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            CheckValidation = False
            Exit Function
        End If

        ' From here on the message says "Model" rather than "Structure", matching the kind of name
        ' being probed.
        strCheckFormName = strValue & "ClsND"
        If WizardUtil.CheckModelExist(ACMSim, strCheckFormName) = True Then
            strMsg = "Reaction class """ & strValue & """ may already exist." & vbCrLf & "(Model """ & strCheckFormName & """ already exists.)" & vbCrLf & "Please enter another name."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            CheckValidation = False
            Exit Function
        End If

        strCheckFormName = strValue & "ClsDist"
        If WizardUtil.CheckModelExist(ACMSim, strCheckFormName) = True Then
            strMsg = "Reaction class """ & strValue & """ may already exist." & vbCrLf & "(Model """ & strCheckFormName & """ already exists.)" & vbCrLf & "Please enter another name."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            CheckValidation = False
            Exit Function
        End If

        strCheckFormName = strValue & "RxnND"
        If WizardUtil.CheckModelExist(ACMSim, strCheckFormName) = True Then
            strMsg = "Reaction class """ & strValue & """ may already exist." & vbCrLf & "(Model """ & strCheckFormName & """ already exists.)" & vbCrLf & "Please enter another name."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            CheckValidation = False
            Exit Function
        End If

        strCheckFormName = strValue & "RxnRate"
        If WizardUtil.CheckModelExist(ACMSim, strCheckFormName) = True Then
            strMsg = "Reaction class """ & strValue & """ may already exist." & vbCrLf & "(Model """ & strCheckFormName & """ already exists.)" & vbCrLf & "Please enter another name."
            MsgBox(strMsg, MsgBoxStyle.OkOnly, "Reactions model wizard")
            CheckValidation = False
            Exit Function
        End If


        ' Reached only when the name passed every check above.
        CheckValidation = True
    End Function

	''' <summary>
	''' Loads the selected class into the class panel and enables each Edit button only when its
	''' collection is non-empty.
	''' </summary>
	Private Sub CboClass_0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboClass_0.SelectedIndexChanged
		If CStr(CboClass_0.SelectedItem).Trim = String.Empty Then Exit Sub
        strCls0Selected = CboClass_0.SelectedItem
		
		' objKinCls0 is set before any spinner is touched because NUDCls4_ValueChanged, which has
		' no bInitial guard, fires during the loading below and dereferences it.
		objKinCls0 = MyKinModule.KinCls.Item(strCls0Selected)
		' bInitial keeps the count rules quiet while the chosen class's counts are loaded one by one.
		bInitial = True
		' Besides silencing the count rules, bInitial stops the guarded handlers from calling
		' InitVars/InitEqns, so loading a class does not rebuild its existing collections.
		' NumericUpDown.Value throws if a count falls outside the spinner's Minimum/Maximum.
		NUDCls0.Value = objKinCls0.NDCls.Var.Count
		NUDCls1.Value = objKinCls0.NDCls.Eqn.Count
		NUDCls2.Value = objKinCls0.DistCls.Var.Count
		NUDCls3.Value = objKinCls0.DistCls.Eqn.Count
		NUDCls4.Value = objKinCls0.NDCls.Param.Count
		bInitial = False

        ' Reads the displayed Text rather than Value, so the button state follows the count just
        ' loaded: zero disables editing, anything else enables it.
        If CDbl(NUDCls0.Text) = 0 Then
            CommandClsEdit0.Enabled = False
        Else
            CommandClsEdit0.Enabled = True
        End If

        If CDbl(NUDCls1.Text) = 0 Then
            CommandClsEdit1.Enabled = False
        Else
            CommandClsEdit1.Enabled = True
        End If

        If CDbl(NUDCls2.Text) = 0 Then
            CommandClsEdit2.Enabled = False
        Else
            CommandClsEdit2.Enabled = True
        End If

        If CDbl(NUDCls3.Text) = 0 Then
            CommandClsEdit3.Enabled = False
        Else
            CommandClsEdit3.Enabled = True
        End If

        If CDbl(NUDCls4.Text) = 0 Then
            CommandClsEdit4.Enabled = False
        Else
            CommandClsEdit4.Enabled = True
        End If
    End Sub

    Private Sub NUDCls4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDCls4.ValueChanged
        WizardUtil.InitVars(objKinCls0.NDCls.Param, strCls0Selected & "ClsStruct", CShort(Val(NUDCls4.Value)))

        ' A positive count moves focus to the Edit button so the user can go straight to filling
        ' in the items. Zero keeps focus on the spinner.
        If Val(NUDCls4.Value) > 0 Then
            CommandClsEdit4.Enabled = True
            CommandClsEdit4.Focus()
        Else
            CommandClsEdit4.Enabled = False
            NUDCls4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enforces non-distributed variables &gt;= equations. For example, with 3 equations, lowering
    ''' variables to 2 shows the message and resets the value to 3. That reset fires this handler
    ''' again, which now passes and calls InitVars with 3. The Return stops the first call from
    ''' resizing to 2.
    ''' </summary>
    Private Sub NUDCls0_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDCls0.ValueChanged
        If bInitial Then Exit Sub
        If Val(NUDCls1.Value) > Val(NUDCls0.Value) Then
            MsgBox("Number of class non-distributed variables has to be greater than or equal to that of class non-distributed equations.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            NUDCls0.Value = NUDCls1.Value
            Return
        End If


        ' Variables and equations for the non-distributed class part share the prefix
        ' "<class>ClsND".
        WizardUtil.InitVars(objKinCls0.NDCls.Var, strCls0Selected & "ClsND", CShort(Val(NUDCls0.Value)))
        If Val(NUDCls0.Value) > 0 Then
            CommandClsEdit0.Enabled = True
            CommandClsEdit0.Focus()
        Else
            CommandClsEdit0.Enabled = False
            NUDCls0.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The mirror rule: with 3 variables, raising equations to 4 resets them to 3. The re-entrant
    ''' call then runs InitEqns with 3.
    ''' </summary>
    Private Sub NUDCls1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDCls1.ValueChanged
        If bInitial Then Exit Sub
        If Val(NUDCls1.Value) > Val(NUDCls0.Value) Then
            MsgBox("Number of class non-distributed equations can not exceed that of class non-distributed variables.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            NUDCls1.Value = NUDCls0.Value
            Return
        End If

        WizardUtil.InitEqns(objKinCls0.NDCls.Eqn, strCls0Selected & "ClsND", CShort(Val(NUDCls1.Value)))
        If Val(NUDCls1.Value) > 0 Then
            CommandClsEdit1.Enabled = True
            CommandClsEdit1.Focus()
        Else
            CommandClsEdit1.Enabled = False
            NUDCls1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same variables &gt;= equations rule for the distributed class part, whose collections use
    ''' the prefix "&lt;class&gt;ClsDist".
    ''' </summary>
    Private Sub NUDCls2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDCls2.ValueChanged
        If bInitial Then Exit Sub
        If Val(NUDCls3.Value) > Val(NUDCls2.Value) Then
            MsgBox("Number of class distributed variables has to be greater than or equal to that of class distributed equations.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            NUDCls2.Value = NUDCls3.Value
            Return
        End If

        WizardUtil.InitVars(objKinCls0.DistCls.Var, strCls0Selected & "ClsDist", CShort(Val(NUDCls2.Value)))
        If Val(NUDCls2.Value) > 0 Then
            CommandClsEdit2.Enabled = True
            CommandClsEdit2.Focus()
        Else
            CommandClsEdit2.Enabled = False
            NUDCls2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Exit Sub here has the same effect as Return in the sibling handlers: the re-entrant call
    ''' triggered by the reset does the resize.
    ''' </summary>
    Private Sub NUDCls3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDCls3.ValueChanged
        If bInitial Then Exit Sub
        If Val(NUDCls3.Value) > Val(NUDCls2.Value) Then
            MsgBox("Number of class distributed equations can not exceed that of class distributed variables.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            NUDCls3.Value = NUDCls2.Value
            Exit Sub
        End If

        WizardUtil.InitEqns(objKinCls0.DistCls.Eqn, strCls0Selected & "ClsDist", CShort(Val(NUDCls3.Value)))
        If Val(NUDCls3.Value) > 0 Then
            CommandClsEdit3.Enabled = True
            CommandClsEdit3.Focus()
        Else
            CommandClsEdit3.Enabled = False
            NUDCls3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Opens the structure editor on the parameter collection of the class currently in objKinCls0.
    ''' The button is enabled only while that count is above zero.
    ''' </summary>
    Private Sub CommandClsEdit4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandClsEdit4.Click
        WizardUtil.InvokeFormStruct("Declare class global structure variables", objKinCls0.NDCls.Param, 225)
    End Sub

    ''' <summary>
    ''' Opens the variable editor on the class non-distributed variables.
    ''' </summary>
    Private Sub CommandClsEdit0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandClsEdit0.Click
        WizardUtil.InvokeFormVar("Declare class non-distributed variables", objKinCls0.NDCls.Var, 225)
    End Sub

    ''' <summary>
    ''' Equation editors are given 221 for the class panel, where the variable and structure editors
    ''' get 225.
    ''' </summary>
    Private Sub CommandClsEdit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandClsEdit1.Click
        WizardUtil.InvokeFormEditName("Declare class non-distributed equations", objKinCls0.NDCls.Eqn, 221)
    End Sub

    ''' <summary>
    ''' Opens the variable editor on the class distributed variables.
    ''' </summary>
    Private Sub CommandClsEdit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandClsEdit2.Click
        WizardUtil.InvokeFormVar("Declare class distributed variables", objKinCls0.DistCls.Var, 225)
    End Sub

    ''' <summary>
    ''' Opens the equation-name editor on the class distributed equations.
    ''' </summary>
    Private Sub CommandClsEdit3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandClsEdit3.Click
        WizardUtil.InvokeFormEditName("Declare class distributed equations", objKinCls0.DistCls.Eqn, 221)
    End Sub

	''' <summary>
	''' Mirror of CboClass_0_SelectedIndexChanged for the reaction panel. It loads NDRxn and DistRxn
	''' counts from the class picked here into the NUDRxn spinners, with bInitial set in the same
	''' way.
	''' </summary>
	Private Sub CboClass_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboClass_1.SelectedIndexChanged
		If CStr(CboClass_1.SelectedItem).Trim = String.Empty Then Exit Sub
        strCls1Selected = CboClass_1.SelectedItem
		
		' objKinCls1 must be assigned before the spinners change, because NUDRxn4_ValueChanged is
		' unguarded and reads it during the load.
		objKinCls1 = MyKinModule.KinCls.Item(strCls1Selected)
		
        bInitial = True
        NUDRxn0.Value = objKinCls1.NDRxn.Var.Count
		NUDRxn1.Value = objKinCls1.NDRxn.Eqn.Count
		NUDRxn2.Value = objKinCls1.DistRxn.Var.Count
		NUDRxn3.Value = objKinCls1.DistRxn.Eqn.Count
		NUDRxn4.Value = objKinCls1.NDRxn.Param.Count
		bInitial = False

        ' Enables each reaction Edit button only when its loaded count is non-zero.
        If CDbl(NUDRxn0.Text) = 0 Then
            CommandRxnEdit0.Enabled = False
        Else
            CommandRxnEdit0.Enabled = True
        End If

        If CDbl(NUDRxn1.Text) = 0 Then
            CommandRxnEdit1.Enabled = False
        Else
            CommandRxnEdit1.Enabled = True
        End If

        If CDbl(NUDRxn2.Text) = 0 Then
            CommandRxnEdit2.Enabled = False
        Else
            CommandRxnEdit2.Enabled = True
        End If

        If CDbl(NUDRxn3.Text) = 0 Then
            CommandRxnEdit3.Enabled = False
        Else
            CommandRxnEdit3.Enabled = True
        End If

        If CDbl(NUDRxn4.Text) = 0 Then
            CommandRxnEdit4.Enabled = False
        Else
            CommandRxnEdit4.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Resizes the reaction parameter collection under the prefix "&lt;class&gt;RxnStruct". Like
    ''' NUDCls4, it runs even while bInitial is set.
    ''' </summary>
    Private Sub NUDRxn4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDRxn4.ValueChanged
        WizardUtil.InitVars(objKinCls1.NDRxn.Param, strCls1Selected & "RxnStruct", CShort(Val(NUDRxn4.Value)))
        If Val(NUDRxn4.Value) > 0 Then
            CommandRxnEdit4.Enabled = True
            CommandRxnEdit4.Focus()
        Else
            CommandRxnEdit4.Enabled = False
            NUDRxn4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reaction non-distributed variables must be &gt;= equations. A violating value is reset to
    ''' the equation count, and the re-entrant call then performs the resize.
    ''' </summary>
    Private Sub NUDRxn0_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDRxn0.ValueChanged
        If bInitial Then Exit Sub
        If Val(NUDRxn1.Value) > Val(NUDRxn0.Value) Then
            MsgBox("Number of reaction non-distributed variables has to be greater than or equal to that of reaction non-distributed equations.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            NUDRxn0.Value = NUDRxn1.Value
            Return
        End If

        ' Reaction non-distributed variables and equations share the prefix "<class>RxnND".
        WizardUtil.InitVars(objKinCls1.NDRxn.Var, strCls1Selected & "RxnND", CShort(Val(NUDRxn0.Value)))
        If Val(NUDRxn0.Value) > 0 Then
            CommandRxnEdit0.Enabled = True
            CommandRxnEdit0.Focus()
        Else
            CommandRxnEdit0.Enabled = False
            NUDRxn0.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Mirror rule: reaction non-distributed equations are clamped down to the variable count.
    ''' </summary>
    Private Sub NUDRxn1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDRxn1.ValueChanged
        If bInitial Then Exit Sub
        If Val(NUDRxn1.Value) > Val(NUDRxn0.Value) Then
            MsgBox("Number of reaction non-distributed equations can not exceed that of reaction non-distributed variables.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            NUDRxn1.Value = NUDRxn0.Value
            Return
        End If

        WizardUtil.InitEqns(objKinCls1.NDRxn.Eqn, strCls1Selected & "RxnND", CShort(Val(NUDRxn1.Value)))
        If Val(NUDRxn1.Value) > 0 Then
            CommandRxnEdit1.Enabled = True
            CommandRxnEdit1.Focus()
        Else
            CommandRxnEdit1.Enabled = False
            NUDRxn1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reaction distributed variables must be &gt;= equations. Both collections use the prefix
    ''' "&lt;class&gt;RxnDist".
    ''' </summary>
    Private Sub NUDRxn2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDRxn2.ValueChanged
        If bInitial Then Exit Sub
        If Val(NUDRxn3.Value) > Val(NUDRxn2.Value) Then
            MsgBox("Number of reaction distributed variables has to be greater than or equal to that of reaction distributed equations.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            NUDRxn2.Value = NUDRxn3.Value
            Return
        End If

        WizardUtil.InitVars(objKinCls1.DistRxn.Var, strCls1Selected & "RxnDist", CShort(Val(NUDRxn2.Value)))
        If Val(NUDRxn2.Value) > 0 Then
            CommandRxnEdit2.Enabled = True
            CommandRxnEdit2.Focus()
        Else
            CommandRxnEdit2.Enabled = False
            NUDRxn2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clamps reaction distributed equations to the variable count. The value reset re-enters this
    ''' handler, which then calls InitEqns.
    ''' </summary>
    Private Sub NUDRxn3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDRxn3.ValueChanged
        If bInitial Then Exit Sub
        If Val(NUDRxn3.Value) > Val(NUDRxn2.Value) Then
            MsgBox("Number of reaction distributed equations can not exceed that of reaction distributed variables.", MsgBoxStyle.OkOnly, "Reactions model wizard")
            NUDRxn3.Value = NUDRxn2.Value
            Return
        End If

        WizardUtil.InitEqns(objKinCls1.DistRxn.Eqn, strCls1Selected & "RxnDist", CShort(Val(NUDRxn3.Value)))
        If Val(NUDRxn3.Value) > 0 Then
            CommandRxnEdit3.Enabled = True
            CommandRxnEdit3.Focus()
        Else
            CommandRxnEdit3.Enabled = False
            NUDRxn3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Opens the structure editor on the parameter collection of the class in objKinCls1, not
    ''' objKinCls0.
    ''' </summary>
    Private Sub CommandRxnEdit4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandRxnEdit4.Click
        WizardUtil.InvokeFormStruct("Declare Reaction global structure variables", objKinCls1.NDRxn.Param, 225)
    End Sub

    ''' <summary>
    ''' Opens the variable editor on the reaction non-distributed variables.
    ''' </summary>
    Private Sub CommandRxnEdit0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandRxnEdit0.Click
        WizardUtil.InvokeFormVar("Declare reaction non-distributed variables", objKinCls1.NDRxn.Var, 225)
    End Sub

    Private Sub CommandRxnEdit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandRxnEdit1.Click
        ' Reaction equation editors are given 222, where the class panel passes 221.
        WizardUtil.InvokeFormEditName("Declare reaction non-distributed equations", objKinCls1.NDRxn.Eqn, 222)
    End Sub

    Private Sub CommandRxnEdit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandRxnEdit2.Click
        ' Opens the variable editor on the reaction distributed variables.
        WizardUtil.InvokeFormVar("Declare reaction distributed variables", objKinCls1.DistRxn.Var, 225)
    End Sub

    Private Sub CommandRxnEdit3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommandRxnEdit3.Click
        ' Opens the equation-name editor on the reaction distributed equations of the class in
        ' objKinCls1.
        WizardUtil.InvokeFormEditName("Declare reaction distributed equations", objKinCls1.DistRxn.Eqn, 222)
    End Sub
End Class
