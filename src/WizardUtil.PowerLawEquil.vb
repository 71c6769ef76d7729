' Builds the source text of two reaction-rate template models as strings, and passes such text to
' the simulation object to create model types. PowerLawRxnRate and EquilRxnRate each start with a
' Model header named after the kinetics module, append Banner, then add declarations and equations
' line by line, each ended with vbCrLf, so the returned string is a whole model closed by End.
' Both generators read only MyKinModule.Name, so every per-reaction choice (rate-constant method,
' basis, reversibility, status) is made by if-branches inside the generated model, not in VB.
' WriteModel hands a generated string to CreateType, and CheckModelExist probes for a model
' through GetModelText. Both use On Error handlers that turn specific error numbers into a Boolean
' result.
Imports System.Windows.Forms
Imports KINPROCLib
Imports System.Resources
Imports System.Reflection
Imports AspenCustomModelerLibrary
Partial Module WizardUtil

#Region "Generate template models"


    ''' <summary>
    ''' Returns the full text of a power-law kinetic rate model. The text computes a rate constant
    ''' K, per-component concentration factors, and an optional reverse term, then combines them
    ''' into Rate(iRxn) on a reactor-volume or catalyst-weight basis. The string is only built here;
    ''' nothing is sent to the simulation, so a caller passes it on, for example to WriteModel.
    ''' </summary>
    Public Function PowerLawRxnRate(ByVal MyKinModule As KINPROCLib.KinModule) As String
        Dim Content As String = ""
        ' The model name is the module name plus a fixed suffix, so a module named Abc yields
        ' AbcPowerLawRxnRate. The same prefix is used below for RxnCfg, RxnCfgModel, ClsDistUnion,
        ' Mf2Conc and CalcKeq, so the generated text only resolves if types with those prefixed
        ' names exist.
        Content = Content & "Model " & MyKinModule.Name & "PowerLawRxnRate" & vbCrLf
        Content = Content & Banner
        'Initialization

        Content = Content & "   IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf
        ' IRxnCfgModel is indexed by iCfg and later supplies RxnStatus, BedVoidage and CatDensity.
        ' Together with IRxnCfg it is the only source of per-reaction settings in the equations.
        Content = Content & "   iCfg as external integerparameter;" & vbCrLf
        Content = Content & "   IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & vbCrLf & vbCrLf
        'Declaration of variables
        'global parameters
        Content = Content & "   // global parameters" & vbCrLf
        ' hr_TO_s and R enter the rate and Arrhenius terms, and bar_to_N_m2 only enters DrvScale.
        ' C_TO_K is added to T everywhere T is used, so every temperature formula below works on T
        ' + C_TO_K rather than on T itself.
        Content = Content & "   hr_TO_s      as global realparameter;   //hr  ---> sec" & vbCrLf
        Content = Content & "   C_TO_K       as global realparameter;   //Zero temperature in absolute units" & vbCrLf
        Content = Content & "   R            as global realparameter;   //Ideal gas constant (kJ/kmol/k)" & vbCrLf
        Content = Content & "   bar_to_N_m2  as global realparameter;   //bar to N/sqm" & vbCrLf & vbCrLf
        'distributed variables
        Content = Content & "   // common distributed variables" & vbCrLf
        Content = Content & "   T    as external temperature;" & vbCrLf
        Content = Content & "   P    as external pressure;" & vbCrLf
        ' These arrays are indexed by IRxnCfg.ActivePhase. Of them, Holdup and CatEff are read
        ' only in the Cat-Wt rate branch, and z only in the equilibrium model.
        Content = Content & "   z(IRxnCfg.ActivePhase, componentlist)  as external molefraction;" & vbCrLf
        Content = Content & "   Rho(IRxnCfg.ActivePhase)    as external dens_mol;" & vbCrLf
        Content = Content & "   Mw(IRxnCfg.ActivePhase)     as external molweight;" & vbCrLf
        Content = Content & "   Holdup(IRxnCfg.ActivePhase) as external fraction;" & vbCrLf
        Content = Content & "   CatEff(IRxnCfg.ActivePhase) as external fraction;" & vbCrLf & vbCrLf
        Content = Content & "   // class pointer" & vbCrLf
        Content = Content & "   iCls as external integerParameter;" & vbCrLf & vbCrLf
        Content = Content & "   // subclass pointer" & vbCrLf
        Content = Content & "   iSubCls as external integerparameter;" & vbCrLf & vbCrLf
        Content = Content & "   //  reaction pointer" & vbCrLf
        ' iRxn is a string parameter, so every array declared with [iRxn] holds one element keyed
        ' by this reaction's name, and the equations below always refer to that single element.
        Content = Content & "   iRxn as external StringParameter;" & vbCrLf & vbCrLf
        Content = Content & "   //  ConcType pointer" & vbCrLf
        Content = Content & "   iRxnConcType as external integerParameter;" & vbCrLf & vbCrLf
        'include user's defined variables 
        Content = Content & "   // include distributed class variables" & vbCrLf
        Content = Content & "   ClsDist([iCls]) as external " & MyKinModule.Name & "ClsDistUnion;" & vbCrLf & vbCrLf
        'distributed reaction variables
        Content = Content & "   //  declaration of distributed reaction variables" & vbCrLf
        ' The [iRxnConcType] index picks one concentration submodel, and ConcUser reads its
        ' Conc(c) values. Changing iRxnConcType therefore changes which concentrations feed every
        ' driving-force term.
        Content = Content & "   DrvForce([iRxnConcType]) as external " & MyKinModule.Name & "Mf2Conc;       // concentration used in rate expression" & vbCrLf
        Content = Content & "   K([iRxn]) as external pos_large;" & vbCrLf
        Content = Content & "   KRev([iRxn])  as external pos_large;" & vbCrLf
        Content = Content & "   KEq([iRxn])   as external notype;" & vbCrLf
        Content = Content & "   LnKEq([iRxn])   as external notype;" & vbCrLf
        Content = Content & "   DrvForceTerm([iRxn]) as external pos_large;" & vbCrLf
        Content = Content & "   DrvForceTermRev([iRxn]) as external pos_large;" & vbCrLf
        Content = Content & "   Rate([iRxn]) as external reaction;" & vbCrLf
        ' DFC and DFCRev get equations only in the reversible, user-specified branch further down.
        ' The other reversible branch sets both to 1.0.
        Content = Content & "   DFC      as realvariable(1.0, Description:""Driving force constant for forward reaction"");" & vbCrLf
        Content = Content & "   DFCRev   as realvariable(0.0, Description:""Driving force constant for reverse reaction"");" & vbCrLf & vbCrLf
        'Equations
        Content = Content & "   //Compute equilibrium constant for reversible rxn" & vbCrLf
        ' The index range 1:(Reversible == "Yes") is sized by the test, so the CalcKeq submodel
        ' that supplies KEq is created only for reversible reactions.
        Content = Content & "   EquilCalc([1:(IrxnCfg.RxnParam(iRxn).Reversible ==""Yes"")]) as " & MyKinModule.Name & "CalcKeq(IRxnCfg:IRxnCfg) ;" & vbCrLf & vbCrLf


        'Compute driving force contributions of each component
        Content = Content & "   //Compute driving force contributions of each component" & vbCrLf
        ' The forward terms are indexed by ActiveComps and the reverse terms by ActiveCompsRev.
        ' The two sets can differ, so each direction has its own exponents and products.
        Content = Content & "   CompDrvForceTerm(IRxnCfg.RxnParam(iRxn).ActiveComps)        as realvariable(Description:""Driving force contribution of a component"");" & vbCrLf
        Content = Content & "   CompDrvForceTermRev(IRxnCfg.RxnParam(iRxn).ActiveCompsRev)  as realvariable(Description:""Reverse driving force contribution of a component"");" & vbCrLf
        Content = Content & "   ActiveComps as stringset;" & vbCrLf
        ' ActiveComps is the union of both directions, so ConcUser below has a value for every
        ' component either product reads.
        Content = Content & "   ActiveComps:IRxnCfg.RxnParam(iRxn).ActiveComps+IRxnCfg.RxnParam(iRxn).ActiveCompsRev;" & vbCrLf
        Content = Content & "   ConcUser(ActiveComps) as realvariable(Description:""Concentration in user-specified units"");" & vbCrLf
        ' DrvScale is declared fixed at 1.0. The ':' assignments further down replace that value
        ' when the partial-pressure basis in N/sqm is chosen.
        Content = Content & "   DrvScale              as hidden realvariable   (Description:""Scaling factor for driving force"",fixed,1.0);" & vbCrLf & vbCrLf

        'reaction
        Content = Content & "   //  define distributed reaction equations" & vbCrLf
        ' KMethod picks the rate-constant form: "Standard" uses absolute T directly, "Reference"
        ' scales by a reference temperature Tref, and any other value sets K to 0.
        Content = Content & "   if(IRxnCfg.RxnParam(iRxn).KMethod == ""Standard"") then" & vbCrLf

        ' For a partial-pressure basis in N/sqm, K is written divided by pre_exp plus 1e-35, so
        ' the equation stays defined when pre_exp is 0. That form gives K = 1e-35 times the
        ' temperature factor instead of a division by zero.
        Content = Content & "     if(IRxnCfg.RxnParam(iRxn).CBasis ==""Partial pressure"" AND " & vbCrLf
        Content = Content & "       IRxnCfg.RxnParam(iRxn).PresUnit ==""N/sqm"") then" & vbCrLf
        Content = Content & "       RateConstantP:" & vbCrLf
        Content = Content & "       K(iRxn)/(1e-35+IRxnCfg.RxnParam(iRxn).pre_exp) =" & vbCrLf
        Content = Content & "                  (T + C_TO_K)^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
        Content = Content & "                  EXP(-1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/(R*(T + C_TO_K)));" & vbCrLf
        Content = Content & "     else" & vbCrLf
        Content = Content & "       RateConstant:" & vbCrLf
        Content = Content & "       K(iRxn) = IRxnCfg.RxnParam(iRxn).pre_exp *" & vbCrLf
        Content = Content & "                    (T + C_TO_K)^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
        Content = Content & "                    EXP(-1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/(R*(T + C_TO_K)));" & vbCrLf

        Content = Content & "     endif" & vbCrLf
        ' The starting value for K uses the plain product form whichever basis branch supplied the
        ' equation. Both forms agree for nonzero pre_exp, so the solver starts at the solution of
        ' either.
        Content = Content & "     K(iRxn) : IRxnCfg.RxnParam(iRxn).pre_exp *" & vbCrLf
        Content = Content & "               (T + C_TO_K)^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
        Content = Content & "               EXP(-1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/(R*(T + C_TO_K)));" & vbCrLf
        ' Worked case: at T = Tref the temperature ratio is 1 and the bracket 1/(T+C_TO_K) -
        ' 1/(Tref+C_TO_K) is 0. K then equals pre_exp whatever Temp_exp and Act_Energy are.
        Content = Content & "   Elseif (IRxnCfg.RxnParam(iRxn).KMethod == ""Reference"") then" & vbCrLf
        Content = Content & "     if(IRxnCfg.RxnParam(iRxn).CBasis ==""Partial pressure"" AND " & vbCrLf
        Content = Content & "       IRxnCfg.RxnParam(iRxn).PresUnit ==""N/sqm"") then" & vbCrLf
        Content = Content & "       RateConstantP:" & vbCrLf
        Content = Content & "         K(iRxn)/(IRxnCfg.RxnParam(iRxn).pre_exp+1E-35) =" & vbCrLf
        Content = Content & "              ((T + C_TO_K)/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K))^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
        Content = Content & "               EXP(-(1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/R)*" & vbCrLf
        Content = Content & "               (1/(T + C_TO_K)-1/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K)));" & vbCrLf
        Content = Content & "     else" & vbCrLf
        Content = Content & "       RateConstant:" & vbCrLf
        Content = Content & "          K(iRxn) = IRxnCfg.RxnParam(iRxn).pre_exp *" & vbCrLf
        Content = Content & "                ((T + C_TO_K)/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K))^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
        Content = Content & "                 EXP(-(1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/R)*" & vbCrLf
        Content = Content & "                 (1/(T + C_TO_K)-1/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K)));" & vbCrLf & vbCrLf
        Content = Content & "     endif" & vbCrLf
        Content = Content & "     K(iRxn) : IRxnCfg.RxnParam(iRxn).pre_exp *" & vbCrLf
        Content = Content & "               ((T + C_TO_K)/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K))^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
        Content = Content & "               EXP(-(1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/R)*" & vbCrLf
        Content = Content & "               (1/(T + C_TO_K)-1/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K)));" & vbCrLf & vbCrLf
        ' An unrecognised KMethod gives K = 0, so the forward part of Rate vanishes and only a
        ' reverse term, if any, remains.
        Content = Content & "   Else" & vbCrLf
        Content = Content & "     RateConstant:  K(iRxn) = 0;" & vbCrLf
        Content = Content & "                    K(iRxn) : 0;" & vbCrLf
        Content = Content & "   Endif" & vbCrLf & vbCrLf

        Content = Content & "   //Compute concentration in user specified units" & vbCrLf
        Content = Content & "   for c in ActiveComps do" & vbCrLf
        ' Worked example: Conc = 5 with ConcUnitConv2 = 1 and ConcUnitConv1 = 2 gives ConcUser =
        ' (5 - 1) / 2 = 2. A zero ConcUnitConv1 would divide by zero here.
        Content = Content & "     ConcUser(c) = (DrvForce([iRxnConcType]).Conc(c) - IRxnCfg.RxnParam(iRxn).ConcUnitConv2)/IRxnCfg.RxnParam(iRxn).ConcUnitConv1;" & vbCrLf
        Content = Content & "     ConcUser(c) : (DrvForce(iRxnConcType).Conc(c) - IRxnCfg.RxnParam(iRxn).ConcUnitConv2)/IRxnCfg.RxnParam(iRxn).ConcUnitConv1;" & vbCrLf
        Content = Content & "   endfor" & vbCrLf & vbCrLf

        Content = Content & "   for c in  IRxnCfg.RxnParam(iRxn).ActiveComps do" & vbCrLf
        ' The equation is written as a ratio equal to 1 rather than CompDrvForceTerm =
        ' base^Exponent. Max(...,1d-35) keeps the base positive when a concentration is zero or
        ' negative. Example: ConcUser = 0 and Exponent = 2 give (1e-35)^2, and Exponent = 0 gives
        ' exactly 1.
        Content = Content & "     1 = CompDrvForceTerm(c)/Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).Exponent(c);" & vbCrLf
        Content = Content & "     CompDrvForceTerm(c) : Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).Exponent(c);" & vbCrLf
        Content = Content & "   endfor" & vbCrLf & vbCrLf

        Content = Content & "   if (IRxnCfg.RxnParam(iRxn).CBasis ==""Partial pressure"" AND IRxnCfg.RxnParam(iRxn).PresUnit ==""N/sqm"") then" & vbCrLf
        ' DrvScale is bar_to_N_m2 raised to the sum of the forward exponents. Example: exponents 1
        ' and 2 give bar_to_N_m2^3. Any other basis or pressure unit leaves DrvScale at 1.0.
        Content = Content & "     DrvScale : PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveComps) bar_to_N_m2^IRxnCfg.RxnParam(iRxn).Exponent(c) );" & vbCrLf
        Content = Content & "   else" & vbCrLf
        Content = Content & "     DrvScale : 1.0;" & vbCrLf
        Content = Content & "   endif" & vbCrLf & vbCrLf

        ' The forward driving force is the product of every per-component term. With exponents 1
        ' and 1 and ConcUser values 2 and 3, DrvForceTerm = 6.
        Content = Content & "   DFTerm: DrvForceTerm(iRxn)=PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveComps)CompDrvForceTerm(c));" & vbCrLf & vbCrLf
        Content = Content & "           DrvForceTerm(iRxn):PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveComps)CompDrvForceTerm(c));" & vbCrLf & vbCrLf

        ' Only reactions marked Reversible = "Yes" get a computed reverse term. All others fall to
        ' the Else branch, which zeroes KRev and DrvForceTermRev.
        Content = Content & "   If (IRxnCfg.RxnParam(iRxn).Reversible == ""Yes"") Then" & vbCrLf
        Content = Content & "     If (IRxnCfg.RxnParam(iRxn).RevParamCalc ==""User-Specified"") Then" & vbCrLf
        Content = Content & "       DFConst:" & vbCrLf
        ' DFC = Exp(Af + Bf/Tabs + Cf·ln Tabs + Df·Tabs), with Tabs = T + C_TO_K. Example: Bf = Cf
        ' = Df = 0 gives DFC = exp(Af), and Af = 0 gives 1. Only PowerLaw(1) is read.
        Content = Content & "        DFC = Exp(IRxnCfg.RxnParam(iRxn).PowerLaw(1).Af + IRxnCfg.RxnParam(iRxn).PowerLaw(1).Bf/(T+C_TO_K) + " & vbCrLf
        Content = Content & "                  IRxnCfg.RxnParam(iRxn).PowerLaw(1).Cf*loge(T+C_TO_K) + IRxnCfg.RxnParam(iRxn).PowerLaw(1).Df*(T+C_TO_K)" & vbCrLf
        Content = Content & "                 );" & vbCrLf
        Content = Content & "        DFC : Exp(IRxnCfg.RxnParam(iRxn).PowerLaw(1).Af + IRxnCfg.RxnParam(iRxn).PowerLaw(1).Bf/(T+C_TO_K) + " & vbCrLf
        Content = Content & "                  IRxnCfg.RxnParam(iRxn).PowerLaw(1).Cf*loge(T+C_TO_K) + IRxnCfg.RxnParam(iRxn).PowerLaw(1).Df*(T+C_TO_K)" & vbCrLf
        Content = Content & "                 );" & vbCrLf
        Content = Content & "       DFConstRev:" & vbCrLf
        Content = Content & "        DFCRev  = Exp(IRxnCfg.RxnParam(iRxn).PowerLaw(1).Ar + IRxnCfg.RxnParam(iRxn).PowerLaw(1).Br/(T+C_TO_K) + " & vbCrLf
        Content = Content & "                      IRxnCfg.RxnParam(iRxn).PowerLaw(1).Cr*loge(T+C_TO_K) + IRxnCfg.RxnParam(iRxn).PowerLaw(1).Dr*(T+C_TO_K)" & vbCrLf
        Content = Content & "                     );" & vbCrLf
        Content = Content & "        DFCRev  : Exp(IRxnCfg.RxnParam(iRxn).PowerLaw(1).Ar + IRxnCfg.RxnParam(iRxn).PowerLaw(1).Br/(T+C_TO_K) + " & vbCrLf
        Content = Content & "                      IRxnCfg.RxnParam(iRxn).PowerLaw(1).Cr*loge(T+C_TO_K) + IRxnCfg.RxnParam(iRxn).PowerLaw(1).Dr*(T+C_TO_K)" & vbCrLf
        Content = Content & "                     );" & vbCrLf
        Content = Content & "       RateConstantRev:" & vbCrLf
        ' In the user-specified case the reverse rate constant is tied to the forward one, so KRev
        ' follows K through every temperature change.
        Content = Content & "         KRev(iRxn) = K(iRxn);" & vbCrLf
        Content = Content & "         KRev(iRxn) : K(iRxn);" & vbCrLf
        Content = Content & "     Else" & vbCrLf
        Content = Content & "       DFC = 1.0;" & vbCrLf
        Content = Content & "       DFCRev =1.0; " & vbCrLf
        ' Otherwise KRev is linked to the equilibrium constant through KRev·KEq = K, written as a
        ' product so KEq = 0 causes no division in the equation. The starting value adds 1e-5 to
        ' KEq for the same reason.
        Content = Content & "       KRev(iRxn)*KEq(iRxn) = K(iRxn);" & vbCrLf
        Content = Content & "       KRev(iRxn) :  K(iRxn)/(KEq(iRxn)+1e-5);" & vbCrLf
        Content = Content & "     Endif" & vbCrLf & vbCrLf
        ' The reverse terms repeat the forward ratio-form equation, using ActiveCompsRev and
        ' ExponentRev in place of the forward set and exponents.
        Content = Content & "     for c in  IRxnCfg.RxnParam(iRxn).ActiveCompsRev do" & vbCrLf
        Content = Content & "       1 = CompDrvForceTermRev(c)/Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).ExponentRev(c);" & vbCrLf
        Content = Content & "       CompDrvForceTermRev(c) : Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).ExponentRev(c);" & vbCrLf
        Content = Content & "     endfor" & vbCrLf & vbCrLf
        Content = Content & "     DFTermrev:" & vbCrLf
        Content = Content & "     DrvForceTermRev(iRxn)  =PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveCompsRev)" & vbCrLf
        Content = Content & "     CompDrvForceTermRev(c));" & vbCrLf
        Content = Content & "     DrvForceTermRev(iRxn)  :PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveCompsRev)" & vbCrLf
        Content = Content & "     CompDrvForceTermRev(c));" & vbCrLf
        Content = Content & "   Else" & vbCrLf
        ' For an irreversible reaction both reverse quantities are fixed at 0, so Rate reduces to
        ' the forward term K·DrvForceTerm.
        Content = Content & "     DrvForceTermRev(iRxn) = 0.0;" & vbCrLf
        Content = Content & "     KRev(iRxn) = 0.0;" & vbCrLf
        Content = Content & "     DrvForceTermRev(iRxn) : 0.0;" & vbCrLf
        Content = Content & "     KRev(iRxn) : 0.0;" & vbCrLf
        Content = Content & "   EndIf" & vbCrLf & vbCrLf

        'reaction list
        Content = Content & "   if(IRxnCfg.RxnParam(iRxn).Status == ""Off"" OR IRxnCfgModel(iCfg).RxnStatus(iRxn) ==""Off"") then" & vbCrLf
        Content = Content & "     ReactionRate:" & vbCrLf
        Content = Content & "     Rate(iRxn) = 0;" & vbCrLf
        Content = Content & "     Rate(iRxn) : 0;" & vbCrLf
        ' The rate is only defined when Status is "On" and RBasis is "Reac-Vol" or "Cat-Wt". Other
        ' values of Status or RBasis generate no rate equation.
        Content = Content & "   Elseif (IRxnCfg.RxnParam(iRxn).Status == ""On"") then" & vbCrLf
        Content = Content & "     if(IRxnCfg.RxnParam(iRxn).RBasis == ""Reac-Vol"") then" & vbCrLf
        Content = Content & "       ReactionRate:" & vbCrLf
        ' Rate is the net forward-minus-reverse term scaled by hr_TO_s, RateUnitConv and DrvScale.
        ' Example: K = 2, DrvForceTerm = 3, KRev = 1, DrvForceTermRev = 4 give a net term of 6 - 4
        ' = 2 before scaling.
        Content = Content & "       Rate(iRxn) = hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*DrvScale*(K(iRxn)*DrvForceTerm(iRxn)- KRev(iRxn)* DrvForceTermRev(iRxn));" & vbCrLf
        Content = Content & "       Rate(iRxn) : hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*DrvScale*(K(iRxn)*DrvForceTerm(iRxn)- KRev(iRxn)* DrvForceTermRev(iRxn));" & vbCrLf
        Content = Content & "     Elseif(IRxnCfg.RxnParam(iRxn).RBasis == ""Cat-Wt"") then" & vbCrLf
        Content = Content & "       ReactionRate:" & vbCrLf
        ' On a catalyst-weight basis, Rate is multiplied by Holdup on the left instead of dividing
        ' by it, so a zero holdup gives no division. Example: BedVoidage = 0.4, CatDensity = 1000,
        ' CatEff = 1 and Holdup = 0.5 make Rate 0.6 × 1000 / 0.5 = 1200 times the Reac-Vol
        ' expression.
        Content = Content & "       Rate (IRxn) * Holdup(IRxnCfg.RxnParam(IRxn).Phase)  = " & vbCrLf
        Content = Content & "       (1.0 - IRxnCfgModel(iCfg).BedVoidage) * IRxnCfgModel(iCfg).CatDensity*CatEff(IRxnCfg.RxnParam(iRxn).Phase)*" & vbCrLf
        Content = Content & "       hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*DrvScale*(K(iRxn)*DrvForceTerm(iRxn)- KRev(iRxn)* DrvForceTermRev(iRxn));" & vbCrLf

        ' The starting value has to divide by Holdup to match the equation above, so it is
        ' undefined while Holdup is 0.
        Content = Content & "       Rate (IRxn) : (1.0/Holdup(IRxnCfg.RxnParam(IRxn).Phase))* " & vbCrLf
        Content = Content & "       (1.0 - IRxnCfgModel(iCfg).BedVoidage) * IRxnCfgModel(iCfg).CatDensity*CatEff(IRxnCfg.RxnParam(iRxn).Phase)*" & vbCrLf
        Content = Content & "       hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*DrvScale*(K(iRxn)*DrvForceTerm(iRxn)- KRev(iRxn)* DrvForceTermRev(iRxn));" & vbCrLf
        Content = Content & "     Endif" & vbCrLf
        Content = Content & "   Endif" & vbCrLf & vbCrLf
        Content = Content & "End"
        ' The string ends with the closing End and has no trailing line break.
        Return Content
    End Function

    ''' <summary>
    ''' Returns the full text of an equilibrium-reaction model. The text builds a product ConcProd
    ''' of concentrations or activities raised to stoichiometric coefficients and ties it to
    ''' Keq(iRxn). It states the relation directly at steady state, or through a proportional
    ''' Rate(iRxn) expression in other solution modes.
    ''' </summary>
    Public Function EquilRxnRate(ByVal MyKinModule As KINPROCLib.KinModule) As String
        Dim Content As String = ""
        Content = Content & "Model " & MyKinModule.Name & "EquilRxnRate" & vbCrLf
        Content = Content & Banner
        'Initialization

        Content = Content & "   IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf
        Content = Content & "   iCfg as external integerparameter;" & vbCrLf
        Content = Content & "   IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & vbCrLf & vbCrLf
        'Declaration of variables
        'global parameters
        Content = Content & "   // global parameters" & vbCrLf
        ' P_ref divides the pressure in the vapor and liquid activity equations, and eps is
        ' declared with a fixed value.
        Content = Content & "   P_ref   as realparameter(1.01325); //Reference pressure for activity calculation" & vbCrLf
        Content = Content & "   eps     as realparameter(1e-8);    //small number" & vbCrLf & vbCrLf

        'distributed variables
        Content = Content & "   // common distributed variables" & vbCrLf
        Content = Content & "   T    as external temperature;" & vbCrLf
        Content = Content & "   P    as external pressure;" & vbCrLf
        Content = Content & "   z(IRxnCfg.ActivePhase, componentlist)  as external molefraction;" & vbCrLf
        Content = Content & "   Mw(IRxnCfg.ActivePhase)     as external molweight;" & vbCrLf & vbCrLf

        Content = Content & "   // class pointer" & vbCrLf
        Content = Content & "   iCls as external integerParameter;" & vbCrLf & vbCrLf
        Content = Content & "   // subclass pointer" & vbCrLf
        Content = Content & "   iSubCls as external integerparameter;" & vbCrLf & vbCrLf
        Content = Content & "   //  reaction pointer" & vbCrLf
        Content = Content & "   iRxn as external StringParameter;" & vbCrLf & vbCrLf
        Content = Content & "   //  ConcType pointer" & vbCrLf
        Content = Content & "   iRxnConcType as external integerParameter;" & vbCrLf & vbCrLf
        'include user's defined variables 
        Content = Content & "   // include distributed class variables" & vbCrLf
        Content = Content & "   ClsDist([iCls]) as external " & MyKinModule.Name & "ClsDistUnion;" & vbCrLf & vbCrLf
        'distributed reaction variables
        Content = Content & "   //  declaration of distributed reaction variables" & vbCrLf
        Content = Content & "   DrvForce([iRxnConcType]) as external " & MyKinModule.Name & "Mf2Conc;       // concentration used in rate expression" & vbCrLf
        Content = Content & "   KEq([iRxn])   as external notype;" & vbCrLf
        Content = Content & "   LnKEq([iRxn])   as external notype;" & vbCrLf
        ' zeq is a hidden copy of the reacting phase's mole fractions and is the composition
        ' passed to the property procedures. Activities a are bounded below by 0.
        Content = Content & "   zeq(componentlist) as hidden molefraction(0.0);" & vbCrLf
        Content = Content & "   fuga_coeff_vap(componentlist) as fuga_vap(1.0);  // Vapor phase fugacity coefficient" & vbCrLf
        Content = Content & "   fuga_coeff_liq(componentlist) as fuga_liq(1.0);  // Liquid phase fugacity coefficient" & vbCrLf
        Content = Content & "   a(componentlist) as notype(0.0,free,lower:0);// Component activity" & vbCrLf
        Content = Content & "   Gamma(componentlist) as Act_coeff_liq(1.0);      //Activity coefficient" & vbCrLf & vbCrLf
        Content = Content & "   ActiveComps  as StringSet;" & vbCrLf
        ' ActiveComps here is Reactants plus Products, unlike the power-law model, which uses
        ' forward and reverse active sets.
        Content = Content & "   ActiveComps : IRxnCfg.RxnParam(iRxn).Reactants + IRxnCfg.RxnParam(iRxn).Products;" & vbCrLf
        Content = Content & "   ConcUser(ActiveComps) as realvariable(Description:""Concentration in user-specified units"");" & vbCrLf
        Content = Content & "   Rate([iRxn]) as external reaction;" & vbCrLf & vbCrLf
        'Equations
        Content = Content & "   //Compute equilibrium constant for reversible rxn" & vbCrLf
        ' Unlike the power-law model, CalcKeq is created unconditionally, because every branch
        ' below compares against Keq(iRxn).
        Content = Content & "   EquilCalc as " & MyKinModule.Name & "CalcKeq(IRxnCfg:IRxnCfg) ;" & vbCrLf & vbCrLf
        Content = Content & "   ConcProd  as hidden realvariable; //Product of concentrations raised to stoichiometric exponents" & vbCrLf
        ' SolMode is filled by the pSolMode call below. The equations only test whether it equals
        ' 1 within 1E-5, so every other mode takes the dynamic-style branch.
        Content = Content & "   SolMode   as hidden notype; // Solution mode :" & vbCrLf
        Content = Content & "                               // 1 = Steady state" & vbCrLf
        Content = Content & "                               // 2 = initialization" & vbCrLf
        Content = Content & "                               // 3 = Re-initialization" & vbCrLf
        Content = Content & "                               // 4 = Dynamic" & vbCrLf
        Content = Content & "   //  define distributed reaction equations" & vbCrLf & vbCrLf


        ' Both the reaction's status and the configuration model's RxnStatus must be "On";
        ' otherwise the closing else branch fixes Rate at 0.
        Content = Content & "   if (IRxnCfg.RxnParam(iRxn).status == ""On"" AND IRxnCfgModel(iCfg).RxnStatus(iRxn) ==""On"") then" & vbCrLf & vbCrLf
        Content = Content & "     Call (SolMode) = pSolMode ();" & vbCrLf
        ' ConcProd starts at Keq, so the steady-state relation Keq = ConcProd begins already
        ' satisfied.
        Content = Content & "     ConcProd : Keq(iRxn);" & vbCrLf

        ' KEqMethod chooses the basis: "Correlation" works on converted concentrations (ConcUser),
        ' and "Rigorous" works on activities from the property procedures.
        Content = Content & "     if(IRxnCfg.RxnParam(iRxn).KEqMethod == ""Correlation"") then" & vbCrLf
        Content = Content & "       //Compute concentration in user-specified units" & vbCrLf
        Content = Content & "       for c in ActiveComps do" & vbCrLf
        Content = Content & "         ConcUser(c) = (DrvForce([iRxnConcType]).Conc(c) - IRxnCfg.RxnParam(iRxn).ConcUnitConv2)/IRxnCfg.RxnParam(iRxn).ConcUnitConv1;" & vbCrLf
        Content = Content & "         ConcUser(c) : (DrvForce(iRxnConcType).Conc(c) - IRxnCfg.RxnParam(iRxn).ConcUnitConv2)/IRxnCfg.RxnParam(iRxn).ConcUnitConv1;" & vbCrLf
        Content = Content & "       endfor" & vbCrLf
        ' Worked example: a reactant A with coefficient -1 and a product B with coefficient 1 give
        ' ConcProd = B/A. Max(...,1d-35) keeps a zero concentration from producing a zero base
        ' under a negative power.
        Content = Content & "       ConcProd  = PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).Reactants + IRxnCfg.RxnParam(iRxn).Products)" & vbCrLf
        Content = Content & "                                   Max(ConcUser(c),1d-35)^IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).phase,c).coef(IRxn)" & vbCrLf
        Content = Content & "                          );" & vbCrLf
        Content = Content & "     elseif (IRxnCfg.RxnParam(iRxn).KEqMethod ==""Rigorous"") then" & vbCrLf
        ' zeq takes the mole fractions of the reaction's phase, and the activities start from
        ' those same values.
        Content = Content & "       for c in componentlist do" & vbCrLf
        Content = Content & "         zeq(c) = z(IrxnCfg.RxnParam(iRxn).phase,c);" & vbCrLf
        Content = Content & "         zeq(c) : z(IrxnCfg.RxnParam(iRxn).phase,c);" & vbCrLf
        Content = Content & "         a(c) : z(IrxnCfg.RxnParam(iRxn).phase,c);" & vbCrLf
        Content = Content & "       endfor" & vbCrLf & vbCrLf
        Content = Content & "       if (IRxnCfg.RxnParam(iRxn).HasIons == ""No"") then" & vbCrLf
        Content = Content & "          if (IRxnCfg.RxnParam(iRxn).phase ==""Vapor"") then" & vbCrLf
        Content = Content & "            VapFugCoef:" & vbCrLf
        ' Vapor activity is fugacity coefficient times partial pressure over P_ref, applied to the
        ' whole component list. Example: coefficient 1, P equal to P_ref and zeq = 0.3 give a =
        ' 0.3.
        Content = Content & "            call (fuga_coeff_vap) = pFuga_Vap (T, P, zeq);" & vbCrLf
        Content = Content & "            VapAct:" & vbCrLf
        Content = Content & "            a = fuga_coeff_vap*P*zeq/P_ref;" & vbCrLf
        Content = Content & "          elseif (IRxnCfg.RxnParam(iRxn).phase ==""Liquid"") then" & vbCrLf
        Content = Content & "            LiqFugCoef:" & vbCrLf
        Content = Content & "            call (fuga_coeff_liq)   = pFuga_liq (T, P, zeq);" & vbCrLf
        ' In the liquid case only the reaction's ActiveComps get an activity equation; activities
        ' of the other components have none here.
        Content = Content & "            for c in IRxnCfg.RxnParam(iRxn).ActiveComps do" & vbCrLf
        Content = Content & "              LiqAct:" & vbCrLf
        Content = Content & "              a(c) = fuga_coeff_liq(c)*zeq(c)*P/P_ref;" & vbCrLf
        Content = Content & "            endfor" & vbCrLf
        Content = Content & "          endif" & vbCrLf
        Content = Content & "        else" & vbCrLf
        Content = Content & "        // Ions present in reaction. Use Gamma to compute activity" & vbCrLf
        Content = Content & "          ActCoeff:" & vbCrLf
        ' When ions are present, activity is the activity coefficient times mole fraction, with no
        ' pressure term and no reference to phase.
        Content = Content & "          call (Gamma) = pAct_Coeff_Liq (T, P, zeq);" & vbCrLf
        Content = Content & "          ElecAct:" & vbCrLf
        Content = Content & "          a = Gamma*zeq;" & vbCrLf
        Content = Content & "        endif" & vbCrLf & vbCrLf
        ' ConcProd is the same stoichiometric product as in the Correlation case, but built from
        ' activities with the same 1d-35 floor.
        Content = Content & "        ConcProd  = PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).Reactants + IRxnCfg.RxnParam(iRxn).Products)" & vbCrLf
        Content = Content & "                            Max(a(c),1d-35)^IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).phase,c).coef(IRxn)" & vbCrLf
        Content = Content & "                           );" & vbCrLf
        Content = Content & "     endif" & vbCrLf & vbCrLf
        ' UseConcProduct is read from Equil(1) of the class parameters. It selects the form that
        ' compares Keq with ConcProd directly instead of the residual form written per reactant
        ' and product.
        Content = Content & "     if (IRxnCfg.ClsParam(iCls).Equil(1).UseConcProduct) then" & vbCrLf
        Content = Content & "       if (Abs(SolMode-1.0)<1E-5) Then  // Steady state" & vbCrLf
        Content = Content & "         SSEquilRate:" & vbCrLf
        Content = Content & "         Keq(iRxn) = ConcProd;" & vbCrLf
        Content = Content & "       else //Dynamic" & vbCrLf
        Content = Content & "         // To avoid high index problem, use a fictitious high gain controller to maintain concentrations at equilibrium" & vbCrLf
        Content = Content & "         DynEquilRate:" & vbCrLf
        ' Rate is proportional to the relative gap from equilibrium. Example: Equil(1).K = 100,
        ' Keq = 2 and ConcProd = 1.5 give Rate = 100 × 0.5 / 2 = 25. Max(Keq,1e-5) keeps the
        ' divisor positive.
        Content = Content & "         Rate(iRxn) = IRxnCfg.ClsParam(iCls).Equil(1).K*(Keq(iRxn) - ConcProd)/Max(Keq(iRxn),1e-5) ;" & vbCrLf
        Content = Content & "       endif" & vbCrLf
        Content = Content & "     else" & vbCrLf
        Content = Content & "      if (IRxnCfg.RxnParam(iRxn).KEqMethod == ""Rigorous"") then" & vbCrLf
        Content = Content & "        if (Abs(SolMode-1.0)<1E-5) Then  // Steady state" & vbCrLf
        ' The residual form is the product of reactants raised to -coef minus the product of
        ' products raised to coef, over Keq. With A at coefficient -1 and B at 1 it reads 0 = A -
        ' B/Keq, which gives Keq = B/A.
        Content = Content & "          0  =   PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).Reactants)" & vbCrLf
        Content = Content & "                         Max(a(c),1d-35)^(-IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).phase,c).coef(IRxn))" & vbCrLf
        Content = Content & "                        ) -" & vbCrLf
        Content = Content & "                 PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).Products)" & vbCrLf
        Content = Content & "                         Max(a(c),1d-35)^IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).phase,c).coef(IRxn)" & vbCrLf
        Content = Content & "                        )/Max(Keq(iRxn),1e-5);" & vbCrLf

        Content = Content & "        else" & vbCrLf
        Content = Content & "          EquilRateRig:" & vbCrLf
        ' Outside steady state the same residual, multiplied by Equil(1).K, becomes the rate. Rate
        ' is zero exactly when the steady-state residual is zero.
        Content = Content & "           Rate(iRxn) = IRxnCfg.ClsParam(iCls).Equil(1).K*(" & vbCrLf
        Content = Content & "                        PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).Reactants)" & vbCrLf
        Content = Content & "                                Max(a(c),1d-35)^(-IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).phase,c).coef(IRxn))" & vbCrLf
        Content = Content & "                               ) -" & vbCrLf
        Content = Content & "                        PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).Products)" & vbCrLf
        Content = Content & "                                Max(a(c),1d-35)^IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).phase,c).coef(IRxn)" & vbCrLf
        Content = Content & "                               )/Max(Keq(iRxn),1e-5)" & vbCrLf
        Content = Content & "                       );" & vbCrLf
        Content = Content & "        endif" & vbCrLf
        Content = Content & "      else" & vbCrLf
        ' This is the Correlation counterpart: the same residual and rate forms with ConcUser in
        ' place of activities.
        Content = Content & "       if (Abs(SolMode-1.0)<1E-5) Then  // Steady state          " & vbCrLf
        Content = Content & "         0 = PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).Reactants)" & vbCrLf
        Content = Content & "                       Max(ConcUser(c),1d-35)^(-IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).phase,c).coef(IRxn))" & vbCrLf
        Content = Content & "                     ) -" & vbCrLf
        Content = Content & "             PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).Products)" & vbCrLf
        Content = Content & "                           Max(ConcUser(c),1d-35)^IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).phase,c).coef(IRxn)" & vbCrLf
        Content = Content & "                  )/Max(Keq(iRxn),1e-5);                                                                " & vbCrLf
        Content = Content & "       else" & vbCrLf
        Content = Content & "         EquilRate:" & vbCrLf
        Content = Content & "         Rate(iRxn) = IRxnCfg.ClsParam(iCls).Equil(1).K*(" & vbCrLf
        Content = Content & "                                                   PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).Reactants)" & vbCrLf
        Content = Content & "                                                                   Max(ConcUser(c),1d-35)^(-IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).phase,c).coef(IRxn))" & vbCrLf
        Content = Content & "                                                           ) -" & vbCrLf
        Content = Content & "                                                   PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).Products)" & vbCrLf
        Content = Content & "                                                                   Max(ConcUser(c),1d-35)^IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).phase,c).coef(IRxn)" & vbCrLf
        Content = Content & "                                                           )/Max(Keq(iRxn),1e-5)" & vbCrLf
        Content = Content & "                                                  );  " & vbCrLf
        Content = Content & "       endif    " & vbCrLf
        Content = Content & "      endif" & vbCrLf

        Content = Content & "     endif" & vbCrLf

        Content = Content & "   else" & vbCrLf
        ' A reaction that is switched off is held at zero rate and gets no equilibrium equation.
        Content = Content & "     ReactionRate:   Rate(iRxn) = 0;" & vbCrLf & vbCrLf
        Content = Content & "   endif" & vbCrLf & vbCrLf

        Content = Content & "END"

        Return Content
    End Function

    ''' <summary>
    ''' Asks the simulation to create a type named Name in folder from content and returns True on
    ''' success. ByRef is used but none of the three strings is changed.
    ''' </summary>
    Public Function WriteModel(ByVal ACMSim As AspenModelerSimulation, ByRef Name As String, ByRef folder As String, ByRef content As String) As Boolean
        Dim Message As String
        WriteModel = True
        On Error GoTo MyErrorHandler
        ' If CreateType raises an error, control jumps to MyErrorHandler, which sets the result to
        ' False before Resume Next returns here.
        ACMSim.CreateType(Name, content, folder)
        On Error GoTo 0
        Exit Function
