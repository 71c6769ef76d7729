Imports KINPROCLib

''' <summary>
''' Drives the seven-step reaction model wizard and the template generation behind it. Wizard tests
''' give DialogDriver a sequence of handlers run in order. The first handler stores frmWizard in W
''' so later ones reuse it, and each step's values are set before btnNext. The remaining tests call
''' WizardUtil directly to check which templates GenerateTemplate writes, where it stops after a
''' failed write, and how the Init helpers resize collections.
''' </summary>
<TestFixture> Public Class WizardTests
    Inherits SimulationFixture

    ''' <summary>
    ''' Registers an existing type with an empty model body, so wizard checks find that name taken.
    ''' </summary>
    Private Sub AddType(ByVal Name As String)
        Sim.CreateType(Name, "Model " & Name & vbCrLf & "End", "Existing")
    End Sub

    ''' <summary>
    ''' Focus moves into the box and then on to Next, so any check tied to leaving the box runs.
    ''' Callers read ActiveControl afterwards to see whether focus was sent back.
    ''' </summary>
    Private Shared Sub EnterID(ByVal W As frmWizard, ByVal ID As String)
        W.TxtID.Focus()
        W.TxtID.Text = ID
        W.btnNext.Focus()
    End Sub

    ''' <summary>
    ''' Walks all seven steps: ID Kin1, two module non-distributed variables with the first renamed
    ''' Temp, classes Cat and Hom, one class and one reaction variable, then Finish and confirm.
    ''' </summary>
    <Test> Public Sub FinishWritesTheTemplatesOfATwoClassModule()
        Dim W As frmWizard = Nothing
        Dim Captions As New List(Of String)
        Dim Summary As String = Nothing
        Dim Confirmation As String = Nothing
        Dim Help As String = Nothing
        Using Driver As New DialogDriver(
            Sub()
                W = DialogDriver.Find(Of frmWizard)()
                Captions.Add(W.Text)
                ' The Help button and F1 on the form must each print the same topic 217 request,
                ' hence two identical lines.
                Help = DialogDriver.Printed(Sub()
                                                W.btnHelp.PerformClick()
                                                DialogDriver.Press(W, Keys.F1)
                                            End Sub)
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                EnterID(W, "Kin1")
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                ' NUDGlb0 and NUDGlb1 hold the module non-distributed variable and equation
                ' counts; one equation against two variables is allowed.
                W.NUDGlb0.Value = 2
                W.NUDGlb1.Value = 1
                W.CommandGlbEdit0.PerformClick()
            End Sub,
            Sub()
                Dim D As FrmEditVar = DialogDriver.Find(Of FrmEditVar)()
                Captions.Add(D.Text)
                ' Row 0 is the first variable and becomes Temp; the second keeps its default,
                ' Kin1ModNDVar2.
                DialogDriver.TypeInto(D.grdLib, 0, "Name", "Temp")
                D.CommandOK2.PerformClick()
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                ' Two classes; grdName rows 0 and 1 name them Cat and Hom, which later become
                ' template name prefixes.
                W.NUDNcl.Value = 2
                DialogDriver.TypeInto(W.grdName, 0, "Name", "Cat")
                DialogDriver.TypeInto(W.grdName, 1, "Name", "Hom")
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                ' One variable for the first class yields CatClsNDVar1 in the summary; the next
                ' step likewise yields CatRxnNDVar1.
                W.NUDCls0.Value = 1
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                W.NUDRxn0.Value = 1
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                Captions.Add(W.Text)
                ' The summary is read before Finish; it lists variables as name, initial value and
                ' spec, one per line.
                Summary = W.TxtSummary.Text
                W.btnFinish.PerformClick()
            End Sub,
            Sub()
                Dim C As frmConfirm = DialogDriver.Find(Of frmConfirm)()
                Confirmation = C.lblModule.Text & vbLf & C.TxtList.Text
                C.CmdOK.PerformClick()
            End Sub)
            Call New RxnModelProc().RunRxnModelWizard(Sim)
            Assert.That(Driver.Messages, [Is].Empty)
        End Using

        Assert.That(Captions, [Is].EqualTo({"ART Reactions Model Wizard - step 1 of 7", "Declare module non-distributed variables", "ART Reactions Model Wizard - step 7 of 7"}))
        Assert.That(Help, [Is].EqualTo(String.Concat(Enumerable.Repeat("ShowContextHelp ACMLibRef 217" & Environment.NewLine, 2))))
        StringAssert.Contains("Reactions Model ID: Kin1", Summary)
        StringAssert.Contains("Temp, 0, Free" & vbCrLf & "    Kin1ModNDVar2, 0, Free", Summary)
        StringAssert.Contains("CatClsNDVar1, 0, Free", Summary)
        StringAssert.Contains("CatRxnNDVar1, 0, Free", Summary)
        Assert.That(File.ReadAllText(Path.Combine(Folder, "Kin1.Models", "Kin1ModND.txt")), Does.Contain("Temp as realvariable (Free,0);"))
        ' The class parameter union takes every class name as a valid value.
        Assert.That(File.ReadAllText(Path.Combine(Folder, "Kin1.Structures", "Kin1ClsParamUnion.txt")), Does.Contain("RxnClass.Valid + ([""Cat"",""Hom""])"))
        ' Each entry is a folder and file stem; .txt is appended when checking.
        For Each Written As String In {"Kin1.Models/CatClsND", "Kin1.Models/HomRxnRate", "Kin1.Models/Kin1RxnModel", "Kin1.Builtin/Kin1CalcKeq", "Kin1.Information/Kin1CustomInfo"}
            Assert.That(File.Exists(Path.Combine(Folder, Written & ".txt")), Written)
        Next
        ' Compact (checked by default): no module parameters, so no ModParam.
        Assert.That(File.Exists(Path.Combine(Folder, "Kin1.Structures", "Kin1ModParam.txt")), [Is].False)
        ' The confirmation joins lblModule and TxtList with vbLf; TxtList indents each template
        ' name by three spaces and ends with Kin1RxnModel and a CRLF.
        StringAssert.StartsWith("Reactions model: Kin1" & vbLf & "Templates generated:", Confirmation)
        StringAssert.Contains("   CatClsND" & vbCrLf, Confirmation)
        StringAssert.EndsWith("   Kin1RxnModel" & vbCrLf, Confirmation)
        ' Keq = Exp(LnKeq) only in the rigorous branch: the correlation branch has its own capped Keq.
        Dim CalcKeq As String = File.ReadAllText(Path.Combine(Folder, "Kin1.Builtin", "Kin1CalcKeq.txt"))
        Assert.That(CalcKeq.IndexOf("Keq(iRxn) = Exp(LnKeq(iRxn));"), [Is].GreaterThan(CalcKeq.IndexOf("Rigorous")).And.LessThan(CalcKeq.LastIndexOf("   EndIf")))
        ' The GLHHW rate template scales the driving-force term by 1/DrvScale.
        StringAssert.Contains("DrvForceTerm(iRxn) = (1.0/DrvScale)*DFC*PRODUCT", File.ReadAllText(Path.Combine(Folder, "Kin1.Builtin", "Kin1GLHHWRxnRate.txt")))
    End Sub

    <Test> Public Sub ModuleIDChecksRefuseBadAndTakenIDs()
        ' TakenClsParamUnion now exists, so the ID Taken must be refused.
        AddType("TakenClsParamUnion")
        Dim W As frmWizard = Nothing
        Dim Focus As New List(Of String)
        Dim NameShown As New List(Of String)
        Dim Taken As String = Nothing
        Using Driver As New DialogDriver(
            Sub()
                W = DialogDriver.Find(Of frmWizard)()
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                ' Takes reports whether the box accepts a keystroke; of the eight sample
                ' characters only a, Z, 9 and _ get through.
                Taken = String.Concat("aZ9_- .(".Where(Function(c) DialogDriver.Takes(W.TxtID, c)))
                W.TxtID.Text = "Model"
                ' Enter on the reserved ID Model gives the first message.
                DialogDriver.Press(W.TxtID, Keys.Enter)
                ' In order: a blank ID counts as not provided, thirteen characters exceed the 12
                ' limit, a leading digit or underscore is refused, and Taken clashes with the
                ' existing structure. Focus returns to TxtID each time.
                For Each BadID As String In {" ", "ABCDEFGHIJKLM", "1Kin", "_Kin", "Taken"}
                    EnterID(W, BadID)
                    Focus.Add(W.ActiveControl.Name)
                Next
                ' A valid ID lets Next advance, and Back shows Kin2 again.
                EnterID(W, "Kin2")
                W.btnNext.PerformClick()
                W.btnBack.PerformClick()
                NameShown.Add(W.TxtID.Text)
                ' The reserved Model is refused and focus held, the sixth TxtID entry. After Next
                ' and Back, the box shows the accepted Kin2 rather than Model.
                EnterID(W, "Model")
                Focus.Add(W.ActiveControl.Name)
                W.btnNext.PerformClick()
                W.btnBack.PerformClick()
                NameShown.Add(W.TxtID.Text)
                W.btnCancel.PerformClick()
            End Sub)
            Call New RxnModelProc().RunRxnModelWizard(Sim)
            Assert.That(Driver.Messages, [Is].EqualTo({
                """Model"" is reserved name by ACM. Please choose another Module ID.",
                "Module ID has to be provided.",
                "ID can not be longer than 12 characters.",
                "Name should start with an alphabetic character.",
                "Name should start with an alphabetic character.",
                "Reactions Model ""Taken"" may already exist. (Structure ""TakenClsParamUnion"" already exists.)" & vbCrLf & "Please enter another ID.",
                """Model"" is reserved name by ACM. Please choose another Module ID."}))
        End Using
        Assert.That(Taken, [Is].EqualTo("aZ9_"))
        Assert.That(Focus, [Is].EqualTo(Enumerable.Repeat("TxtID", 6)))
        Assert.That(NameShown, [Is].EqualTo({"Kin2", "Kin2"}))
    End Sub

    ''' <summary>
    ''' NUDGlb0 and NUDGlb1 count module non-distributed variables and equations; NUDGlb2 and
    ''' NUDGlb3 count distributed ones. A change that leaves more equations than variables is
    ''' refused with a message.
    ''' </summary>
    <Test> Public Sub CountsKeepVariablesAtLeastEquations()
        Dim W As frmWizard = Nothing
        Dim Values As New List(Of Decimal)
        Dim EditEnabled As New List(Of Boolean)
        Using Driver As New DialogDriver(
            Sub()
                W = DialogDriver.Find(Of frmWizard)()
                W.btnNext.PerformClick()
                EnterID(W, "Kin1")
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                ' Trace: variables 1, equations 2 is refused and equations fall back to 1.
                ' Variables 0 against 1 equation is refused, keeping 1. With 2 and 2, variables 1
                ' is refused, keeping 2. Equations 3 is refused, keeping 2. The four messages come
                ' in that order.
                W.NUDGlb0.Value = 1
                W.NUDGlb1.Value = 2
                Values.Add(W.NUDGlb1.Value)
                W.NUDGlb0.Value = 0
                Values.Add(W.NUDGlb0.Value)
                W.NUDGlb2.Value = 2
                W.NUDGlb3.Value = 2
                W.NUDGlb2.Value = 1
                Values.Add(W.NUDGlb2.Value)
                W.NUDGlb3.Value = 3
                Values.Add(W.NUDGlb3.Value)
                ' The edit button for NUDGlb4 is enabled only while its count is above zero.
                W.NUDGlb4.Value = 1
                EditEnabled.Add(W.CommandGlbEdit4.Enabled)
                W.NUDGlb4.Value = 0
                EditEnabled.Add(W.CommandGlbEdit4.Enabled)
                W.btnCancel.PerformClick()
            End Sub)
            Call New RxnModelProc().RunRxnModelWizard(Sim)
            Assert.That(Driver.Messages, [Is].EqualTo({
                "Number of module non-distributed equations can not exceed that of module non-distributed variables.",
                "Number of module non-distributed variables has to be greater than or equal to that of module non-distributed equations.",
                "Number of module distributed variables has to be greater than or equal to that of module distributed equations.",
                "Number of module distributed equations can not exceed that of module distributed variables."}))
        End Using
        Assert.That(Values, [Is].EqualTo({1D, 1D, 2D, 2D}))
        Assert.That(EditEnabled, [Is].EqualTo({True, False}))
    End Sub

    <Test> Public Sub ClassNamesAreCheckedAndClassCountsFollowTheChosenClass()
        ' UsedRxnRate exists, so the class name Used must be refused.
        AddType("UsedRxnRate")
        Dim W As frmWizard = Nothing
        Dim Captions As New List(Of String)
        Dim Names As New List(Of String)
        Dim Counts As New List(Of String)
        Using Driver As New DialogDriver(
            Sub()
                W = DialogDriver.Find(Of frmWizard)()
                W.btnNext.PerformClick()
                EnterID(W, "Kin1")
                W.btnNext.PerformClick()
                W.btnNext.PerformClick()
            End Sub,
            Sub()
                ' Two classes with only row 0 named, so Next gives "Name has to be specified." and
                ' the step does not advance.
                W.NUDNcl.Value = 2
                DialogDriver.TypeInto(W.grdName, 0, "Name", "Cat")
                W.btnNext.PerformClick()
                Captions.Add(W.Text)
                ' cAT matches Cat ignoring case, the long name exceeds 12 characters, 9Lives
                ' starts with a digit, and Used clashes with UsedRxnRate. Each refused name leaves
                ' the cell empty.
                For Each BadName As String In {"cAT", "ABCDEFGHIJKLM", "9Lives", "Used"}
                    DialogDriver.TypeInto(W.grdName, 1, "Name", BadName)
                    Names.Add(W.grdName.Rows(1).Cells("Name").Text)
                Next
                DialogDriver.TypeInto(W.grdName, 1, "Name", "Hom")
                W.btnNext.PerformClick()
                Captions.Add(W.Text)
                ' Class counts are kept per selected class. Cat gets 2 and 1; Hom then shows 00;
                ' Cat again shows 21. Setting 3 equations against 2 variables is refused and the
                ' count stays 2.
                W.CboClass_0.SelectedItem = "Cat"
                W.NUDCls2.Value = 2
                W.NUDCls3.Value = 1
                W.CboClass_0.SelectedItem = "Hom"
                Counts.Add(W.NUDCls2.Text & W.NUDCls3.Text)
                W.CboClass_0.SelectedItem = "Cat"
                Counts.Add(W.NUDCls2.Text & W.NUDCls3.Text)
                W.NUDCls3.Value = 3
                Counts.Add(W.NUDCls3.Text)
                W.btnCancel.PerformClick()
            End Sub)
            Call New RxnModelProc().RunRxnModelWizard(Sim)
            Assert.That(Driver.Messages, [Is].EqualTo({
                "Name has to be specified.",
                "Name: cAT already exists.",
                "Name can not be longer than 12 characters.",
                "Name should start with an alphabetic character.",
                "Reaction class ""Used"" may already exist." & vbCrLf & "(Model ""UsedRxnRate"" already exists.)" & vbCrLf & "Please enter another name.",
                "Number of class distributed equations can not exceed that of class distributed variables."}))
        End Using
        Assert.That(Captions, [Is].EqualTo({"ART Reactions Model Wizard - step 4 of 7", "ART Reactions Model Wizard - step 5 of 7"}))
        Assert.That(Names, [Is].EqualTo({"", "", "", ""}))
        Assert.That(Counts, [Is].EqualTo({"00", "21", "2"}))
    End Sub

    ''' <summary>
    ''' Module K1 with two classes; KinCls is indexed from 1 here.
    ''' </summary>
    Private Shared Function TwoClassModule() As KinModule
        Dim M As New KinModule With {.Name = "K1"}
        WizardUtil.InitKinClass(M, 2)
        M.KinCls(1).Name = "Cat"
        M.KinCls(2).Name = "Hom"
        Return M
    End Function

    ''' <summary>
    ''' Mode 0 writes every template, 33 in all. Mode 1 writes 22, skipping parameter,
    ''' non-distributed and distributed templates with nothing in them. Cat2 keeps its parameter and
    ''' distributed templates because it gets one distributed variable. Fail is shared by both runs,
    ''' so its zero count covers both.
    ''' </summary>
    <Test> Public Sub CompactGenerationSkipsEmptyPartsThatFullGenerationWrites()
        Dim Full As New Collection, Compact As New Collection, Fail As New Collection, FailText As New Collection
        WizardUtil.GenerateTemplate(Sim, TwoClassModule(), "ART", Full, Fail, FailText, 0)
        ' Renamed to K2, Cat2 and Hom2 so the second run does not meet types written by the first.
        Dim M As KinModule = TwoClassModule()
        M.Name = "K2"
        M.KinCls(1).Name = "Cat2"
        M.KinCls(2).Name = "Hom2"
        WizardUtil.InitVars(M.KinCls(1).DistCls.Var, "Cat2ClsDist", 1)
        WizardUtil.GenerateTemplate(Sim, M, "ART", Compact, Fail, FailText, 1)

        Dim FullNames As List(Of String) = Full.Cast(Of String)().ToList()
        Dim CompactNames As List(Of String) = Compact.Cast(Of String)().ToList()
        Assert.That(Fail.Count, [Is].EqualTo(0))
        Assert.That(FullNames, [Is].SupersetOf({"K1ModParam", "CatClsParam", "HomRxnParam", "K1ModND", "HomClsND", "CatRxnND", "K1ModDist", "HomClsDist", "CatRxnRate", "K1RxnModel"}))
        Assert.That(FullNames.Count, [Is].EqualTo(33))
        ' A class with distributed variables keeps its parameter structure and distributed model.
        Assert.That(CompactNames, [Is].SupersetOf({"Cat2ClsParam", "Cat2ClsDist", "K2ClsParamUnion", "Cat2RxnRate", "Hom2RxnRate", "K2RxnModel"}))
        Assert.That(CompactNames, Has.None.AnyOf("K2ModParam", "Hom2ClsParam", "Cat2RxnParam", "K2ModND", "Cat2ClsND", "Hom2RxnND", "K2ModDist", "Hom2ClsDist"))
        Assert.That(CompactNames.Count, [Is].EqualTo(22))
    End Sub

    <Test> Public Sub GenerationStopsAtTheFirstFailedWrite()
        ' An existing K1RxnCfg makes its write fail. The two unions written before it succeed,
        ' K1RxnCfg is recorded with its text, a single message is shown, and K1RxnCfgModel, which
        ' would come later, is not written.
        AddType("K1RxnCfg")
        Dim Succeed As New Collection, Fail As New Collection, FailText As New Collection
        Using Driver As New DialogDriver()
            WizardUtil.GenerateTemplate(Sim, TwoClassModule(), "ART", Succeed, Fail, FailText, 1)
            Assert.That(Driver.Messages, [Is].EqualTo({"Error generating model template for K1RxnCfg." & vbCrLf &
                "The model or variables declared in the model may already exist." & vbCrLf &
                "Check the Simulation Messages window for details." & vbCrLf}))
        End Using
        Assert.That(Succeed.Cast(Of String)(), [Is].EqualTo({"K1ClsParamUnion", "K1RxnParamUnion"}))
        Assert.That(Fail.Cast(Of String)(), [Is].EqualTo({"K1RxnCfg"}))
        StringAssert.StartsWith("Structure K1RxnCfg Uses ARTRxnBaseCfg", CStr(FailText(1)))
        Assert.That(File.Exists(Path.Combine(Folder, "K1.Models", "K1RxnCfgModel.txt")), [Is].False)

        ' frmConfirm lists a failed template with its text after the name.
        Dim C As New frmConfirm
        C.SetObj("K1", Succeed, Fail, FailText)
        StringAssert.EndsWith("   K1RxnCfg" & vbCrLf & CStr(FailText(1)) & vbCrLf, C.TxtList.Text)
    End Sub

    ''' <summary>
    ''' InitVars grows by appending PVar n named by position and shrinks from the end, keeping
    ''' earlier items. For example, x with 3 becomes x, PVar2, PVar3, and with 1 just x. InitEqns
    ''' does the same with Eqn names, and InitKinClass keeps the first class and its name.
    ''' </summary>
    <Test> Public Sub ResizingKeepsTheFirstItemsAndNumbersNewOnes()
        Dim Vars As New VarColl
        WizardUtil.InitVars(Vars, "P", 2)
        Vars(1).Name = "x"
        WizardUtil.InitVars(Vars, "P", 3)
        Assert.That({Vars(1).Name, Vars(2).Name, Vars(3).Name}, [Is].EqualTo({"x", "PVar2", "PVar3"}))
        WizardUtil.InitVars(Vars, "P", 1)
        Assert.That(Vars.Count = 1 AndAlso Vars(1).Name = "x")

        Dim M As New KinModule
        WizardUtil.InitEqns(M.NDGlb.Eqn, "Q", 3)
        WizardUtil.InitEqns(M.NDGlb.Eqn, "Q", 2)
        Assert.That({M.NDGlb.Eqn.Count, M.NDGlb.Eqn(2)}, [Is].EqualTo({CObj(2), "QEqn2"}))

        WizardUtil.InitKinClass(M, 3)
        M.KinCls(1).Name = "A"
        WizardUtil.InitKinClass(M, 1)
        Assert.That(M.KinCls.Count = 1 AndAlso M.KinCls(1).Name = "A")
    End Sub
End Class
