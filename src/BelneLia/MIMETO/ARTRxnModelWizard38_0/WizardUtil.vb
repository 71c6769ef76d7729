' Builds the source text of a family of model and structure declarations for one kinetic module,
' and each function returns one complete declaration as a String. Every generator starts from an
' empty string and appends a header named after MyKinModule.Name or a class name. It usually adds
' Banner, then body lines indented with Indent and separated by vbCrLf, and closes with End. The
' declarations refer to each other by those derived names, so they only line up when all are
' generated from the same KinModule. A nonzero GenCompact drops parts whose collections are empty,
' while zero keeps every part.
Imports BelneLia.ACM.ARTRxnModelWizard38_0
Imports KINPROCLib

Namespace Global.BelneLia.MIMETO.ARTRxnModelWizard38_0
Partial Module WizardUtil

    ''' <summary>
    ''' Three spaces, prefixed once per nesting level of generated text and twice inside emitted for
    ''' loops.
    ''' </summary>
    Public Const Indent As String = "   "
    Public Const Banner As String = "/*" & vbCrLf & _
                                     "  Fabrikam Custom Modeler (TM) Library" & vbCrLf & _
                                     "  Copyright, 1997-2013 Fabrikam Corp. All rights reserved." & vbCrLf & _
                                     "     This copyright statement must not be deleted and must be" & vbCrLf & _
                                     "     included in any modification or adaptation of this Model." & vbCrLf & _
                                     "*/" & vbCrLf & vbCrLf

    ' generate reaction configuration model
    Public Function MyRxnCfgModel(ByVal MyKinModule As KinModule, ByVal GenCompact As Short) As String
        ' Builds the module's RxnCfgModel. It holds per-class and per-reaction non-distributed
        ' union arrays, wires their pointer parameters from IRxnCfg and combines activities into
        ' TotalAct. For module Cat the header reads Model CatRxnCfgModel uses ARTRxnBaseCfgModel.
        Dim rs As String
        ' generate declaration
        rs = ""

        ' Set reference to non-distributed variables
        rs = rs & "Model " & MyKinModule.Name & "RxnCfgModel uses ARTRxnBaseCfgModel" & vbCrLf
        rs = rs & Banner
        rs = rs & Indent & "// Set reference to non-distributed variables" & vbCrLf

        ' With GenCompact zero ModND is always emitted; otherwise it is emitted only when module
        ' non-distributed variables or equations exist. Or evaluates all operands, so both Count
        ' properties are read even when GenCompact is zero. The class and reaction arrays below
        ' are emitted unconditionally.
        If GenCompact = 0 Or MyKinModule.NDGlb.Var.Count > 0 Or MyKinModule.NDGlb.Eqn.Count > 0 Then
            rs = rs & Indent & "ModND as " & MyKinModule.Name & "ModND(IRxnCfg:IRxnCfg);" & vbCrLf
        End If
        ' ClsND and RxnND are arrays over the configuration's class and reaction sets, typed as
        ' the ClsNDUnion and RxnNDUnion models that ClsNDModelUnion and RxnNDModelUnion build.
        rs = rs & Indent & "ClsND(IRxnCfg.ClsSet) as " & MyKinModule.Name & "ClsNDUnion(IRxnCfg:IRxnCfg);" & vbCrLf
        rs = rs & Indent & "RxnND(IRxnCfg.RxnSet) as " & MyKinModule.Name & "RxnNDUnion(IRxnCfg:IRxnCfg);" & vbCrLf & vbCrLf

        ' set class pointer for class submodel
        rs = rs & Indent & "// set class pointer for class submodel" & vbCrLf
        ' Each ClsND element gets its own set member as iCls, the pointer ClsNDModelUnion uses to
        ' look up IRxnCfg.ClsParam(iCls).
        rs = rs & Indent & "for Cls in IRxnCfg.ClsSet do" & vbCrLf
        rs = rs & Indent & Indent & " ClsND(Cls).iCls : Cls;" & vbCrLf
        rs = rs & Indent & "Endfor" & vbCrLf & vbCrLf

        ' set class and reaction pointer for reaction submodel
        rs = rs & Indent & "// set class and reaction pointer for reaction submodel" & vbCrLf
        ' RxnList maps a list position to a reaction. RxnCls, indexed by that reaction and column
        ' 1 or 2, gives class and subclass, and ActiveCls turns the class into the RxnClass value.
        rs = rs & Indent & "for i in IRxnCfg.RxnListSet do" & vbCrLf
        rs = rs & Indent & Indent & " RxnND(IRxnCfg.RxnList(i)).iRxn: IRxnCfg.RxnList(i);" & vbCrLf
        rs = rs & Indent & Indent & " RxnND(IRxnCfg.RxnList(i)).iCls: IRxnCfg.RxnCls(IRxnCfg.RxnList(i),1);" & vbCrLf
        rs = rs & Indent & Indent & " RxnND(IRxnCfg.RxnList(i)).iSubCls: IRxnCfg.RxnCls(IRxnCfg.RxnList(i),2);" & vbCrLf
        rs = rs & Indent & Indent & " RxnND(IRxnCfg.RxnList(i)).RxnClass: IRxnCfg.ActiveCls(IRxnCfg.RxnCls(IRxnCfg.RxnList(i),1));" & vbCrLf
        rs = rs & Indent & "Endfor" & vbCrLf & vbCrLf

        ' RxnAct is fixed and assigned from IRxnCfg.RxnAct. TotalAct for each reaction is the
        ' product of the RxnAct entries listed in ActiveAct for that reaction.
        rs = rs & Indent & "RxnAct(IRxnCfg.RxnActDef) as realvariable(1,fixed);" & vbCrLf
        rs = rs & Indent & "TotalAct(IRxnCfg.RxnSet) as realvariable;" & vbCrLf
        rs = rs & Indent & "RxnAct: IRxnCfg.RxnAct;" & vbCrLf & vbCrLf
        rs = rs & Indent & "for iRxn in IRxnCfg.RxnSet do" & vbCrLf
        rs = rs & Indent & Indent & "TotalAct(iRxn) = Product(foreach (a in IRxnCfg.ActiveAct(iRxn))RxnAct(a));" & vbCrLf
        rs = rs & Indent & "endfor" & vbCrLf & vbCrLf & vbCrLf

        ' The trailing // text is inside the string, so it becomes part of the generated model
        ' rather than a VB comment.
        rs = rs & Indent & "RxnStatus(IRxnCfg.RxnSet) as hidden ARTRxnStatus; //Allow reactor to turn off reactions based on feed" & vbCrLf

        rs = rs & Indent & "// Allow reactor to turn off Heat of Reaction calculations" & vbCrLf
        rs = rs & Indent & "CalcHeatOfReaction as hidden YesNo;" & vbCrLf
        rs = rs & Indent & "CalcHeatOfReaction : IRxnCfg.CalcHeatOfReaction;" & vbCrLf
        ' Chr(34) inserts double quotes, producing CalcDHRxn([1:(CalcHeatOfReaction =="Yes")]), so
        ' the array's upper bound is the result of that comparison.
        rs = rs & Indent & "CalcDHRxn([1:(CalcHeatOfReaction ==" & Chr(34) & "Yes" & Chr(34) & ")]) as " & MyKinModule.Name & "CalcDHRxn(IRxnCfg:IRxnCfg);" & vbCrLf
        rs = rs & "End" & vbCrLf

        ' Assigning to the function name sets the return value to the whole multi-line text.
        MyRxnCfgModel = rs

    End Function

    ' generate KML
    Public Function MyKML(ByVal MyKinModule As KinModule) As String
        ' Builds the RxnModel that joins module, class and reaction parts. Non-distributed parts
        ' are declared external, distributed ones are declared directly, and pointers tell each
        ' distributed element its class or reaction. No Banner is appended here.
        Dim rs As String
        ' generate declaration
        rs = ""

        ' For module Cat this emits Model CatRxnModel Uses ARTRxnModelDef followed by a blank
        ' line.
        rs = rs & "Model " & MyKinModule.Name & "RxnModel Uses ARTRxnModelDef" & vbCrLf & vbCrLf

        rs = rs & Indent & "// declare module non-distributed variables" & vbCrLf
        rs = rs & Indent & "IARTMod as external " & MyKinModule.Name & "ModNDModel;" & vbCrLf & vbCrLf

        rs = rs & Indent & "// declare module distributed variables" & vbCrLf
        rs = rs & Indent & "ModDist as " & MyKinModule.Name & "ModDistModel;" & vbCrLf & vbCrLf

        rs = rs & Indent & "// declare class non-distributed variables" & vbCrLf
        rs = rs & Indent & "IARTCls(ClsSet) as external " & MyKinModule.Name & "ClsNDModelUnion;" & vbCrLf & vbCrLf

        rs = rs & Indent & "// declare class distributed variables" & vbCrLf
        rs = rs & Indent & "ClsDist(ClsSet) as " & MyKinModule.Name & "ClsDistModelUnion;" & vbCrLf & vbCrLf

        rs = rs & Indent & "// declare reaction non-distributed variables" & vbCrLf
        rs = rs & Indent & "IARTRxn(RxnSet) as external " & MyKinModule.Name & "RxnNDModelUnion;" & vbCrLf & vbCrLf

        rs = rs & Indent & "// declare reaction distributed variables" & vbCrLf
        rs = rs & Indent & "RxnDist(RxnSet) as " & MyKinModule.Name & "RxnDistModelUnion;" & vbCrLf & vbCrLf

        ' set class pointer for class submodel
        rs = rs & Indent & "// set class pointer for class submodel" & vbCrLf
        ' Same pointer wiring as in MyRxnCfgModel, but on the distributed ClsDist array, with
        ' ClsSet referenced unqualified rather than through IRxnCfg.
        rs = rs & Indent & "For Cls in ClsSet do" & vbCrLf
        rs = rs & Indent & Indent & " ClsDist(Cls).iCls: Cls;" & vbCrLf
        rs = rs & Indent & "Endfor" & vbCrLf & vbCrLf

        ' set class and reaction pointer for reaction submodel
        rs = rs & Indent & "// set class and reaction pointer for reaction submodel" & vbCrLf
        ' Loops 1 to NRxn over RxnList. RxnCls here takes a single index, unlike the two-column
        ' RxnCls(...,1) form used in the configuration models.
        rs = rs & Indent & "For i in ([1:NRxn]) do" & vbCrLf
        rs = rs & Indent & Indent & " RxnDist(RxnList(i)).iRxn: RxnList(i);" & vbCrLf
        rs = rs & Indent & Indent & " RxnDist(RxnList(i)).iCls: RxnCls(RxnList(i));" & vbCrLf
        rs = rs & Indent & "Endfor" & vbCrLf & vbCrLf

        rs = rs & Indent & "End" & vbCrLf

        MyKML = rs

    End Function

    ' generate module structure
    Public Function ModParam(ByVal MyKinModule As KinModule, ByVal Parent As String) As String
        ' Builds the module parameter structure from NDGlb.Param. Parent decides whether it
        ' extends another ModParam structure.
        Dim rs As String
        ' generate declaration
        rs = ""

        ' An empty Parent yields a standalone structure. Otherwise Parent is used as a name
        ' prefix, e.g. Parent Base with module Cat gives Structure CatModParam Uses BaseModParam.
        If Parent = "" Then
            rs = rs & "Structure " & MyKinModule.Name & "ModParam" & vbCrLf
        Else
            rs = rs & "Structure " & MyKinModule.Name & "ModParam Uses " & Parent & "ModParam" & vbCrLf
        End If

        rs = rs & Banner

        rs = rs & Indent & "// declare module global structure variables" & vbCrLf
        ' DeclVars receives the module parameter collection, and its text is followed by one extra
        ' line break before End.
        rs = rs & DeclVars(MyKinModule.NDGlb.Param) & vbCrLf

        ' The result ends at End with no line break, whereas MyRxnCfg and MyRxnCfgModel end with
        ' vbCrLf.
        rs = rs & "End"

        ModParam = rs

    End Function

    ' generate class structure
    Public Function ClsParam(ByVal MyKinModule As KinModule, ByVal iCls As Short, ByVal Parent As String) As String
        ' Builds the parameter structure for the one class at iCls, named after the class rather
        ' than the module and always based on ARTRxnAttrDef.
        Dim rs As String
        ' generate declaration
        rs = ""

        ' iCls indexes KinCls from 1 as the union loops do. For class A the header is Structure
        ' AClsParam uses ARTRxnAttrDef.
        rs = rs & "Structure " & MyKinModule.KinCls(iCls).Name & "ClsParam uses ARTRxnAttrDef" & vbCrLf
        rs = rs & Banner

        ' Every class structure gets Phase and CBasis members ahead of the class's own parameters.
        rs = rs & Indent & "Phase   as RxnPhaseDef;" & vbCrLf
        rs = rs & Indent & "CBasis  as CBasisDef;" & vbCrLf & vbCrLf

        rs = rs & Indent & "// declare class global structure variables" & vbCrLf
        rs = rs & DeclVars(MyKinModule.KinCls(iCls).NDCls.Param) & vbCrLf

        rs = rs & "End"

        ClsParam = rs

    End Function

    ' generate class structure union
    Public Function ClsParamUnion(ByVal MyKinModule As KinModule, ByVal Parent As String, ByVal GenCompact As Short) As String
        ' Builds a union structure that extends Parent's ClsParamUnion, adds this module's class
        ' names to RxnClass.Valid and adds one conditional member per class typed as that class's
        ' ClsParam.
        Dim rs As String
        Dim s1 As String
        Dim i As Short

        s1 = ""
        ' Collects every class name wrapped in double quotes and followed by a comma. For classes
        ' A and B this gives "A","B", before trimming.
        For i = 1 To MyKinModule.KinCls.Count
            s1 = s1 & Chr(34) & MyKinModule.KinCls(i).Name & Chr(34) & ","
        Next i
        ' Drops the final comma. At least one class is required: with none, s1 is empty and Left
        ' is called with length -1, which raises an ArgumentException.
        s1 = Left(s1, Len(s1) - 1)

        ' generate declaration
        rs = ""

        ' Unlike ModParam, Parent is always applied here, so an empty Parent yields Uses
        ' ClsParamUnion.
        rs = rs & "Structure " & MyKinModule.Name & "ClsParamUnion Uses " & Parent & "ClsParamUnion" & vbCrLf
        rs = rs & Banner
        ' Extends the inherited valid list. With classes A and B the line becomes RxnClass.Valid:
        ' RxnClass.Valid + (["A","B"]);.
        rs = rs & Indent & "RxnClass.Valid: RxnClass.Valid + ([" & s1 & "]);" & vbCrLf & vbCrLf

        ' s1 is reused for a single class name. A class gets a member when GenCompact is zero, or
        ' when it has class parameters or distributed class variables or equations. ClsNDModel
        ' tests the same three counts before referencing this member, so change both together.
        For i = 1 To MyKinModule.KinCls.Count
            If GenCompact = 0 Or MyKinModule.KinCls(i).NDCls.Param.Count > 0 Or MyKinModule.KinCls(i).DistCls.Var.Count > 0 Or MyKinModule.KinCls(i).DistCls.Eqn.Count > 0 Then
                s1 = MyKinModule.KinCls(i).Name
                ' For class A this emits A([1:(RxnClass=="A")]) as AClsParam;, bounding the member
                ' array by the comparison of RxnClass with the class name.
                rs = rs & Indent & s1 & "([1:(RxnClass==" & Chr(34) & s1 & Chr(34) & ")]) as " & s1 & "ClsParam;" & vbCrLf
            End If
        Next i

        rs = rs & "End"

        ClsParamUnion = rs

    End Function

    ' generate reaction structure
    Public Function RxnParam(ByVal MyKinModule As KinModule, ByVal iCls As Short, ByVal Parent As String) As String

        ' Builds the reaction parameter structure for the class at iCls from its NDRxn.Param
        ' collection. Unlike ClsParam it has no base structure and no Phase or CBasis members.
        Dim rs As String
        ' generate declaration
        rs = ""

        rs = rs & "Structure " & MyKinModule.KinCls(iCls).Name & "RxnParam" & vbCrLf
        rs = rs & Banner

        rs = rs & Indent & "// declare reaction global structure variables" & vbCrLf
        rs = rs & DeclVars(MyKinModule.KinCls(iCls).NDRxn.Param) & vbCrLf

        rs = rs & "End"

        RxnParam = rs

    End Function

    ' generate reaction structure union
    Public Function RxnParamUnion(ByVal MyKinModule As KinModule, ByVal Parent As String, ByVal GenCompact As Short) As String
        ' Built the same way as ClsParamUnion, but members are typed as each class's RxnParam, and
        ' in compact mode only classes with reaction parameters get one.
        Dim rs As String
        Dim s1 As String
        Dim i As Short

        s1 = ""
        For i = 1 To MyKinModule.KinCls.Count
            s1 = s1 & Chr(34) & MyKinModule.KinCls(i).Name & Chr(34) & ","
        Next i
        ' The same at-least-one-class requirement applies, since an empty list makes Left receive
        ' -1.
        s1 = Left(s1, Len(s1) - 1)

        ' generate declaration
        rs = ""

        rs = rs & "Structure " & MyKinModule.Name & "RxnParamUnion Uses " & Parent & "RxnParamUnion" & vbCrLf
        rs = rs & Banner
        rs = rs & Indent & "RxnClass.Valid: RxnClass.Valid + ([" & s1 & "]);" & vbCrLf & vbCrLf

        For i = 1 To MyKinModule.KinCls.Count
            ' Only NDRxn.Param is tested, so in compact mode a class with reaction variables but
            ' no reaction parameters gets no member.
            If GenCompact = 0 Or MyKinModule.KinCls(i).NDRxn.Param.Count > 0 Then
                s1 = MyKinModule.KinCls(i).Name
                rs = rs & Indent & s1 & "([1:(RxnClass==" & Chr(34) & s1 & Chr(34) & ")]) as " & s1 & "RxnParam;" & vbCrLf
            End If
        Next i

        rs = rs & "End"

        RxnParamUnion = rs

    End Function

    ' generate reaction configuration structure
    Public Function MyRxnCfg(ByVal MyKinModule As KinModule, ByVal GenCompact As Short) As String
        ' Builds the top configuration structure. It stores the module name as ID, holds the
        ' module, class and reaction parameter structures, and gives each class and reaction
        ' element its RxnClass from ActiveCls.
        Dim rs As String
        ' generate declaration
        rs = ""
        rs = rs & "Structure " & MyKinModule.Name & "RxnCfg Uses ARTRxnBaseCfg" & vbCrLf
        rs = rs & Banner
        ' ID's value is the quoted module name, e.g. stringparameter("Cat") for module Cat.
        rs = rs & Indent & "ID as stringparameter(" & Chr(34) & MyKinModule.Name & Chr(34) & ");" & vbCrLf & vbCrLf

        ' ModParam is left out in compact mode when the module has no global parameters.
        ' ModDistModel and ClsNDModel test the same count before referencing IRxnCfg.ModParam.
        If GenCompact = 0 Or MyKinModule.NDGlb.Param.Count > 0 Then
            rs = rs & Indent & "// declare module global structure variables" & vbCrLf
            rs = rs & Indent & "ModParam as " & MyKinModule.Name & "ModParam;" & vbCrLf & vbCrLf
        End If

        rs = rs & Indent & "// declare class global structure variables" & vbCrLf
        ' ClsParam and RxnParam are arrays over ClsSet and RxnSet, typed as the unions built by
        ' ClsParamUnion and RxnParamUnion.
        rs = rs & Indent & "ClsParam(ClsSet) as " & MyKinModule.Name & "ClsParamUnion;" & vbCrLf & vbCrLf

        rs = rs & Indent & "// declare reaction global structure variables" & vbCrLf
        rs = rs & Indent & "RxnParam(RxnSet) as " & MyKinModule.Name & "RxnParamUnion;" & vbCrLf & vbCrLf

        ' These RxnClass assignments supply the value that the RxnClass=="name" bounds in the
        ' union structures compare against.
        rs = rs & Indent & "For i in ClsSet do" & vbCrLf
        rs = rs & Indent & Indent & " ClsParam(i).RxnClass: ActiveCls(i);" & vbCrLf
        rs = rs & Indent & "Endfor" & vbCrLf & vbCrLf
        ' Each reaction takes its class from column 1 of RxnCls and stores column 2 as ISubCls.
        rs = rs & Indent & "For i in RxnListSet do" & vbCrLf
        rs = rs & Indent & Indent & " RxnParam(RxnList(i)).RxnClass: ActiveCls(RxnCls(RxnList(i),1));" & vbCrLf
        rs = rs & Indent & Indent & " RxnParam(RxnList(i)).ISubCls: RxnCls(RxnList(i),2);" & vbCrLf
        rs = rs & Indent & "Endfor" & vbCrLf & vbCrLf

        rs = rs & "End" & vbCrLf

        MyRxnCfg = rs

    End Function

    ' generate module non-distributed model
    Public Function ModNDModel(ByVal MyKinModule As KinModule, ByVal Parent As String) As String
        ' Builds the module non-distributed model. It declares IRxnCfg as external, references
        ' module parameters under IRxnCfg.ModParam, adds the reactor non-distributed block, then
        ' the module's non-distributed variables and equations.
        Dim rs As String
        ' generate declaration
        rs = ""
        rs = rs & "Model " & MyKinModule.Name & "ModND " & vbCrLf
        rs = rs & Banner
        rs = rs & Indent & "// declare global structure " & vbCrLf
        rs = rs & Indent & "IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf & vbCrLf

        ' set reference variables
        rs = rs & RefVars(MyKinModule.NDGlb.Param, "IRxnCfg.ModParam", "module global structure variables") & vbCrLf
        ' RefVars above receives the parameter collection, the path prefix and a heading text.
        ' DeclRxrND(False) then contributes the reactor non-distributed declarations.
        rs = rs & DeclRxrND(False) & vbCrLf

        rs = rs & Indent & "// declare module non-distributed variables" & vbCrLf
        ' These come from NDGlb.Var and NDGlb.Eqn, the same counts MyRxnCfgModel tests before
        ' declaring ModND.
        rs = rs & DeclVars(MyKinModule.NDGlb.Var) & vbCrLf

        rs = rs & Indent & "// TODO: code your module non-distributed equations here" & vbCrLf
        rs = rs & DeclEqns(MyKinModule.NDGlb.Eqn) & vbCrLf

        rs = rs & "End"

        ModNDModel = rs

    End Function

    ' generate module distributed model
    Public Function ModDistModel(ByVal MyKinModule As KinModule, ByVal Parent As String, ByVal GenCompact As Short) As String
        ' Builds the module distributed model. It reaches configuration data through IRxnCfg and
        ' the non-distributed side through IRxnCfgModel indexed by iCfg, then appends the reactor
        ' distributed block and the module's distributed variables and equations.
        Dim rs As String
        ' generate declaration
        rs = ""
        rs = rs & "Model " & MyKinModule.Name & "ModDist " & vbCrLf
        rs = rs & Banner
        rs = rs & Indent & "// declare reaction global structure " & vbCrLf
        rs = rs & Indent & "IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf & vbCrLf

        ' set reference variables
        If GenCompact = 0 Or MyKinModule.NDGlb.Param.Count > 0 Then
            ' Reached only when GenCompact is zero or module parameters exist, the same condition
            ' under which MyRxnCfg declares ModParam.
            rs = rs & RefVars(MyKinModule.NDGlb.Param, "IRxnCfg.ModParam", "module global structure variables") & vbCrLf & vbCrLf
        End If

        rs = rs & Indent & "// declare non-distributed reaction model " & vbCrLf
        rs = rs & Indent & "iCfg as external Integerparameter;" & vbCrLf
        ' IRxnCfgModel is declared over the single iCfg value, so later references use
        ' IRxnCfgModel(iCfg).
        rs = rs & Indent & "IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & vbCrLf & vbCrLf

        ' set reference to non-distributed variables
        If GenCompact = 0 Or MyKinModule.NDGlb.Var.Count > 0 Or MyKinModule.NDGlb.Eqn.Count > 0 Then
            ' Module non-distributed variables are reached through IRxnCfgModel(iCfg).ModND, the
            ' member MyRxnCfgModel emits under this same condition.
            rs = rs & RefVars(MyKinModule.NDGlb.Var, "IRxnCfgModel(iCfg).ModND", "module non-distributed variables") & vbCrLf
        End If

        rs = rs & DeclRxrDist(False) & vbCrLf

        rs = rs & Indent & "// declare module distributed variables" & vbCrLf
        ' Distributed variables and equations come from DistGlb rather than NDGlb.
        rs = rs & DeclVars(MyKinModule.DistGlb.Var) & vbCrLf

        rs = rs & Indent & "// TODO: code your module distributed equations here" & vbCrLf
        rs = rs & DeclEqns(MyKinModule.DistGlb.Eqn) & vbCrLf

        rs = rs & "End"

        ModDistModel = rs

    End Function

    ' generate class non-distributed model union
    Public Function ClsNDModelUnion(ByVal MyKinModule As KinModule, ByVal Parent As String, ByVal GenCompact As Short) As String
        ' Builds the class non-distributed union used for each ClsND element. It carries iCls and
        ' iSubCls and instances one submodel per class, bounded by comparing
        ' IRxnCfg.ClsParam(iCls).RxnClass with that class's name.
        Dim rs As String
        Dim s1 As String
        Dim i As Short

        ' generate declaration
        s1 = ""
        For i = 1 To MyKinModule.KinCls.Count
            s1 = s1 & Chr(34) & MyKinModule.KinCls(i).Name & Chr(34) & ","
        Next i
        s1 = Left(s1, Len(s1) - 1)

        ' generate declaration
        rs = ""

        ' For module Cat the header is Model CatClsNDUnion, the type MyRxnCfgModel gives ClsND.
        rs = rs & "Model " & MyKinModule.Name & "ClsNDUnion" & vbCrLf
        rs = rs & Banner
        rs = rs & Indent & "// declare reaction global structure " & vbCrLf
        rs = rs & Indent & "IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf & vbCrLf

        rs = rs & DeclRxrND(False) & vbCrLf

        If GenCompact = 0 Or MyKinModule.NDGlb.Var.Count > 0 Or MyKinModule.NDGlb.Eqn.Count > 0 Then
            rs = rs & Indent & "// include submodel for module non-distributed variables" & vbCrLf
            ' Uses the same GenCompact condition as MyRxnCfgModel's ModND.
            rs = rs & Indent & "ModND as external " & MyKinModule.Name & "ModND(IRxnCfg:IRxnCfg);" & vbCrLf & vbCrLf
        End If

        rs = rs & Indent & "//  class pointer" & vbCrLf
        ' Chr(34) wraps the description text in double quotes inside the generated declaration.
        rs = rs & Indent & "iCls as hidden IntegerParameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

        rs = rs & Indent & "//  subclass pointer" & vbCrLf
        rs = rs & Indent & "iSubCls as hidden IntegerParameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

        rs = rs & Indent & "// instance respective non-distributed class submodel" & vbCrLf
        For i = 1 To MyKinModule.KinCls.Count
            ' A class submodel is emitted when GenCompact is zero or the class has non-distributed
            ' variables or equations. Class A gives A([1:(IRxnCfg.ClsParam(iCls).RxnClass=="A")])
            ' as AClsND(IRxnCfg:IRxnCfg);.
            If GenCompact = 0 Or MyKinModule.KinCls(i).NDCls.Var.Count > 0 Or MyKinModule.KinCls(i).NDCls.Eqn.Count > 0 Then
                s1 = MyKinModule.KinCls(i).Name
                rs = rs & Indent & s1 & "([1:(IRxnCfg.ClsParam(iCls).RxnClass==" & Chr(34) & s1 & Chr(34) & ")]) as " & s1 & "ClsND(IRxnCfg:IRxnCfg);" & vbCrLf
            End If
        Next i
        rs = rs & "End"

        ClsNDModelUnion = rs

    End Function

    ' generate class distributed model union
    Public Function ClsDistModelUnion(ByVal MyKinModule As KinModule, ByVal Parent As String, ByVal GenCompact As Short) As String

        ' Builds the class distributed union. Like ClsNDModelUnion it holds class and subclass
        ' pointers and one conditional submodel per class, and it adds a concentration type
        ' pointer, a DrvForce submodel and a GLHHW array.
        Dim rs As String
        Dim s1 As String
        Dim i As Short

        s1 = ""

        rs = ""

        rs = rs & "Model " & MyKinModule.Name & "ClsDistUnion" & vbCrLf
        rs = rs & Indent & Banner

        rs = rs & Indent & "// declare reaction global structure " & vbCrLf
        rs = rs & Indent & "IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf & vbCrLf

        rs = rs & Indent & "// declare non-distributed reaction model " & vbCrLf
        rs = rs & Indent & "iCfg as external Integerparameter;" & vbCrLf
        ' Same iCfg-indexed access to RxnCfgModel as in ModDistModel.
        rs = rs & Indent & "IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & vbCrLf & vbCrLf

        ' set reference to module distributed variables
        If GenCompact = 0 Or MyKinModule.DistGlb.Var.Count > 0 Or MyKinModule.DistGlb.Eqn.Count > 0 Then
            ' ModDist is included only when GenCompact is zero or the module has distributed
            ' variables or equations.
            rs = rs & Indent & "// include submodel for module distributed variables" & vbCrLf
            rs = rs & Indent & "ModDist as external " & MyKinModule.Name & "ModDist;" & vbCrLf & vbCrLf
        End If

        rs = rs & Indent & "// class pointer" & vbCrLf
        rs = rs & Indent & "iCls as hidden Integerparameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

        rs = rs & Indent & "// subclass pointer" & vbCrLf
        rs = rs & Indent & "iSubCls as hidden integerparameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

        rs = rs & Indent & "//  ConcType pointer" & vbCrLf
        rs = rs & Indent & "iClsConcType as hidden IntegerParameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

        rs = rs & Indent & "//  concentration used in rate expression" & vbCrLf
        ' DrvForce is indexed by iClsConcType and typed as the module's Mf2Conc model.
        rs = rs & Indent & "DrvForce([iClsConcType]) as external " & MyKinModule.Name & "Mf2Conc;" & vbCrLf & vbCrLf

        rs = rs & DeclRxrDist(False) & vbCrLf

        rs = rs & Indent & "// instance respective non-distributed reaction submodel" & vbCrLf
        For i = 1 To MyKinModule.KinCls.Count
            ' Per-class submodels are kept by the DistCls counts. Class A gives
            ' A([1:(IRxnCfg.ClsParam(iCls).RxnClass=="A")]) as AClsDist(IRxnCfg:IRxnCfg);.
            If GenCompact = 0 Or MyKinModule.KinCls(i).DistCls.Var.Count > 0 Or MyKinModule.KinCls(i).DistCls.Eqn.Count > 0 Then
                s1 = MyKinModule.KinCls(i).Name
                rs = rs & Indent & s1 & "([1:(IRxnCfg.ClsParam(iCls).RxnClass==" & Chr(34) & s1 & Chr(34) & ")]) as " & s1 & "ClsDist(IRxnCfg:IRxnCfg);" & vbCrLf
            End If
        Next i
        ' Emitted regardless of GenCompact. The upper bound multiplies the GLHHW comparison by
        ' NSubCls, so with NSubCls 3 the range is [1:3] when the comparison counts as 1 and [1:0]
        ' otherwise.
        rs = rs & Indent & "GLHHW([1:(IRxnCfg.ClsParam(iCls).RxnClass==" & Chr(34) & "GLHHW" & Chr(34) & ")*IRxnCfg.ClsParam(iCls).NSubCls]) as " & MyKinModule.Name & "GLHHWClsDist(IRxnCfg:IRxnCfg);" & vbCrLf & vbCrLf

        rs = rs & "End"

        ClsDistModelUnion = rs

    End Function

    ' generate reaction non-distributed model union
    Public Function RxnNDModelUnion(ByVal MyKinModule As KinModule, ByVal Parent As String, ByVal GenCompact As Short) As String
        ' Builds the reaction non-distributed union for each RxnND element. It holds class,
        ' reaction and subclass pointers, reaches class data through ClsND([iCls]) and instances
        ' one conditional reaction submodel per class.
        Dim rs As String
        Dim s1 As String
        Dim i As Short
        ' generate declaration
        s1 = ""
        For i = 1 To MyKinModule.KinCls.Count
            s1 = s1 & Chr(34) & MyKinModule.KinCls(i).Name & Chr(34) & ","
        Next i
        s1 = Left(s1, Len(s1) - 1)

        ' generate declaration
        rs = ""

        rs = rs & "Model " & MyKinModule.Name & "RxnNDUnion" & vbCrLf
        rs = rs & Banner
        rs = rs & Indent & "// declare reaction global structure " & vbCrLf
        rs = rs & Indent & "IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf & vbCrLf

        rs = rs & Indent & "RxnClass as stringparameter;" & vbCrLf & vbCrLf

        rs = rs & DeclRxrND(False) & vbCrLf

        ' set reference to non-distributed variables
        If GenCompact = 0 Or MyKinModule.NDGlb.Var.Count > 0 Or MyKinModule.NDGlb.Eqn.Count > 0 Then
            rs = rs & Indent & "// include submodel for module non-distributed variables" & vbCrLf
            rs = rs & Indent & "ModND as external " & MyKinModule.Name & "ModND(IRxnCfg:IRxnCfg);" & vbCrLf & vbCrLf
        End If

        rs = rs & Indent & "//  class pointer" & vbCrLf
        rs = rs & Indent & "iCls as hidden IntegerParameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

        rs = rs & Indent & "//  reaction pointer" & vbCrLf
        ' iRxn is a StringParameter, while iCls and iSubCls are integers, so reactions are
        ' addressed by a string key.
        rs = rs & Indent & "iRxn as hidden StringParameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

        rs = rs & Indent & "//  subclass pointer" & vbCrLf
        rs = rs & Indent & "iSubCls as hidden IntegerParameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

        rs = rs & Indent & "// include submodel for class non-distributed variables" & vbCrLf
        ' ClsND is indexed by this element's iCls and typed as ClsNDUnion, giving the reaction
        ' access to its class's non-distributed model.
        rs = rs & Indent & "ClsND([iCls]) as external " & MyKinModule.Name & "ClsNDUnion(IRxnCfg:IRxnCfg);" & vbCrLf & vbCrLf

        rs = rs & Indent & "// instance respective non-distributed reaction submodel" & vbCrLf
        For i = 1 To MyKinModule.KinCls.Count
            ' Compact mode keeps a class only if it has non-distributed reaction variables or
            ' equations. The bound compares IRxnCfg.RxnParam(iRxn).RxnClass, which MyRxnCfg sets
            ' from ActiveCls.
            If GenCompact = 0 Or MyKinModule.KinCls(i).NDRxn.Var.Count > 0 Or MyKinModule.KinCls(i).NDRxn.Eqn.Count > 0 Then
                s1 = MyKinModule.KinCls(i).Name
                ' Named arguments hand IRxnCfg, iRxn, iCls and iSubCls down, so the class's RxnND
                ' model sees the same pointers.
                rs = rs & Indent & s1 & "([1:(IRxnCfg.RxnParam(iRxn).RxnClass==" & Chr(34) & s1 & Chr(34) & ")]) as " & s1 & "RxnND(IRxnCfg:IRxnCfg, iRxn:iRxn, iCls:iCls, iSubCls:iSubcls);" & vbCrLf
            End If
        Next i
        rs = rs & "End"

        RxnNDModelUnion = rs

    End Function

    ' generate reaction distributed model union
    Public Function RxnDistModelUnion(ByVal MyKinModule As KinModule, ByVal Parent As String, ByVal GenCompact As Short) As String

        ' Builds the reaction distributed union. It declares pointers, external rate variables and
        ' the module's distributed parts, derives a local RxnClass from iRxn, then instances rate
        ' submodels for every class plus GLHHW, LHHW and PowerLaw entries selected by RxnClass.
        Dim rs As String
        Dim s1 As String
        Dim i As Short
        ' generate declaration
        s1 = ""
        For i = 1 To MyKinModule.KinCls.Count
            s1 = s1 & Chr(34) & MyKinModule.KinCls(i).Name & Chr(34) & ","
        Next i
        s1 = Left(s1, Len(s1) - 1)

        ' generate declaration
        rs = ""

        rs = rs & "Model " & MyKinModule.Name & "RxnDistUnion" & vbCrLf
        rs = rs & Indent & Banner

        rs = rs & Indent & "// declare reaction global structure " & vbCrLf
        rs = rs & Indent & "IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf & vbCrLf

        rs = rs & Indent & "// class pointer" & vbCrLf
        rs = rs & Indent & "iCls as hidden Integerparameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

        rs = rs & Indent & "// subclass pointer" & vbCrLf
        rs = rs & Indent & "iSubCls as hidden integerparameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

        rs = rs & Indent & "// reaction pointer" & vbCrLf
        rs = rs & Indent & "iRxn as hidden Stringparameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

        rs = rs & Indent & "// local parameter for reaction class" & vbCrLf
        rs = rs & Indent & "RxnClass as hidden stringParameter;" & vbCrLf & vbCrLf

        rs = rs & Indent & "//  ConcType pointer" & vbCrLf
        rs = rs & Indent & "iRxnConcType as hidden IntegerParameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

        rs = rs & Indent & "// declare non-distributed reaction model " & vbCrLf
        rs = rs & Indent & "iCfg as external Integerparameter;" & vbCrLf
        rs = rs & Indent & "IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & vbCrLf & vbCrLf

        ' set reference to module distributed variables
        If GenCompact = 0 Or MyKinModule.DistGlb.Var.Count > 0 Or MyKinModule.DistGlb.Eqn.Count > 0 Then
            rs = rs & Indent & "// include submodel for module distributed variables" & vbCrLf
            rs = rs & Indent & "ModDist as external " & MyKinModule.Name & "ModDist;" & vbCrLf & vbCrLf
        End If

        rs = rs & Indent & "// include submodel for class distributed variables" & vbCrLf
        rs = rs & Indent & "ClsDist([iCls]) as external " & MyKinModule.Name & "ClsDistUnion;" & vbCrLf
        rs = rs & Indent & "//  distributed reaction variables" & vbCrLf
        ' The trailing // text is inside the string, so it is written into the generated model.
        rs = rs & Indent & "DrvForce([iRxnConcType]) as external " & MyKinModule.Name & "Mf2Conc;       // concentration used in rate expression" & vbCrLf
        rs = rs & Indent & "K([iRxn]) as external pos_large;" & vbCrLf
        ' KRev, KEq and LnKEq span all of IRxnCfg.RxnSet, while K, DrvForceTerm, DrvForceTermRev
        ' and Rate are indexed only by this element's iRxn.
        rs = rs & Indent & "KRev(IRxnCfg.RxnSet)   as external pos_large;" & vbCrLf
        rs = rs & Indent & "KEq(IRxnCfg.RxnSet)    as external notype;" & vbCrLf
        rs = rs & Indent & "LnKEq(IRxnCfg.RxnSet)  as external notype;" & vbCrLf
        rs = rs & Indent & "DrvForceTerm([iRxn]) as external pos_large;" & vbCrLf
        rs = rs & Indent & "DrvForceTermRev([iRxn])  as external pos_large;" & vbCrLf
        rs = rs & Indent & "Rate([iRxn]) as external reaction;" & vbCrLf
        rs = rs & DeclRxrDist(False) & vbCrLf

        rs = rs & Indent & "// instance respective non-distributed reaction submodel" & vbCrLf
        ' Chr(34) & Chr(34) emits an empty string literal. An empty iRxn takes the Else branch
        ' instead of reading IRxnCfg.RxnParam(iRxn).
        rs = rs & Indent & "If (IRxn <> " & Chr(34) & Chr(34) & ") Then" & vbCrLf
        rs = rs & Indent & Indent & "RxnClass : IRxnCfg.RxnParam(iRxn).RxnClass;" & vbCrLf
        rs = rs & Indent & "Else" & vbCrLf
        rs = rs & Indent & Indent & "RxnClass : " & Chr(34) & Chr(34) & ";" & vbCrLf
        rs = rs & Indent & "EndIf" & vbCrLf
        ' There is no GenCompact test here, so every class gets a RxnRate submodel. Class A gives
        ' A([1:(RxnClass=="A")]) as ARxnRate(IRxnCfg:IRxnCfg);.
        For i = 1 To MyKinModule.KinCls.Count
            s1 = MyKinModule.KinCls(i).Name
            rs = rs & Indent & s1 & "([1:(RxnClass==" & Chr(34) & s1 & Chr(34) & ")]) as " & s1 & "RxnRate(IRxnCfg:IRxnCfg);" & vbCrLf
        Next i
        ' These three entries follow the same pattern but their types carry the module name, e.g.
        ' CatPowerLawRxnRate for module Cat.
        rs = rs & Indent & "GLHHW([1:(RxnClass==" & Chr(34) & "GLHHW" & Chr(34) & ")]) as " & MyKinModule.Name & "GLHHWRxnRate(IRxnCfg:IRxnCfg);" & vbCrLf
        rs = rs & Indent & "LHHW([1:(RxnClass==" & Chr(34) & "LHHW" & Chr(34) & ")]) as " & MyKinModule.Name & "LHHWRxnRate(IRxnCfg:IRxnCfg);" & vbCrLf
        rs = rs & Indent & "PowerLaw([1:(RxnClass==" & Chr(34) & "PowerLaw" & Chr(34) & ")]) as " & MyKinModule.Name & "PowerLawRxnRate(IRxnCfg:IRxnCfg);" & vbCrLf & vbCrLf

        rs = rs & "End"

        RxnDistModelUnion = rs

    End Function

    ' generate class non-distributed model 
    Public Function ClsNDModel(ByVal MyKinModule As KinModule, ByVal iCls As Short, ByVal Parent As String, ByVal GenCompact As Short) As String
        ' Builds the non-distributed model for one class. It declares IRxnCfg and the iCls and
        ' iSubCls pointers, references module and class parameters and module non-distributed
        ' variables, then the class's own variables and equations.
        Dim rs As String
        ' generate declaration
        rs = ""
        rs = rs & "Model " & MyKinModule.KinCls(iCls).Name & "ClsND" & vbCrLf
        rs = rs & Banner
        rs = rs & Indent & "// declare reaction global structure " & vbCrLf
        rs = rs & Indent & "IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf & vbCrLf

        rs = rs & Indent & "//  class pointer" & vbCrLf
        rs = rs & Indent & "iCls as hidden IntegerParameter;" & vbCrLf & vbCrLf

        rs = rs & Indent & "//  subclass pointer" & vbCrLf
        rs = rs & Indent & "iSubCls as hidden IntegerParameter;" & vbCrLf & vbCrLf

        If GenCompact = 0 Or MyKinModule.NDGlb.Param.Count > 0 Then
            ' Same compact condition MyRxnCfg uses for ModParam, so this reference appears exactly
            ' when that member does.
            rs = rs & RefVars(MyKinModule.NDGlb.Param, "IRxnCfg.ModParam", "module global structure variables") & vbCrLf
        End If

        ' Matches the per-class test in ClsParamUnion that decides whether this class's member
        ' exists under IRxnCfg.ClsParam(iCls).
        If GenCompact = 0 Or MyKinModule.KinCls(iCls).NDCls.Param.Count > 0 Or MyKinModule.KinCls(iCls).DistCls.Var.Count > 0 Or MyKinModule.KinCls(iCls).DistCls.Eqn.Count > 0 Then
            Dim s As String
            ' Path to this class's parameters, e.g. IRxnCfg.ClsParam(iCls).A(iSubCls) for class A,
            ' with iSubCls indexing the class member array.
            s = "IRxnCfg.ClsParam(iCls)." & MyKinModule.KinCls(iCls).Name & "(iSubCls)"
            rs = rs & RefVars(MyKinModule.KinCls(iCls).NDCls.Param, s, "class global structure variables") & vbCrLf
        End If

        rs = rs & DeclRxrND(False) & vbCrLf

        ' set reference to non-distributed variables

        If GenCompact = 0 Or MyKinModule.NDGlb.Var.Count > 0 Or MyKinModule.NDGlb.Eqn.Count > 0 Then
            rs = rs & Indent & "// include submodel for module non-distributed variables" & vbCrLf
            ' Declared without the (IRxnCfg:IRxnCfg) argument that the union models pass to ModND.
            rs = rs & Indent & "ModND as external " & MyKinModule.Name & "ModND;" & vbCrLf & vbCrLf

            rs = rs & RefVars(MyKinModule.NDGlb.Var, "ModND", "module non-distributed variables") & vbCrLf
        End If

        rs = rs & Indent & "// declare class non-distributed variables" & vbCrLf
        ' Class variables and equations come from NDCls. ClsNDModelUnion tests these same two
        ' counts before instancing this model.
        rs = rs & DeclVars(MyKinModule.KinCls(iCls).NDCls.Var) & vbCrLf

        rs = rs & Indent & "// TODO: code your class non-distributed equations here" & vbCrLf
        rs = rs & DeclEqns(MyKinModule.KinCls(iCls).NDCls.Eqn) & vbCrLf
        rs = rs & "End"

        ClsNDModel = rs

    End Function

End Module
End Namespace