MyErrorHandler:
        WriteModel = False
        Select Case Err.Number
            ' Only error 16389 produces a message box; any other error number is silent but still
            ' returns False.
            Case 16389 'If the Model exists
                Message = ""
                Message = Message & "Error generating model template for " & Name & "." & vbCrLf
                Message = Message & "The model or variables declared in the model may already exist." & vbCrLf
                Message = Message & "Check the Simulation Messages window for details." & vbCrLf
                MsgBox(Message)
        End Select
        ' Resume Next continues after CreateType, at On Error GoTo 0 and Exit Function, so the
        ' function ends with the False set in the handler.
        Resume Next
    End Function


    ''' <summary>
    ''' Returns True unless GetModelText raises error 127 for Name. Any other error, like success,
    ''' leaves the result True, so True does not prove that the model exists.
    ''' </summary>
    Public Function CheckModelExist(ByVal ACMSim As AspenModelerSimulation, ByVal Name As String) As Boolean
        CheckModelExist = True
        On Error GoTo MyErrorHandler
        ACMSim.GetModelText(Name)
        On Error GoTo 0
        Exit Function
MyErrorHandler:
        Select Case Err.Number
            ' Only this error number is treated as the model being absent.
            Case 127
                CheckModelExist = False
        End Select
        ' Execution resumes after GetModelText, so the function exits with whatever the handler
        ' left in CheckModelExist.
        Resume Next
    End Function

#End Region


End Module
