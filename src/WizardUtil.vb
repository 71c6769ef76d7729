' Builds and maintains a kinetics description held in a KinModule, and turns it into generated
' model text. The Init routines resize the module's class, variable and equation collections to
' requested counts, keeping existing entries and adding named ones. The InvokeForm routines open
' modal editors on those collections. InfoSummary uses EqnSummary, VarSummary and StructSummary to
' render the whole description as indented text. GenerateTemplate writes that summary as an
' information structure, then writes every structure, model and function template in a fixed
' order, stopping at the first failed write. ShowHtmlHelp works only after SetACMSimulation has
' stored a simulation object.
Partial Module WizardUtil

    ''' <summary>
    ''' Three spaces, available as a shared indent unit for generated text.
    ''' </summary>
    Public Const Indent As String = "   "
    Public Const Banner As String = "/*" + vbNewLine + _
        "  Aspen Custom Modeler (TM) Library" + vbNewLine + _
        "  Copyright, 1997-2013 Example Modeling Co. All rights reserved." + vbNewLine + _
        "     This copyright statement must not be deleted and must be" + vbNewLine + _
        "     included in any modification or adaptation of this Model." + vbNewLine + _
        "*/" + vbNewLine + vbNewLine
    ''' <summary>
    ''' Help file name passed to both the context-help call and the help-index call in ShowHtmlHelp.
    ''' </summary>
    Public Const HelpFileName As String = "ACMLibRef"
    ''' <summary>
    ''' Module-wide simulation reference, set only through SetACMSimulation and read by
    ''' ShowHtmlHelp. GenerateTemplate takes its own parameter of the same name, which shadows this
    ''' field there.
    ''' </summary>
    Private ACMSim As AspenCustomModelerLibrary.AspenModelerSimulation

    ''' <summary>
    ''' Must be called before ShowHtmlHelp can show anything. Until then the field is Nothing and
    ''' help requests only produce a message box.
    ''' </summary>
    Public Sub SetACMSimulation(ByVal aSim As AspenCustomModelerLibrary.AspenModelerSimulation)
        ACMSim = aSim
    End Sub

    ''' <summary>
    ''' A nonzero Help_ID opens that topic, and zero opens the help index. With no simulation
    ''' stored, the user gets an exclamation message box instead.
    ''' </summary>
    Public Sub ShowHtmlHelp(ByVal Help_ID As Integer)
        If HelpFileName <> "" And Not ACMSim Is Nothing Then
            If Help_ID <> 0 Then
                ACMSim.ShowContextHelp(HelpFileName, Help_ID) 'Topic Help
            Else
                ACMSim.ShowHelpIndex(HelpFileName) 'Show Help Index
            End If
        Else
            MsgBox("No help is currently available", vbExclamation)
        End If
    End Sub

    ''' <summary>
    ''' Resizes the module's class collection to exactly ncls entries. Existing classes at positions
    ''' 1 to ncls keep their contents, and only the tail is dropped or extended.
    ''' </summary>
    Public Sub InitKinClass(ByVal MyKinModule As KINPROCLib.KinModule, ByVal ncls As Short)
        Dim OldCount As Short
        Dim s, j As Short
        Dim MyKinCls As KINPROCLib.KinCls

        OldCount = MyKinModule.KinCls.Count
        If OldCount > ncls Then
            ' The loop count is OldCount - ncls, but it always removes index ncls + 1. Each
            ' removal shifts later items down in the 1-based collection. For example, going from 5
            ' to 3 removes index 4 twice, deleting the old items 4 and 5.
            For j = ncls + 1 To OldCount
                MyKinModule.KinCls.Remove(ncls + 1)
            Next j
        ElseIf OldCount < ncls Then
            ' New classes get an empty name, unlike new variables and equations, which are
            ' numbered. A caller must name them before their names are used to build template
            ' names.
            For s = OldCount + 1 To ncls
                MyKinCls = New KINPROCLib.KinCls
                MyKinCls.Name = ""
                MyKinModule.KinCls.Add(MyKinCls)
                MyKinCls = Nothing
            Next s
        End If
    End Sub

    ''' <summary>
    ''' Resizes a variable collection to nvar entries, using the same tail trim or append scheme as
    ''' InitKinClass. Trimming removes index nvar + 1 repeatedly, so the first nvar variables
    ''' survive with their names and values.
    ''' </summary>
    Public Sub InitVars(ByVal MyVars As KINPROCLib.VarColl, ByVal NamePrefix As String, ByVal nvar As Short)
        Dim OldCount As Short
        Dim s, j As Short
        Dim MyVar As KINPROCLib.Var

        OldCount = MyVars.Count
        If OldCount > nvar Then
            For j = nvar + 1 To OldCount
                MyVars.Remove(nvar + 1)
            Next j
        ElseIf OldCount < nvar Then

            For s = OldCount + 1 To nvar
                MyVar = New KINPROCLib.Var
                ' Numbering continues from the old count, so existing names stay unchanged. For
                ' example, NamePrefix "Mod" growing from 3 to 5 adds "ModVar4" and "ModVar5".
                MyVar.Name = NamePrefix & "Var" & s
                MyVars.Add(MyVar)
                MyVar = Nothing
            Next s
        End If
    End Sub

    ''' <summary>
    ''' Resizes an equation string collection to nEqn entries. For example, with prefix "Cls",
    ''' shrinking from 4 to 2 removes index 3 twice, keeping ClsEqn1 and ClsEqn2. The strings added
    ''' are the prefix, "Eqn" and the position number.
    ''' </summary>
    Public Sub InitEqns(ByVal MyEqns As KINPROCLib.StrColl, ByVal NamePrefix As String, ByVal nEqn As Short)
        Dim OldCount As Short
        Dim s, j As Short

        OldCount = MyEqns.Count
        If OldCount > nEqn Then
            For j = nEqn + 1 To OldCount
                MyEqns.Remove(nEqn + 1)
            Next j
        ElseIf OldCount < nEqn Then

            For s = OldCount + 1 To nEqn
                MyEqns.Add(NamePrefix & "Eqn" & CStr(s))
            Next s
        End If
    End Sub

    ''' <summary>
    ''' Shows the name editor modally on Target and disposes the form once the dialog closes.
    ''' </summary>
    Public Sub InvokeFormEditName(ByVal Title As String, ByVal Target As Object, ByVal HelpContextID As Short)
        Dim newForm As New FrmEditName
        newForm.SetDataRef(Target)
        newForm.Text = Title
        ' The help context id travels into the form through its Tag.
        newForm.Tag = HelpContextID
        newForm.ShowDialog()
        ' A form shown with ShowDialog is hidden rather than disposed when closed, so it is
        ' disposed here explicitly.
        newForm.Dispose()
    End Sub
    ''' <summary>
    ''' Same pattern as InvokeFormEditName, but opens the variable editor on a VarColl.
    ''' </summary>
    Public Sub InvokeFormVar(ByVal Title As String, ByVal Target As KINPROCLib.VarColl, ByVal HelpContextID As Short)
        Dim newForm As New FrmEditVar
        newForm.SetDataRef(Target)
        newForm.Text = Title
        newForm.Tag = HelpContextID
        newForm.ShowDialog()
        newForm.Dispose()
    End Sub
    ''' <summary>
    ''' Same pattern again, opening the structure editor on a VarColl.
    ''' </summary>
    Public Sub InvokeFormStruct(ByVal Title As String, ByVal Target As KINPROCLib.VarColl, ByVal HelpContextID As Short)
        Dim newForm As New FrmEditStruct
        newForm.SetDataRef(Target)
        newForm.Text = Title
        newForm.Tag = HelpContextID
        newForm.ShowDialog()
        newForm.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds Summary from scratch as plain text. First come module-level sections, then a list
    ''' of class names, then one block per class covering class-level and reaction-level sections. A
    ''' section appears only when its collection is non-empty. Each section heading carries a
    ''' location hint naming the folder and the template that would hold those items.
    ''' </summary>
    Public Sub InfoSummary(ByVal MyKinModule As KINPROCLib.KinModule, ByRef Summary As String)
        Dim k As Short 'counter
        Dim desc As String 'description
        Dim si As String

        Summary = "" 'Reset string

        Summary = Summary + "  Reactions Model ID: " + MyKinModule.Name + vbNewLine + vbNewLine

        'Module variables
        si = "(Location: Structures\" & MyKinModule.Name & "ModParam)"
        ' The location hint for module parameters has no leading space, while the class and
        ' reaction hints below start with one.
        If MyKinModule.NDGlb.Param.Count > 0 Then
            desc = "Module global structure variables" + si
            Summary = Summary + StructSummary(desc, MyKinModule.NDGlb.Param)
        End If
        si = "(Location: Models\" & MyKinModule.Name & "ModND)"
        ' The non-distributed equation and variable sections share the same ModND location hint,
        ' because si is only reassigned before the distributed sections.
        If MyKinModule.NDGlb.Eqn.Count > 0 Then
            desc = "Module non-distributed equations" + si
            Summary = Summary + EqnSummary(desc, MyKinModule.NDGlb.Eqn)
        End If
        If MyKinModule.NDGlb.Var.Count > 0 Then
            desc = "Module non-distributed variables" + si
            Summary = Summary + VarSummary(desc, MyKinModule.NDGlb.Var)
        End If
        si = "(Location: Models\" & MyKinModule.Name & "ModDist)"
        If MyKinModule.DistGlb.Eqn.Count <> 0 Then
            desc = "Module distributed equations" + si
            Summary = Summary + EqnSummary(desc, MyKinModule.DistGlb.Eqn)
        End If
        If MyKinModule.DistGlb.Var.Count > 0 Then
            desc = "Module distributed variables" + si
            Summary = Summary + VarSummary(desc, MyKinModule.DistGlb.Var)
            ' The extra blank lines after the module sections appear only when distributed
            ' variables exist, so the class-count line may follow the previous section directly.
            Summary = Summary + vbNewLine + vbNewLine
        End If
        Summary = Summary + "    Number of Reaction Classes: " & CStr(MyKinModule.KinCls.Count) & vbNewLine
        ' Lists all class names first. The loop below then repeats each name as the header of that
        ' class's detailed block.
        For k = 1 To MyKinModule.KinCls.Count
            Summary = Summary + "    " & MyKinModule.KinCls(k).Name & vbNewLine
        Next k
        Summary = Summary + vbNewLine
        ' The location hints are built from the class name. An unnamed class, as created by
        ' InitKinClass, yields hints such as "Structures\ClsParam".
        For k = 1 To MyKinModule.KinCls.Count
            Summary = Summary + "    Reaction Class: " & MyKinModule.KinCls(k).Name & vbNewLine
            'class variables
            si = " (Location: Structures\" & MyKinModule.KinCls(k).Name & "ClsParam)"
            If MyKinModule.KinCls(k).NDCls.Param.Count > 0 Then
                desc = "Class global structure variables" + si
                Summary = Summary + StructSummary(desc, MyKinModule.KinCls(k).NDCls.Param)
            End If
            si = " (Location: Models\" & MyKinModule.KinCls(k).Name & "ClsND)"
            If MyKinModule.KinCls(k).NDCls.Eqn.Count > 0 Then
                desc = "Class non-distributed equations" + si
                Summary = Summary + EqnSummary(desc, MyKinModule.KinCls(k).NDCls.Eqn)
            End If
            If MyKinModule.KinCls(k).NDCls.Var.Count > 0 Then
                desc = "Class non-distributed variables" + si
                Summary = Summary + VarSummary(desc, MyKinModule.KinCls(k).NDCls.Var)
            End If
            si = " (Location: Models\" & MyKinModule.KinCls(k).Name & "ClsDist)"
            If MyKinModule.KinCls(k).DistCls.Eqn.Count > 0 Then
                desc = "Class distributed equations" + si
                Summary = Summary + EqnSummary(desc, MyKinModule.KinCls(k).DistCls.Eqn)
            End If
            If MyKinModule.KinCls(k).DistCls.Var.Count > 0 Then
                desc = "Class distributed variables" + si
                Summary = Summary + VarSummary(desc, MyKinModule.KinCls(k).DistCls.Var)
                ' Like the module-level case, this separating blank line is added only when class
                ' distributed variables exist.
                Summary = Summary + vbNewLine
            End If
            'reaction variables
            si = " (Location: Structures\" & MyKinModule.KinCls(k).Name & "RxnParam)"
            If MyKinModule.KinCls(k).NDRxn.Param.Count > 0 Then
                desc = "Reaction global structure variables" + si
                Summary = Summary + StructSummary(desc, MyKinModule.KinCls(k).NDRxn.Param)
            End If
            si = " (Location: Models\" & MyKinModule.KinCls(k).Name & "RxnND)"
            If MyKinModule.KinCls(k).NDRxn.Eqn.Count > 0 Then
                desc = "Reaction non-distributed equations" + si
                Summary = Summary + EqnSummary(desc, MyKinModule.KinCls(k).NDRxn.Eqn)
            End If
            If MyKinModule.KinCls(k).NDRxn.Var.Count > 0 Then
                desc = "Reaction non-distributed variables" + si
                Summary = Summary + VarSummary(desc, MyKinModule.KinCls(k).NDRxn.Var)
            End If
            ' Distributed reaction items point to the RxnRate template rather than a RxnDist name,
            ' matching the name GenerateTemplate writes for each class.
            si = " (Location: Models\" & MyKinModule.KinCls(k).Name & "RxnRate)"
            If MyKinModule.KinCls(k).DistRxn.Eqn.Count > 0 Then
                desc = "Reaction distributed equations" + si
                Summary = Summary + EqnSummary(desc, MyKinModule.KinCls(k).DistRxn.Eqn)
            End If
            If MyKinModule.KinCls(k).DistRxn.Var.Count > 0 Then
                desc = "Reaction distributed variables" + si
                Summary = Summary + VarSummary(desc, MyKinModule.KinCls(k).DistRxn.Var)
            End If
            ' Two blank lines close every class block, whether or not any section was printed for
            ' it.
            Summary = Summary + vbNewLine
            Summary = Summary + vbNewLine
        Next


    End Sub

    ''' <summary>
    ''' Target is typed as Object, so Count and Target(j) are resolved late. Any collection with a
    ''' 1-based default indexer returning text works, and InfoSummary passes the Eqn string
    ''' collections. Each item is printed on its own line, indented four spaces, under the desc
    ''' line.
    ''' </summary>
    Public Function EqnSummary(ByVal desc As String, ByVal Target As Object) As String
        'DISPLAY - Summary of ACM Equations
        Dim s As New String("")

        ' Every summary fragment starts with a blank line, so consecutive sections are visually
        ' separated when concatenated.
        s = s + vbNewLine
        s = s + "    " + desc + vbNewLine
        If Target.Count > 0 Then
            For j As Short = 1 To Target.Count
                s = s + "    " & Target(j) & vbNewLine
            Next j
        End If
        Return s
    End Function

    ''' <summary>
    ''' Prints one line per variable as name, value and spec. For example, a variable k1 with value
    ''' 1.5 and spec Fixed gives "    k1, 1.5, Fixed".
    ''' </summary>
    Public Function VarSummary(ByVal desc As String, ByVal Target As KINPROCLib.VarColl) As String
        'DISPLAY - Summary of ACM Vars
        Dim s As New String("")

        s = s + vbNewLine
        s = s + "    " + desc + vbNewLine
        If Target.Count > 0 Then
            For j As Short = 1 To Target.Count
                s = s + "    " + Target(j).Name + ", " + CStr(Target(j).Value) + ", " + Target(j).Spec + vbNewLine
            Next j
        End If
        Return s
    End Function

    ''' <summary>
    ''' Same layout as VarSummary, but without the spec field. It is used for Param collections, so
    ''' k1 with value 1.5 prints "    k1, 1.5".
    ''' </summary>
    Public Function StructSummary(ByVal desc As String, ByVal Target As KINPROCLib.VarColl) As String
        'DISPLAY - Summary of ACM Vars
        Dim s As New String("")

        s = s + vbNewLine
        s = s + "    " + desc + vbNewLine
        If Target.Count > 0 Then
            For j As Short = 1 To Target.Count
                s = s + "    " + Target(j).Name + ", " + CStr(Target(j).Value) + vbNewLine
            Next j
        End If
        Return s
    End Function

    ''' <summary>
    ''' Writes all templates for the module in a fixed order through WriteModel. Names that were
    ''' written go into TemplateSucceed. On the first failure, the name goes into TemplateFail and
    ''' the text into TemplateFailText, and the routine exits, so later templates are never
    ''' attempted. GenCompact = 0 writes every per-module, per-class and per-reaction template. A
    ''' nonzero value skips those whose relevant collections are empty. Union, configuration and
    ''' function templates are written either way.
    ''' </summary>
    Public Sub GenerateTemplate(ByVal ACMSim As AspenCustomModelerLibrary.AspenModelerSimulation, ByVal MyKinModule As KINPROCLib.KinModule, _
    ByVal Parent As String, ByVal TemplateSucceed As Collection, ByVal TemplateFail As Collection, ByVal TemplateFailText As Collection, _
    ByVal GenCompact As Short)
        ' GeneratTemplate takes the initial model equation and generate all the ACM 
        ' templates for the kinetics model
        Dim k As Short
        Dim Ok As Boolean
        Dim ModuleName As String
        Dim ClsName As String
        Dim ModelName As String
        Dim ChildName As String
        Dim StructName As String
        Dim ModelText As String
        Dim FuncName As String
        Dim InfoName As String


        ' Every folder and template name derives from the module name. For example, module "Cat"
        ' uses the folders Cat.Models, Cat.Structures, Cat.Builtin and Cat.Information.
        ModuleName = MyKinModule.Name
        ChildName = ModuleName + ".Models"
        StructName = ModuleName + ".Structures"
        FuncName = ModuleName + ".Builtin"
        InfoName = ModuleName + ".Information"

        ACMSim.CreateFolder(ChildName)
        ACMSim.CreateFolder(StructName)
        ACMSim.CreateFolder(FuncName)
        ACMSim.CreateFolder(InfoName)


        'Generate the summary text list display of all of the model code
        Dim ModelSummary As String
        ' The summary is built before anything else is written, so the information structure
        ' reflects the description as it stands at the start of this call.
        InfoSummary(MyKinModule, ModelSummary)

        ModelName = ModuleName + "CustomInfo"
        ModelText = "Structure " + ModelName + vbNewLine
        ModelText = ModelText + "/********************************************************************/" + vbNewLine
        ModelText = ModelText + "/****Dummy Structure. Contains customization information only. ******/" + vbNewLine
        ModelText = ModelText + "/********************************************************************/" + vbNewLine
        ModelText = ModelText + "/*" + vbNewLine + ModelSummary + vbNewLine + "*/"
        ModelText = ModelText + vbNewLine + "End"
        ' The result of this write is not added to either list and never stops generation, so
        ' failures here go unreported.
        Ok = WriteModel(ACMSim, ModelName, InfoName, ModelText)


        ' Parent is passed to ModParam only when CheckModelExist finds Parent + "ModParam".
        ' Otherwise an empty parent is passed. The same check guards ModND and ModDist below.
        If GenCompact = 0 Or MyKinModule.NDGlb.Param.Count > 0 Then
            'if Module Parameter exists
            ModelName = ModuleName + "ModParam"
            'if structure exist
            If CheckModelExist(ACMSim, Parent + "ModParam") Then
                ModelText = ModParam(MyKinModule, Parent)
            Else
                ModelText = ModParam(MyKinModule, "")
            End If
            Ok = WriteModel(ACMSim, ModelName, StructName, ModelText)
            If Ok Then
                TemplateSucceed.Add(ModelName)
            Else
                TemplateFail.Add(ModelName)
                TemplateFailText.Add(ModelText)
                Exit Sub
            End If
        End If

        For k = 1 To MyKinModule.KinCls.Count
            ' In compact mode, a class parameter structure is written when the class has
            ' parameters or any distributed variables or equations. This is a broader test than
            ' the parameter count alone.
            If GenCompact = 0 Or MyKinModule.KinCls(k).NDCls.Param.Count > 0 Or _
            MyKinModule.KinCls(k).DistCls.Var.Count > 0 Or MyKinModule.KinCls(k).DistCls.Eqn.Count > 0 Then
                ClsName = MyKinModule.KinCls(k).Name
                ModelName = ClsName + "ClsParam"
                ' Class templates receive Parent directly, without the existence check used for
                ' the module-level templates.
                ModelText = ClsParam(MyKinModule, k, Parent)
                Ok = WriteModel(ACMSim, ModelName, StructName, ModelText)
                If Ok Then
                    TemplateSucceed.Add(ModelName)
                Else
                    TemplateFail.Add(ModelName)
                    TemplateFailText.Add(ModelText)
                    Exit Sub
                End If
            End If
        Next k

        'Class parameters - union of all class parameters
        ModelName = ModuleName + "ClsParamUnion"
        ' Written after the per-class structures, so the loop above either completed or already
        ' exited on a failure.
        ModelText = ClsParamUnion(MyKinModule, Parent, GenCompact)
        Ok = WriteModel(ACMSim, ModelName, StructName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFail.Add(ModelName)
            TemplateFailText.Add(ModelText)
            Exit Sub
        End If


        'Reaction Structure
        For k = 1 To MyKinModule.KinCls.Count
            If GenCompact = 0 Or MyKinModule.KinCls(k).NDRxn.Param.Count > 0 Then
                ClsName = MyKinModule.KinCls(k).Name
                ModelName = ClsName + "RxnParam"
                ModelText = RxnParam(MyKinModule, k, Parent)
                Ok = WriteModel(ACMSim, ModelName, StructName, ModelText)
                If Ok Then
                    TemplateSucceed.Add(ModelName)
                Else
                    ' In this and several later branches the failure text is added before the
                    ' name. Both lists still receive exactly one entry per failure, so they stay
                    ' aligned by position.
                    TemplateFailText.Add(ModelText)
                    TemplateFail.Add(ModelName)
                    Exit Sub
                End If
            End If
        Next k
        ModelName = ModuleName + "RxnParamUnion"
        ModelText = RxnParamUnion(MyKinModule, Parent, GenCompact)
        Ok = WriteModel(ACMSim, ModelName, StructName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If



        'RxnCfg--structure definition for property modules
        ModelName = ModuleName + "RxnCfg"
        ' The reaction configuration structure is written after both union structures, and before
        ' any model in the Models folder.
        ModelText = MyRxnCfg(MyKinModule, GenCompact)
        Ok = WriteModel(ACMSim, ModelName, StructName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If


        'NonDistributed Equations
        If GenCompact = 0 Or MyKinModule.NDGlb.Var.Count > 0 Or MyKinModule.NDGlb.Eqn.Count > 0 Then
            ModelName = ModuleName + "ModND"
            ' Falls back to an empty parent when Parent + "ModND" is not found by CheckModelExist.
            If CheckModelExist(ACMSim, Parent + "ModND") Then 'uses specified non-distributed parent if available
                ModelText = ModNDModel(MyKinModule, Parent)
            Else
                ModelText = ModNDModel(MyKinModule, "")
            End If
            Ok = WriteModel(ACMSim, ModelName, ChildName, ModelText)
            If Ok Then
                TemplateSucceed.Add(ModelName)
            Else
                TemplateFail.Add(ModelName)
                TemplateFailText.Add(ModelText)
                Exit Sub
            End If
        End If

        'non-distributed classes
        For k = 1 To MyKinModule.KinCls.Count
            ' In compact mode, a class non-distributed model is written only if the class has
            ' non-distributed variables or equations.
            If GenCompact = 0 Or MyKinModule.KinCls(k).NDCls.Var.Count > 0 Or MyKinModule.KinCls(k).NDCls.Eqn.Count > 0 Then
                ClsName = MyKinModule.KinCls(k).Name
                ModelName = ClsName + "ClsND"
                ModelText = ClsNDModel(MyKinModule, k, Parent, GenCompact)
                Ok = WriteModel(ACMSim, ModelName, ChildName, ModelText)
                If Ok Then
                    TemplateSucceed.Add(ModelName)
                Else
                    TemplateFail.Add(ModelName)
                    TemplateFailText.Add(ModelText)
                    Exit Sub
                End If
            End If
        Next k

        'Class ND Equations - Union
        ModelName = ModuleName + "ClsNDUnion"
        ' The class union model is written unconditionally, with GenCompact passed through to
        ' ClsNDModelUnion.
        ModelText = ClsNDModelUnion(MyKinModule, Parent, GenCompact)
        Ok = WriteModel(ACMSim, ModelName, ChildName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFail.Add(ModelName)
            TemplateFailText.Add(ModelText)
            Exit Sub
        End If


        'non-distributed
        For k = 1 To MyKinModule.KinCls.Count
            ' Same compact test as for classes, applied to each class's non-distributed reaction
            ' variables and equations.
            If GenCompact = 0 Or MyKinModule.KinCls(k).NDRxn.Var.Count > 0 Or MyKinModule.KinCls(k).NDRxn.Eqn.Count > 0 Then
                ClsName = MyKinModule.KinCls(k).Name
                ModelName = ClsName + "RxnND"
                ModelText = RxnNDModel(MyKinModule, k, Parent, GenCompact)
                Ok = WriteModel(ACMSim, ModelName, ChildName, ModelText)
                If Ok Then
                    TemplateSucceed.Add(ModelName)
                Else
                    TemplateFailText.Add(ModelText)
                    TemplateFail.Add(ModelName)
                    Exit Sub
                End If
            End If
        Next k

        'Reaction ND Equations - Union
        ModelName = ModuleName + "RxnNDUnion"
        ModelText = RxnNDModelUnion(MyKinModule, Parent, GenCompact)
        Ok = WriteModel(ACMSim, ModelName, ChildName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If


        ' Function templates such as this one go into the Builtin folder and depend only on the
        ' module, not on Parent or GenCompact.
        ModelName = ModuleName + "CalcDHRxn"
        ModelText = CalcDHRxn(MyKinModule)
        Ok = WriteModel(ACMSim, ModelName, FuncName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If


        'RxnCfgModel
        ModelName = ModuleName + "RxnCfgModel"
        ' The reaction configuration model goes into the Models folder, while its structure went
        ' into Structures earlier.
        ModelText = MyRxnCfgModel(MyKinModule, GenCompact)
        Ok = WriteModel(ACMSim, ModelName, ChildName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If

        ModelName = ModuleName + "Mf2Conc"
        ModelText = Mf2Conc(MyKinModule)
        Ok = WriteModel(ACMSim, ModelName, FuncName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If

        'CalcConc front end function
        ModelName = ModuleName + "CalcConc"
        ModelText = CalcConc(MyKinModule)
        Ok = WriteModel(ACMSim, ModelName, FuncName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If

        'CalcKeq front end function
        ModelName = ModuleName + "CalcKeq"
        ModelText = CalcKeq(MyKinModule)
        Ok = WriteModel(ACMSim, ModelName, FuncName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If

        'ModDist
        If GenCompact = 0 Or MyKinModule.DistGlb.Var.Count > 0 Or MyKinModule.DistGlb.Eqn.Count > 0 Then
            ModelName = ModuleName + "ModDist"
            ' Falls back to an empty parent when Parent + "ModDist" is not found.
            If CheckModelExist(ACMSim, Parent + "ModDist") Then 'uses specified distributed parent if available
                ModelText = ModDistModel(MyKinModule, Parent, GenCompact)
            Else
                ModelText = ModDistModel(MyKinModule, "", GenCompact)
            End If
            Ok = WriteModel(ACMSim, ModelName, ChildName, ModelText)
            If Ok Then
                TemplateSucceed.Add(ModelName)
            Else
                TemplateFail.Add(ModelName)
                TemplateFailText.Add(ModelText)
                Exit Sub
            End If
        End If


        For k = 1 To MyKinModule.KinCls.Count
            ' In compact mode, a class distributed model is written only if the class has
            ' distributed variables or equations.
            If GenCompact = 0 Or MyKinModule.KinCls(k).DistCls.Var.Count > 0 Or MyKinModule.KinCls(k).DistCls.Eqn.Count > 0 Then
                ClsName = MyKinModule.KinCls(k).Name
                ModelName = ClsName + "ClsDist"
                ModelText = ClsDistModel(MyKinModule, k, Parent, GenCompact)
                Ok = WriteModel(ACMSim, ModelName, ChildName, ModelText)
                If Ok Then
                    TemplateSucceed.Add(ModelName)
                Else
                    TemplateFail.Add(ModelName)
                    TemplateFailText.Add(ModelText)
                    Exit Sub
                End If
            End If
        Next k

        ' Written into Builtin after all per-class distributed models.
        ModelName = ModuleName + "GLHHWClsDist"
        ModelText = GLHHWClsDist(MyKinModule)
        Ok = WriteModel(ACMSim, ModelName, FuncName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If

        ModelName = ModuleName + "ClsDistUnion"
        ' The distributed union model is written unconditionally, after the per-class distributed
        ' models.
        ModelText = ClsDistModelUnion(MyKinModule, Parent, GenCompact)
        Ok = WriteModel(ACMSim, ModelName, ChildName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If


        ' The rate functions follow in a fixed order: GLHHW, LHHW, power law, then equilibrium.
        ModelName = ModuleName + "GLHHWRxnRate"
        ModelText = GLHHWRxnRate(MyKinModule)
        Ok = WriteModel(ACMSim, ModelName, FuncName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If

        'LHHW RxnRate model
        ModelName = ModuleName + "LHHWRxnRate"
        ModelText = LHHWRxnRate(MyKinModule)
        Ok = WriteModel(ACMSim, ModelName, FuncName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If

        'Power law RxnRate model
        ModelName = ModuleName + "PowerLawRxnRate"
        ModelText = PowerLawRxnRate(MyKinModule)
        Ok = WriteModel(ACMSim, ModelName, FuncName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If

        'Eqilibrium RxnRate model
        ModelName = ModuleName + "EquilRxnRate"
        ModelText = EquilRxnRate(MyKinModule)
        Ok = WriteModel(ACMSim, ModelName, FuncName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If

        'Reaction Distributed Equations
        For k = 1 To MyKinModule.KinCls.Count
            ClsName = MyKinModule.KinCls(k).Name
            ModelName = ClsName + "RxnRate"
            ModelText = RxnDistModel(MyKinModule, k, Parent, GenCompact)
            Ok = WriteModel(ACMSim, ModelName, ChildName, ModelText)
            If Ok Then
                TemplateSucceed.Add(ModelName)
            Else
                TemplateFailText.Add(ModelText)
                TemplateFail.Add(ModelName)
                Exit Sub
            End If
        Next k

        'Reaction Distributed Equations - Union
        ModelName = ModuleName + "RxnDistUnion"
        ModelText = RxnDistModelUnion(MyKinModule, Parent, GenCompact)
        Ok = WriteModel(ACMSim, ModelName, ChildName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
            Exit Sub
        End If

        'RxnModel model
        ModelName = ModuleName + "RxnModel"
        ' The final template. A failure is still recorded in both lists, but there is no Exit Sub
        ' because nothing follows.
        ModelText = MyRxnModel(MyKinModule, GenCompact)
        Ok = WriteModel(ACMSim, ModelName, ChildName, ModelText)
        If Ok Then
            TemplateSucceed.Add(ModelName)
        Else
            TemplateFailText.Add(ModelText)
            TemplateFail.Add(ModelName)
        End If



    End Sub


End Module
