Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Object
Partial Module WizardUtil

    Function ClsDistModel(ByVal MyKinModule As KINPROCLib.KinModule, ByVal iCls As Short, ByVal Parent As String, ByVal GenCompact As Short) As String

        ClsDistModel = ""

        ClsDistModel = ClsDistModel & "Model " & MyKinModule.KinCls(iCls).Name & "ClsDist" & vbCrLf
        ClsDistModel = ClsDistModel & Banner

        ClsDistModel = ClsDistModel & Indent & "// declare reaction global structure " & vbCrLf
        ClsDistModel = ClsDistModel & Indent & "IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf & vbCrLf

        ClsDistModel = ClsDistModel & Indent & "// class pointer" & vbCrLf
        ClsDistModel = ClsDistModel & Indent & "iCls as external Integerparameter;" & vbCrLf & vbCrLf

        ClsDistModel = ClsDistModel & Indent & "// subclass pointer" & vbCrLf
        ClsDistModel = ClsDistModel & Indent & "iSubCls as hidden integerparameter(description:""ART internal parameter; do not modify."");" & vbCrLf & vbCrLf

        ClsDistModel = ClsDistModel & Indent & "//  ConcType pointer" & vbCrLf
        ClsDistModel = ClsDistModel & Indent & "iClsConcType as hidden IntegerParameter(description:""ART internal parameter; do not modify."");" & vbCrLf & vbCrLf

        'Module structure variables (global structure)
        If (GenCompact = 0 Or _
            MyKinModule.NDGlb.Param.Count > 0 _
            ) Then
            ClsDistModel = ClsDistModel & RefVars(MyKinModule.NDGlb.Param, "IRxnCfg.ModParam", "module global structure variables") & vbCrLf & vbCrLf
        End If

        'Class structure variables (global structure)
        Dim Prefix As String
        If (GenCompact = 0 Or _
            MyKinModule.KinCls(iCls).NDCls.Param.Count > 0 Or _
            MyKinModule.KinCls(iCls).DistCls.Var.Count > 0 Or _
            MyKinModule.KinCls(iCls).DistCls.Eqn.Count > 0 _
            ) Then
            Prefix = "IRxnCfg.ClsParam(iCls)." & MyKinModule.KinCls(iCls).Name & "(iSubCls)"
            ClsDistModel = ClsDistModel & RefVars(MyKinModule.KinCls(iCls).NDCls.Param, Prefix, "class global structure variables") & vbCrLf
        End If

        ClsDistModel = ClsDistModel & Indent & "// declare non-distributed reaction model " & vbCrLf
        ClsDistModel = ClsDistModel & Indent & "iCfg as external Integerparameter;" & vbCrLf
        ClsDistModel = ClsDistModel & Indent & "IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & vbCrLf & vbCrLf

        'Module non-distributed variables
        If (GenCompact = 0 Or _
            MyKinModule.NDGlb.Var.Count > 0 Or _
            MyKinModule.NDGlb.Eqn.Count > 0 _
            ) Then
            ClsDistModel = ClsDistModel & RefVars(MyKinModule.NDGlb.Var, "IRxnCfgModel(iCfg).ModND", "module non-distributed variables") & vbCrLf
        End If


        'Class non-distributed variables
        If (GenCompact = 0 Or _
           MyKinModule.KinCls(iCls).NDCls.Var.Count > 0 Or _
           MyKinModule.KinCls(iCls).NDCls.Eqn.Count > 0 _
           ) Then
            Prefix = "IRxnCfgModel(iCfg).ClsND(iCls)." & MyKinModule.KinCls(iCls).Name & "(iSubCls)"
            ClsDistModel = ClsDistModel & RefVars(MyKinModule.KinCls(iCls).NDCls.Var, Prefix, "class non-distributed variables") & vbCrLf
        End If

        'Include submodel for module distributed variables and equations
        If (GenCompact = 0 Or _
          MyKinModule.DistGlb.Var.Count > 0 Or _
          MyKinModule.DistGlb.Eqn.Count > 0 _
          ) Then

            ClsDistModel = ClsDistModel & Indent & "// include submodel for module distributed variables" & vbCrLf
            ClsDistModel = ClsDistModel & Indent & "ModDist as external " & MyKinModule.Name & "ModDist;" & vbCrLf & vbCrLf
            ClsDistModel = ClsDistModel & RefVars(MyKinModule.DistGlb.Var, "ModDist", "module distributed variables") & vbCrLf
        End If

        ClsDistModel = ClsDistModel & Indent & "for i in IRxnCfg.ConcTypeSet do" & vbCrLf
        ClsDistModel = ClsDistModel & Indent & "   if( IRxnCfg.ClsParam(iCls)." & MyKinModule.KinCls(iCls).Name & "(iSubCls).Phase == IRxnCfg.ActiveConcType(i,1) and" & vbCrLf
        ClsDistModel = ClsDistModel & Indent & "       IRxnCfg.ClsParam(iCls)." & MyKinModule.KinCls(iCls).Name & "(iSubCls).CBasis == IRxnCfg.ActiveConcType(i,2)) then" & vbCrLf
        ClsDistModel = ClsDistModel & Indent & "       iClsConcType: i;" & vbCrLf
        ClsDistModel = ClsDistModel & Indent & "   endif" & vbCrLf
        ClsDistModel = ClsDistModel & Indent & "endfor" & vbCrLf & vbCrLf

        'concentration in rate expression
        ClsDistModel = ClsDistModel & Indent & "DrvForce([iClsConcType]) as external " & MyKinModule.Name & "Mf2Conc;       // concentration used in rate expression" & vbCrLf

        'declare reactor distributed variables
        ClsDistModel = ClsDistModel & DeclRxrDist(False) & vbCrLf

        'Declare class distributed variables
        ClsDistModel = ClsDistModel & Indent & "// declare class distributed variables" & vbCrLf
        ClsDistModel = ClsDistModel & DeclVars(MyKinModule.KinCls(iCls).DistCls.Var) & vbCrLf

        'Write class distributed equation header
        ClsDistModel = ClsDistModel & Indent & "// TODO: code your class distributed equations here" & vbCrLf
        ClsDistModel = ClsDistModel & DeclEqns(MyKinModule.KinCls(iCls).DistCls.Eqn) & vbCrLf

        ClsDistModel = ClsDistModel & "End"

    End Function

    Function RxnNDModel(ByVal MyKinModule As KINPROCLib.KinModule, ByVal iCls As Short, ByVal Parent As String, ByVal GenCompact As Short) As String

        RxnNDModel = ""

        RxnNDModel = RxnNDModel & "Model " & MyKinModule.KinCls(iCls).Name & "RxnND" & vbCrLf
        RxnNDModel = RxnNDModel & Banner

        RxnNDModel = RxnNDModel & Indent & "// declare reaction global structure " & vbCrLf
        RxnNDModel = RxnNDModel & Indent & "IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf & vbCrLf

        RxnNDModel = RxnNDModel & Indent & "//  class pointer" & vbCrLf
        RxnNDModel = RxnNDModel & Indent & "iCls as hidden IntegerParameter(description:""ART internal parameter; do not modify."");" & vbCrLf & vbCrLf

        RxnNDModel = RxnNDModel & Indent & "//  subclass pointer" & vbCrLf
        RxnNDModel = RxnNDModel & Indent & "iSubCls as hidden IntegerParameter(description:""ART internal parameter; do not modify."");" & vbCrLf & vbCrLf

        RxnNDModel = RxnNDModel & Indent & "//  reaction pointer" & vbCrLf
        RxnNDModel = RxnNDModel & Indent & "iRxn as hidden StringParameter(description:""ART internal parameter; do not modify."");" & vbCrLf & vbCrLf

        'Module structure variables (global structure)
        If (GenCompact = 0 Or _
            MyKinModule.NDGlb.Param.Count > 0 _
            ) Then
            RxnNDModel = RxnNDModel & RefVars(MyKinModule.NDGlb.Param, "IRxnCfg.ModParam", "module global structure variables") & vbCrLf
        End If

        'Class structure variables (global structure)
        Dim Prefix As String
        If (GenCompact = 0 Or _
            MyKinModule.KinCls(iCls).NDCls.Param.Count > 0 Or _
            MyKinModule.KinCls(iCls).DistCls.Var.Count > 0 Or _
            MyKinModule.KinCls(iCls).DistCls.Eqn.Count > 0 _
            ) Then
            Prefix = "IRxnCfg.ClsParam(iCls)." & MyKinModule.KinCls(iCls).Name & "(iSubCls)"
            RxnNDModel = RxnNDModel & RefVars(MyKinModule.KinCls(iCls).NDCls.Param, Prefix, "class global structure variables") & vbCrLf
        End If

        'Reaction structure variables (global structure)
        If (GenCompact = 0 Or _
           MyKinModule.KinCls(iCls).NDRxn.Param.Count > 0 _
           ) Then
            Prefix = "IRxnCfg.RxnParam(iRxn)." & MyKinModule.KinCls(iCls).Name & "(1)"
            RxnNDModel = RxnNDModel & RefVars(MyKinModule.KinCls(iCls).NDRxn.Param, Prefix, "reaction global structure variables") & vbCrLf
        End If

        'Support for common reactor variables and parameters
        RxnNDModel = RxnNDModel & DeclRxrND(True) & vbCrLf

        'Include submodel for module non-distributed variables
        If (GenCompact = 0 Or _
            MyKinModule.NDGlb.Var.Count > 0 Or _
            MyKinModule.NDGlb.Eqn.Count > 0 _
            ) Then
            RxnNDModel = RxnNDModel & Indent & "// include submodel for module non-distributed variables" & vbCrLf
            RxnNDModel = RxnNDModel & Indent & "ModND as external " & MyKinModule.Name & "ModND;" & vbCrLf & vbCrLf
            RxnNDModel = RxnNDModel & RefVars(MyKinModule.NDGlb.Var, "ModND", "module non-distributed variables") & vbCrLf
        End If

        'Include submodel for class non-distributed variables
        If (GenCompact = 0 Or _
           MyKinModule.KinCls(iCls).NDCls.Var.Count > 0 Or _
           MyKinModule.KinCls(iCls).NDCls.Eqn.Count > 0 _
           ) Then
            RxnNDModel = RxnNDModel & Indent & "// include submodel for class non-distributed variables" & vbCrLf
            RxnNDModel = RxnNDModel & Indent & "ClsND([iCls]) as external " & MyKinModule.Name & "ClsNDUnion;" & vbCrLf & vbCrLf
            Prefix = "ClsND(iCls)." & MyKinModule.KinCls(iCls).Name & "(iSubCls)"
            RxnNDModel = RxnNDModel & RefVars(MyKinModule.KinCls(iCls).NDCls.Var, Prefix, "class non-distributed variables") & vbCrLf
        End If

        'Declare reaction non-distributed variables
        RxnNDModel = RxnNDModel & Indent & "// declare reaction non-distributed variables" & vbCrLf
        RxnNDModel = RxnNDModel & DeclVars(MyKinModule.KinCls(iCls).NDRxn.Var) & vbCrLf

        'Write class distributed equation header
        RxnNDModel = RxnNDModel & Indent & "// TODO: code your class distributed equations here" & vbCrLf
        RxnNDModel = RxnNDModel & DeclEqns(MyKinModule.KinCls(iCls).NDRxn.Eqn) & vbCrLf

        RxnNDModel = RxnNDModel & "End"

    End Function

    Function RxnDistModel(ByVal MyKinModule As KINPROCLib.KinModule, ByVal iCls As Short, ByVal Parent As String, ByVal GenCompact As Short) As String

        Dim Prefix As String
        Dim KineticParams As KINPROCLib.VarColl
        KineticParams = New KINPROCLib.VarColl

        RxnDistModel = ""

        RxnDistModel = RxnDistModel & "Model " & MyKinModule.KinCls(iCls).Name & "RxnRate" & vbCrLf
        RxnDistModel = RxnDistModel & Banner
        RxnDistModel = RxnDistModel & Indent & "// declare reaction global structure " & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf & vbCrLf

        RxnDistModel = RxnDistModel & Indent & "// class pointer" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "iCls as external integerParameter;" & vbCrLf & vbCrLf

        RxnDistModel = RxnDistModel & Indent & "// subclass pointer" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "iSubCls as external integerparameter;" & vbCrLf & vbCrLf

        RxnDistModel = RxnDistModel & Indent & "//  reaction pointer" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "iRxn as external StringParameter;" & vbCrLf & vbCrLf

        RxnDistModel = RxnDistModel & Indent & "//  ConcType pointer" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "iRxnConcType as external integerParameter;" & vbCrLf & vbCrLf

        'Module structure variables (global structure)
        If (GenCompact = 0 Or _
            MyKinModule.NDGlb.Param.Count > 0 _
            ) Then
            RxnDistModel = RxnDistModel & RefVars(MyKinModule.NDGlb.Param, "IRxnCfg.ModParam", "module global structure variables") & vbCrLf
        End If

        'Class structure variables (global structure)
        If (GenCompact = 0 Or _
            MyKinModule.KinCls(iCls).NDCls.Param.Count > 0 Or _
            MyKinModule.KinCls(iCls).DistCls.Var.Count > 0 Or _
            MyKinModule.KinCls(iCls).DistCls.Eqn.Count > 0 _
            ) Then
            Prefix = "IRxnCfg.ClsParam(iCls)." & MyKinModule.KinCls(iCls).Name & "(iSubCls)"
            RxnDistModel = RxnDistModel & RefVars(MyKinModule.KinCls(iCls).NDCls.Param, Prefix, "class global structure variables") & vbCrLf
        End If

        'Reaction structure variables (global structure)
        If (GenCompact = 0 Or _
            MyKinModule.KinCls(iCls).NDRxn.Param.Count > 0 _
            ) Then
            Prefix = "IRxnCfg.RxnParam(iRxn)." & MyKinModule.KinCls(iCls).Name
            RxnDistModel = RxnDistModel & RefVars(MyKinModule.KinCls(iCls).NDRxn.Param, Prefix, "reaction global structure variables") & vbCrLf
        End If

        RxnDistModel = RxnDistModel & Indent & "// declare non-distributed reaction model " & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "iCfg as external integerparameter;" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & vbCrLf & vbCrLf

        'Module non-distributed variables
        If (GenCompact = 0 Or _
            MyKinModule.NDGlb.Var.Count > 0 Or _
            MyKinModule.NDGlb.Eqn.Count > 0 _
            ) Then
            RxnDistModel = RxnDistModel & RefVars(MyKinModule.NDGlb.Var, "IRxnCfgModel(iCfg).ModND", "module non-distributed variables") & vbCrLf
        End If

        'Class non-distributed variables
        If (GenCompact = 0 Or _
            MyKinModule.KinCls(iCls).NDCls.Var.Count > 0 Or _
            MyKinModule.KinCls(iCls).NDCls.Eqn.Count > 0 _
            ) Then
            Prefix = "IRxnCfgModel(iCfg).ClsND(iCls)." & MyKinModule.KinCls(iCls).Name & "(iSubCls)"
            RxnDistModel = RxnDistModel & RefVars(MyKinModule.KinCls(iCls).NDCls.Var, Prefix, "class non-distributed variables") & vbCrLf
        End If

        'Reaction non-distributed variables
        If (GenCompact = 0 Or _
            MyKinModule.KinCls(iCls).NDRxn.Var.Count > 0 Or _
            MyKinModule.KinCls(iCls).NDRxn.Eqn.Count > 0 _
            ) Then
            Prefix = "IRxnCfgModel(iCfg).RxnND(iRxn)." & MyKinModule.KinCls(iCls).Name & "(iSubCls)"
            RxnDistModel = RxnDistModel & RefVars(MyKinModule.KinCls(iCls).NDRxn.Var, Prefix, "reaction non-distributed variables") & vbCrLf
        End If

        'Include submodel for module distributed variables and equations
        If (GenCompact = 0 Or _
          MyKinModule.DistGlb.Var.Count > 0 Or _
          MyKinModule.DistGlb.Eqn.Count > 0 _
          ) Then
            RxnDistModel = RxnDistModel & Indent & "// include submodel for module distributed variables" & vbCrLf
            RxnDistModel = RxnDistModel & Indent & "ModDist as external " & MyKinModule.Name & "ModDist;" & vbCrLf & vbCrLf
            RxnDistModel = RxnDistModel & RefVars(MyKinModule.DistGlb.Var, "ModDist", "module distributed variables") & vbCrLf
        End If

        'Include submode for distributed class variables
        RxnDistModel = RxnDistModel & Indent & "// include distributed class variables" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "ClsDist([iCls]) as external " & MyKinModule.Name & "ClsDistUnion;" & vbCrLf & vbCrLf
        If (GenCompact = 0 Or _
          MyKinModule.KinCls(iCls).DistCls.Var.Count > 0 Or _
          MyKinModule.KinCls(iCls).DistCls.Eqn.Count > 0 _
          ) Then
            Prefix = "ClsDist([iCls])." & MyKinModule.KinCls(iCls).Name & "(iSubCls)"
            RxnDistModel = RxnDistModel & RefVars(MyKinModule.KinCls(iCls).DistCls.Var, Prefix, "class distributed variables") & vbCrLf
        End If

        'Support for common reaction variables and parameters
        'Add global parameters
        RxnDistModel = RxnDistModel & Indent & "// global parameters" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "hr_TO_s      as global realparameter;   //hr  ---> sec" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "C_TO_K       as global realparameter;   //Zero temperature in absolute units" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "R            as global realparameter;   //Ideal gas constant (kJ/kmol/k)" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "bar_to_N_m2  as global realparameter;   //bar -> N/sqm" & vbCrLf & vbCrLf

        'Support for common reaction variables and parameters
        'Add common distributed variables
        'These are usually required to reference Temperature, pressure, components
        RxnDistModel = RxnDistModel & Indent & "// common distributed variables" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "T    as external temperature;" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "P    as external pressure;" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "z(IRxnCfg.ActivePhase, componentlist)  as external molefraction;" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "Rho(IRxnCfg.ActivePhase)    as external dens_mol;" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "Mw(IRxnCfg.ActivePhase)     as external molweight;" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "Holdup(IRxnCfg.ActivePhase) as external fraction;" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "CatEff(IRxnCfg.ActivePhase) as external fraction;" & vbCrLf & vbCrLf

        'Declare local variables
        RxnDistModel = RxnDistModel & Indent & "// declare local variables" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "CompDrvForceTerm(IRxnCfg.RxnParam(iRxn).ActiveComps)        as realvariable(Description:""Driving force contribution of a component"");" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "ActiveComps as stringset;" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "ActiveComps:IRxnCfg.RxnParam(iRxn).ActiveComps;" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "ConcUser(ActiveComps) as realvariable(Description:""Concentration in user-specified units"");" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "DrvScale              as hidden realvariable(Description:""Scaling factor for driving force"",fixed,1.0);" & vbCrLf & vbCrLf

        RxnDistModel = RxnDistModel & Indent & "//  declare distributed reaction variables" & vbCrLf
        'concentration in rate expression
        RxnDistModel = RxnDistModel & Indent & "DrvForce([iRxnConcType]) as external " & MyKinModule.Name & "Mf2Conc;       // concentration used in rate expression" & vbCrLf


        RxnDistModel = RxnDistModel & Indent & "K([iRxn]) as external pos_large;" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "DrvForceTerm([iRxn]) as external pos_large;" & vbCrLf
        RxnDistModel = RxnDistModel & Indent & "Rate([iRxn]) as external reaction;" & vbCrLf & vbCrLf

        'Declare reaction distributed variables
        RxnDistModel = RxnDistModel & Indent & "// declare reaction distributed variables" & vbCrLf
        RxnDistModel = RxnDistModel & DeclVars(MyKinModule.KinCls(iCls).DistRxn.Var) & vbCrLf

        'Write rxn distributed equation header
        RxnDistModel = RxnDistModel & Indent & "// TODO: code your reaction distributed equations here" & vbCrLf
        RxnDistModel = RxnDistModel & DeclEqns(MyKinModule.KinCls(iCls).DistRxn.Eqn) & vbCrLf

        'Support for Kinetic parameters
        KineticParams.AddVar("pre_exp", 0.0)
        KineticParams.AddVar("Act_Energy", 0.0)
        KineticParams.AddVar("Temp_exp", 0.0)
        KineticParams.AddVar("Tref", 0.0)
        Prefix = "IRxnCfg.RxnParam(iRxn)"
        RxnDistModel = RxnDistModel & RefVars(KineticParams, Prefix, "kinetic parameters") & vbCrLf

        'Support for reaction rate calculation
        RxnDistModel = RxnDistModel & DeclReactionDistEqn(MyKinModule, iCls) & vbCrLf

        RxnDistModel = RxnDistModel & "End"

    End Function


    Function GetGUID() As String
        'This function is used to give IDs (not names) to ARTRxnBaseModel

        GetGUID = System.Guid.NewGuid.ToString

    End Function

    Function MyRxnModel(ByVal MyKinModule As KINPROCLib.KinModule, ByVal GenCompact As Short) As String
        'Purpose: Builds ARTModulenamRxnModel code using MyKinModule variable

        MyRxnModel = ""


        MyRxnModel = MyRxnModel & "Model " & MyKinModule.Name & "RxnModel uses ARTRxnBaseModel" & vbCrLf
        MyRxnModel = MyRxnModel & Banner
        MyRxnModel = MyRxnModel & Indent & "IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & vbCrLf & vbCrLf

        MyRxnModel = MyRxnModel & Indent & "// concentration used in rate expression" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "DrvForce(IRxnCfg.ConcTypeSet) as " & MyKinModule.Name & "Mf2Conc; " & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "For i in IRxnCfg.ConcTypeSet DO" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "    DrvForce(i).CBasis: IRxnCfg.ActiveConcType(i,2);" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "    DrvForce(i).Phase : IRxnCfg.ActiveConcType(i,1);" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "ENDFOR" & vbCrLf & vbCrLf

        MyRxnModel = MyRxnModel & Indent & "// calculate concentration for rate calculation" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "IDrvForce as " & MyKinModule.Name & "CalcConc(IRxnCfg:IRxnCfg);" & vbCrLf & vbCrLf

        'Module distributed variables
        If (GenCompact = 0 Or _
            MyKinModule.DistGlb.Var.Count > 0 Or _
            MyKinModule.DistGlb.Eqn.Count > 0 _
            ) Then
            MyRxnModel = MyRxnModel & Indent & "// distributed module variables" & vbCrLf
            MyRxnModel = MyRxnModel & Indent & "ModDist as " & MyKinModule.Name & "ModDist(IRxnCfg:IRxnCfg);" & vbCrLf & vbCrLf
        End If

        'Reaction class distributed variables
        MyRxnModel = MyRxnModel & Indent & "// distributed class variables" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "ClsDist(IRxnCfg.ClsSet) as " & MyKinModule.Name & "ClsDistUnion(IRxnCfg:IRxnCfg);" & vbCrLf & vbCrLf

        MyRxnModel = MyRxnModel & Indent & "// distributed reaction variables" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "RxnDist(IRxnCfg.RxnSet) as " & MyKinModule.Name & "RxnDistUnion(IRxnCfg:IRxnCfg) ;" & vbCrLf & vbCrLf

        'Reaction class pointer
        MyRxnModel = MyRxnModel & Indent & "// set class pointer for class submodel" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "for Cls in IRxnCfg.ClsSet do" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "    ClsDist(Cls).iCls : Cls;" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "    ClsDist(Cls).iClsConcType: IRxnCfg.ClsConcType(Cls);" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "endfor" & vbCrLf & vbCrLf

        MyRxnModel = MyRxnModel & Indent & "// set class and reaction pointers for reaction submodel" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "for i in IRxnCfg.RxnListSet do" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "  RxnDist(IRxnCfg.RxnList(i)).iRxn: IRxnCfg.RxnList(i);" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "  RxnDist(IRxnCfg.RxnList(i)).iCls: IRxnCfg.RxnCls(IRxnCfg.RxnList(i),1);" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "  RxnDist(IRxnCfg.RxnList(i)).iSubCls: IRxnCfg.RxnCls(IRxnCfg.RxnList(i),2);" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "  RxnDist(IRxnCfg.RxnList(i)).iRxnConcType: IRxnCfg.RxnConcType(IRxnCfg.RxnList(i));" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "endfor" & vbCrLf & vbCrLf

        'Let Mw scale with z
        MyRxnModel = MyRxnModel & Indent & "for phase in IRxnCfg.ActivePhase do" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "   Mw(phase)*sigma(z(phase,componentlist)) = sigma(IRxnCfgModel(iCfg).mws*z(phase,componentlist));" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "endfor" & vbCrLf & vbCrLf

        'Calculate the component reaction rate for each component...
        MyRxnModel = MyRxnModel & Indent & "// Calculate the component reaction rate for each component..." & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "for c in componentlist do" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "   for phase in IRxnCfg.ActivePhase do" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "       CompRate(phase,c) = Holdup(phase) * sigma(foreach(r in IRxnCfg.CStoich(phase,c).ActiveRxn)" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "                           IRxnCfgModel(iCfg).TotalAct(r)* Rate(r)*IRxnCfg.CStoich(phase,c).Coef(r));" & vbCrLf

        MyRxnModel = MyRxnModel & Indent & "   endfor" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "endfor" & vbCrLf & vbCrLf


        'Heat of reaction correction to duty
        MyRxnModel = MyRxnModel & Indent & "// Calculate the heat of reaction correction to duty" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "if (IRxnCfgModel(iCfg).CalcHeatOfReaction == ""Yes"") then" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "  for phase in IRxnCfg.ActivePhase do" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "    QRxnCorrPhase(phase) = sigma(foreach(iRxn in IRxnCfg.RxnSet)" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "                                     IRxnCfgModel(iCfg).DHRxnCorrPhase(phase,iRxn)*Rate(iRxn)*Holdup(Phase)" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "                            );" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "  endfor" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "  QRxnCorr = sigma(foreach(phase in IRxnCfg.ActivePhase)" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "                       QRxnCorrPhase (Phase)" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "                );" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "else" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "  QRxnCorrPhase = 0.0;" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "  QRxnCorr = 0.0;" & vbCrLf
        MyRxnModel = MyRxnModel & Indent & "endif" & vbCrLf & vbCrLf

        'System Data Section
        MyRxnModel = MyRxnModel & "//SYSTEM SECTION - WARNING: DO NOT EDIT" & vbCrLf
        MyRxnModel = MyRxnModel & "SystemData:  Text " & vbCrLf
        MyRxnModel = MyRxnModel & "<EXPORTDATA>AS::1" & vbCrLf
        MyRxnModel = MyRxnModel & "DISPLAY::" & MyKinModule.Name & vbCrLf
        MyRxnModel = MyRxnModel & "CATEGORY::ACM Reactions" & vbCrLf
        MyRxnModel = MyRxnModel & "GUID::{" & GetGUID() & "}" & vbCrLf
        MyRxnModel = MyRxnModel & "</EXPORTDATA>" & vbCrLf
        MyRxnModel = MyRxnModel & "EndText;" & vbCrLf
        MyRxnModel = MyRxnModel & vbCrLf
        MyRxnModel = MyRxnModel & "//SYSTEM SECTION END" & vbCrLf

        'Model End
        MyRxnModel = MyRxnModel & "end"

    End Function

    Function DeclVars(ByVal Vars As KINPROCLib.VarColl) As String
        Dim Idx As Short

        DeclVars = ""
        For Idx = 1 To Vars.Count
            DeclVars = DeclVars & Indent & Vars(Idx).Name & " as realvariable (" & Vars(Idx).Spec & "," & Vars(Idx).Value & ");" & vbCrLf
        Next

    End Function

    Function DeclEqns(ByVal Eqns As KINPROCLib.StrColl) As String
        Dim Idx As Short

        DeclEqns = ""
        For Idx = 1 To Eqns.Count
            DeclEqns = DeclEqns & "   //" & Eqns(Idx) & ":" & vbCrLf
        Next

    End Function
    Function RefVars(ByVal Vars As KINPROCLib.VarColl, ByVal Prefix As String, ByVal VarDescription As String) As String
        Dim Idx, NumSpaces, TotalSpaces As Short
        Dim blank As String

        'get the max length of the variable name
        TotalSpaces = VB.Len(VarDescription)
        For Idx = 1 To Vars.Count
            If VB.Len(Vars(Idx).Name) > TotalSpaces Then
                TotalSpaces = VB.Len(Vars(Idx).Name)
            End If
        Next

        TotalSpaces = 3 + TotalSpaces - VB.Len(VarDescription)
        RefVars = ""
        RefVars = RefVars & Indent & "//To reference " & VarDescription & ":" & VB.Space(TotalSpaces) & "Uses:" & vbCrLf
        If (Vars.Count = 0) Then
            blank = "Var"
            NumSpaces = VB.Len(VarDescription) + TotalSpaces + 1 - VB.Len(blank)

            RefVars = RefVars & Indent & "//" & VB.Space(13) & blank & VB.Space(NumSpaces) & Prefix & "." & blank & vbCrLf
        Else
            For Idx = 1 To Vars.Count
                NumSpaces = VB.Len(VarDescription) + TotalSpaces + 1 - VB.Len(Vars(Idx).Name)
                RefVars = RefVars & Indent & "//" & VB.Space(13) & Vars(Idx).Name & VB.Space(NumSpaces) & Prefix & "." & Vars(Idx).Name & vbCrLf
            Next
        End If

    End Function

    Function DeclRxrND(ByVal Extended As Boolean) As String

        DeclRxrND = ""

        DeclRxrND = DeclRxrND & Indent & "// declare common reactor variables, DO NOT CHANGE!" & vbCrLf
        DeclRxrND = DeclRxrND & Indent & "CatDensity          as external dens_mass;  // Catalyst density" & vbCrLf
        DeclRxrND = DeclRxrND & Indent & "BedVoidage          as external cat_fraction; // Reactor bed void fraction" & vbCrLf
        DeclRxrND = DeclRxrND & Indent & "Mws(componentlist)  as external molweight;     // Comp. molweight" & vbCrLf

        If Extended Then
        Else
        End If

    End Function
    Function DeclRxrDist(ByVal Extended As Boolean) As String

        DeclRxrDist = ""

        DeclRxrDist = DeclRxrDist & Indent & "// declare common reactor variables, DO NOT DELETE/MODIFY!" & vbCrLf
        DeclRxrDist = DeclRxrDist & Indent & "T                                     as external temperature;   // temperature" & vbCrLf
        DeclRxrDist = DeclRxrDist & Indent & "P                                     as external pressure;      // Pressure" & vbCrLf
        DeclRxrDist = DeclRxrDist & Indent & "z(IRxnCfg.ActivePhase, componentlist) as external molefraction;  // mole fraction" & vbCrLf
        DeclRxrDist = DeclRxrDist & Indent & "Rho(IRxnCfg.ActivePhase)              as external dens_mol;      // Density" & vbCrLf
        DeclRxrDist = DeclRxrDist & Indent & "Mw(IRxnCfg.ActivePhase)               as external molweight;     // Total molweight" & vbCrLf
        DeclRxrDist = DeclRxrDist & Indent & "Holdup(IRxnCfg.ActivePhase)           as external fraction;      // Holdup" & vbCrLf
        DeclRxrDist = DeclRxrDist & Indent & "CatEff(IRxnCfg.ActivePhase)           as external fraction;      // Catalyst efficiency" & vbCrLf

        If Extended Then
        Else
        End If

    End Function

    Function DeclReactionDist() As String

        DeclReactionDist = ""

        DeclReactionDist = DeclReactionDist & Indent & "// declare common reaction variables, DO NOT DELETE/MODIFY!" & vbCrLf
        DeclReactionDist = DeclReactionDist & Indent & "K([iRxn]) as external pos_large; // rate constants" & vbCrLf
        DeclReactionDist = DeclReactionDist & Indent & "Rate([iRxn]) as external reaction;  // reaction rates" & vbCrLf

    End Function

End Module
