' Lets the user pick a kinetic module by its ID, checks that every model the module needs exists
' in an ACM simulation, and then compiles those models in a fixed order. The caller must hand in
' the simulation through SetACMSim first. Validating the ID box strips spaces, rejects an empty ID
' or ART, and checks eight module-level models. It then checks four per-class models for each
' class that FindKinClass reports, and keeps those class names in KinClass. The compile button
' builds the same names from the ID and KinClass, passes each to compileType, and stops at the
' first failure.
Imports AspenCustomModelerLibrary

Friend Class FrmCompile
	'accept ACM Simulation as input.
	Dim ACMSim As AspenModelerSimulation
	''' <summary>
	''' Class names filled by TxtID_Validating through FindKinClass and read by CmdCompile_Click;
	''' the Collection is 1-based, so both loops run from 1 to Count, and while it is empty those
	''' loops run zero times.
	''' </summary>
	Dim KinClass As New Collection
	
	
	'Sub Form passes ACM simulation to the corresponding sub form frmFindKin
	'to process.
	
	Sub SetACMSim(ByVal inACMSim As AspenModelerSimulation)
		' ACMSim stays Nothing until this runs, and both the validation and the compile handlers
		' pass it on or call through it, so this must come before the ID is validated or compiled.
		ACMSim = inACMSim
		
		'Set the Simulation for WizardUtil
		Call SetACMSimulation(inACMSim)
		
	End Sub
	
    ' Mono's Form.Close validates every child control; closing the dialog validates none, as on
    ' Windows.
    Public Overrides Function ValidateChildren() As Boolean
        Return True
    End Function

    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
        ' Closes the form without compiling; the ValidateChildren override keeps closing from
        ' running the ID checks.
        Me.Close()
	End Sub
	
	'Use ACM Simulation object's .CompileType() method to compile all
	'the models created by the wizard.
	Private Sub CmdCompile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCompile.Click
		Dim MsgString As String
		Dim Index As Short
		' Holds the name of the model being compiled, set just before each compileType call, so
		' the error handler can report exactly which model failed.
		Dim MTypeName As String
		' Error 16389 points to the Simulation Messages window below; any other error shows its
		' description.
		On Error GoTo ErrHandler
		
		'compile the big "super" models.
		MTypeName = TxtID.Text & "ModNDModel"
		' For an ID of M1 this compiles M1ModNDModel, then M1ModDistModel; every name here is the
		' ID or a class name with a fixed suffix, the same names TxtID_Validating checks.
		ACMSim.compileType(MTypeName)
		
		MTypeName = TxtID.Text & "ModDistModel"
		ACMSim.compileType(MTypeName)
		
		'compile the model class in each phase. (The kinetics model and New
		'distribution model.)
		For Index = 1 To KinClass.Count()
			' Each per-class group is compiled before the union model of the same kind: ClsNDModel
			' before ClsNDModelUnion, ClsDistModel before ClsDistModelUnion, RxnNDModel before
			' RxnNDModelUnion.
			MTypeName = KinClass.Item(Index) & "ClsNDModel"
			ACMSim.compileType(MTypeName)
		Next 
		
		MTypeName = TxtID.Text & "ClsNDModelUnion"
		ACMSim.compileType(MTypeName)
		
		For Index = 1 To KinClass.Count()
			MTypeName = KinClass.Item(Index) & "ClsDistModel"
			ACMSim.compileType(MTypeName)
		Next 
		
		MTypeName = TxtID.Text & "ClsDistModelUnion"
		ACMSim.compileType(MTypeName)
		
		For Index = 1 To KinClass.Count()
			MTypeName = KinClass.Item(Index) & "RxnNDModel"
			ACMSim.compileType(MTypeName)
		Next 
		
		MTypeName = TxtID.Text & "RxnNDModelUnion"
		ACMSim.compileType(MTypeName)
		
		For Index = 1 To KinClass.Count()
			' RxnRateModel has no union of its own; after this loop come RxnDistModelUnion,
			' RxnCfgModel and RxnModel, which finish the twelve kinds of name also checked in
			' validation.
			MTypeName = KinClass.Item(Index) & "RxnRateModel"
			ACMSim.compileType(MTypeName)
		Next 
		
		MTypeName = TxtID.Text & "RxnDistModelUnion"
		ACMSim.compileType(MTypeName)
		
		MTypeName = TxtID.Text & "RxnCfgModel"
		ACMSim.compileType(MTypeName)
		
		MTypeName = TxtID.Text & "RxnModel"
		ACMSim.compileType(MTypeName)
		
		' Reached only if every compileType call returned without raising an error.
		MsgString = "All models in kinetic module """ & TxtID.Text & """ have been successfully compiled."
		MsgBox(MsgString, MsgBoxStyle.Information, "Compile Kinetic Module")
		
		Exit Sub
		
ErrHandler: 
		' Any error jumps here and no further models are compiled; models compiled before the
		' failure are not undone.
		Select Case Err.Number
			Case 16389
				MsgString = "Error in compiling """ & MTypeName & """" & Chr(13) & Chr(10) & "Check ACM Simulation Messages window for details."
				MsgBox(MsgString, MsgBoxStyle.Critical, "Compiling Kinetic Module")
				Exit Sub
			Case Else
				' For all other errors the message shows Err.Description; execution then falls
				' through to End Sub.
				MsgString = "Error in compiling """ & MTypeName & """" & Chr(13) & Chr(10) & Err.Description
				MsgBox(MsgString, MsgBoxStyle.Critical, "Compiling Kinetic Module")
		End Select
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call ShowHtmlHelp(208)
	End Sub
	
	Private Sub TxtID_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtID.KeyDown
		' Escape, Up and Down are matched but do nothing; only Enter acts.
		Dim KeyCode As Short = eventArgs.KeyCode
		
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Escape 'press "ESC" key
			Case System.Windows.Forms.Keys.Enter 'press "Enter" key
				' Calls the validation handler directly with a new CancelEventArgs, so its Cancel
				' result is thrown away. On success focus still moves to the Compile button; on
				' failure the message box shows and the text is selected.
				Call TxtID_Validating(TxtID, New System.ComponentModel.CancelEventArgs(False))
			Case System.Windows.Forms.Keys.Up
			Case System.Windows.Forms.Keys.Down
		End Select
	End Sub
	
	Private Sub TxtID_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtID.KeyPress
		' Keys.Enter is 13 and Keys.Escape is 27, the same as the character codes of carriage
		' return and escape, so comparing the character code against these key values catches both
		' keys.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Select Case KeyAscii
			Case System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.Escape
				KeyAscii = 0
		End Select
		' Writing Chr(0) back and setting Handled keeps the text box from acting on Enter or
		' Escape itself; other characters are written back unchanged.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

    Private Sub TxtID_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TxtID.Validating
        ' Works on a local copy of the Cancel flag, and every failure path jumps to EventExitSub,
        ' which copies it back so the focus cannot leave the box.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim Index As Short
        Dim ModName As String
        Dim MsgString As String

		'Remove any spaces entered by users.
		TxtID.Text = Replace(TxtID.Text, " ", "")

        ' Checked after spaces are removed, so an ID of only spaces also fails here.
        If TxtID.Text = "" Then
            Cancel = True
            MsgString = "Module ID has to be provided."
            MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
            ' Selecting the whole text on each failure lets the user's next keystrokes replace the
            ' rejected ID.
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            GoTo EventExitSub
        End If

        '"ART" is not a valid module ID
        If StrComp(TxtID.Text, "ART", CompareMethod.Text) = 0 Then
            Cancel = True
            MsgString = """ART"" is the ART built-in module, can not be re-compiled." & ControlChars.CrLf & "Please enter another ID."
            MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            GoTo EventExitSub
        End If

        'Check if the model the user specify has been created by the ART wizard.
        'Check module itself.
        ModName = TxtID.Text & "ModNDModel"
        ' The eight module-level names are checked in turn, and the first missing one stops the
        ' check and is named in the message. For example, with ID M1 and no M1RxnCfgModel, the
        ' first six pass and the message names M1RxnCfgModel.
        If CheckModelExist(ACMSim, ModName) = False Then
            Cancel = True
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            MsgString = "Kinetic Module """ & TxtID.Text & """ does not exist or is internally inconsistent. (Can not find model """ & ModName & """.)" & ControlChars.CrLf & "Please enter another ID."
            MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
            GoTo EventExitSub
        End If

        ModName = TxtID.Text & "ModDistModel"
        If CheckModelExist(ACMSim, ModName) = False Then
            Cancel = True
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            MsgString = "Kinetic Module """ & TxtID.Text & """ does not exist or is internally inconsistent. (Can not find model """ & ModName & """.)" & ControlChars.CrLf & "Please enter another ID."
            MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
            GoTo EventExitSub
        End If
        'Check kinetic phase class model.
        ModName = TxtID.Text & "ClsNDModelUnion"
        If CheckModelExist(ACMSim, ModName) = False Then
            Cancel = True
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            MsgString = "Kinetic Module """ & TxtID.Text & """ does not exist or is internally inconsistent. (Can not find model """ & ModName & """.)" & ControlChars.CrLf & "Please enter another ID."
            MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
            GoTo EventExitSub
        End If

        'Check new phase class model.
        ModName = TxtID.Text & "ClsDistModelUnion"
        If CheckModelExist(ACMSim, ModName) = False Then
            Cancel = True
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            MsgString = "Kinetic Module """ & TxtID.Text & """ does not exist or is internally inconsistent. (Can not find model """ & ModName & """.)" & ControlChars.CrLf & "Please enter another ID."
            MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
            GoTo EventExitSub
        End If

        'Check "super" reaction models.
        ModName = TxtID.Text & "RxnNDModelUnion"
        If CheckModelExist(ACMSim, ModName) = False Then
            Cancel = True
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            MsgString = "Kinetic Module """ & TxtID.Text & """ does not exist or is internally inconsistent. (Can not find model """ & ModName & """.)" & ControlChars.CrLf & "Please enter another ID."
            MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
            GoTo EventExitSub
        End If

        ModName = TxtID.Text & "RxnDistModelUnion"
        If CheckModelExist(ACMSim, ModName) = False Then
            Cancel = True
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            MsgString = "Kinetic Module """ & TxtID.Text & """ does not exist or is internally inconsistent. (Can not find model """ & ModName & """.)" & ControlChars.CrLf & "Please enter another ID."
            MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
            GoTo EventExitSub
        End If

        'Check configuration model 
        ModName = TxtID.Text & "RxnCfgModel"
        If CheckModelExist(ACMSim, ModName) = False Then
            Cancel = True
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            MsgString = "Kinetic Module """ & TxtID.Text & """ does not exist or is internally inconsistent. (Can not find model """ & ModName & """.)" & ControlChars.CrLf & "Please enter another ID."
            MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
            GoTo EventExitSub
        End If

        ModName = TxtID.Text & "RxnModel"
        If CheckModelExist(ACMSim, ModName) = False Then
            Cancel = True
            TxtID.SelectionStart = 0
            TxtID.SelectionLength = Len(TxtID.Text)
            MsgString = "Kinetic Module """ & TxtID.Text & """ does not exist or is internally inconsistent. (Can not find model """ & ModName & """.)" & ControlChars.CrLf & "Please enter another ID."
            MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
            GoTo EventExitSub
        End If


        'Check more
        ' Validation runs again on Enter and on leaving the box, so the classes are read afresh.
        KinClass.Clear()
        ' FindKinClass gets the ID and adds class names to KinClass. Clearing first keeps names
        ' from an earlier run from piling up in the collection.
        Call FindKinClass(ACMSim, TxtID.Text, KinClass)

        ' For each class name four models must exist: ClsNDModel, ClsDistModel, RxnNDModel and
        ' RxnRateModel. These match the four per-class loops in CmdCompile_Click.
        For Index = 1 To KinClass.Count()
            ModName = KinClass.Item(Index) & "ClsNDModel"
            If CheckModelExist(ACMSim, ModName) = False Then
                Cancel = True
                TxtID.SelectionStart = 0
                TxtID.SelectionLength = Len(TxtID.Text)
                MsgString = "Kinetic Module """ & TxtID.Text & """ does not exist or is internally inconsistent. (Can not find model """ & ModName & """.)" & ControlChars.CrLf & "Please enter another ID."
                MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
                GoTo EventExitSub
            End If

            ModName = KinClass.Item(Index) & "ClsDistModel"
            If CheckModelExist(ACMSim, ModName) = False Then
                Cancel = True
                TxtID.SelectionStart = 0
                TxtID.SelectionLength = Len(TxtID.Text)
                MsgString = "Kinetic Module """ & TxtID.Text & """ does not exist or is internally inconsistent. (Can not find model """ & ModName & """.)" & ControlChars.CrLf & "Please enter another ID."
                MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
                GoTo EventExitSub
            End If

            ModName = KinClass.Item(Index) & "RxnNDModel"
            If CheckModelExist(ACMSim, ModName) = False Then
                Cancel = True
                TxtID.SelectionStart = 0
                TxtID.SelectionLength = Len(TxtID.Text)
                MsgString = "Kinetic Module """ & TxtID.Text & """ does not exist or is internally inconsistent. (Can not find model """ & ModName & """.)" & ControlChars.CrLf & "Please enter another ID."
                MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
                GoTo EventExitSub
            End If

            ModName = KinClass.Item(Index) & "RxnRateModel"
            If CheckModelExist(ACMSim, ModName) = False Then
                Cancel = True
                TxtID.SelectionStart = 0
                TxtID.SelectionLength = Len(TxtID.Text)
                MsgString = "Kinetic Module """ & TxtID.Text & """ does not exist or is internally inconsistent. (Can not find model """ & ModName & """.)" & ControlChars.CrLf & "Please enter another ID."
                MsgBox(MsgString, MsgBoxStyle.OkOnly, "Reactions model wizard")
                GoTo EventExitSub
            End If
        Next

        ' Reached only when every check passed, so Cancel is still unchanged and focus moves on to
        ' the Compile button.
        CmdCompile.Focus()
EventExitSub:
        ' Every path ends here, both success and each GoTo on failure, so the computed Cancel flag
        ' is always written back to the event.
        eventArgs.Cancel = Cancel
    End Sub
End Class
