' Builds, as one string, the text of an LHHW reaction-rate model for the given kinetics module, in
' a modelling language where `=` lines are equations and `:` lines assign a variable a value. The
' text first declares external configuration, global parameters and distributed variables. It then
' writes the per-reaction equations in this order: concentrations in user units, adsorption
' constants and the adsorption expression, the rate constant, forward and reverse driving forces,
' and finally the rate. The module name is spliced into the external type names (RxnCfg,
' RxnCfgModel, ClsDistUnion, Mf2Conc, CalcKeq), so the model refers to types carrying the same
' prefix. No branch is decided in Visual Basic; every choice is emitted as conditional text that
' the generated model evaluates.
Option Strict Off
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Partial Module WizardUtil

 ''' <summary>
 ''' Returns the complete model text. Only MyKinModule.Name is read, so output for two modules
 ''' differs only in the model name and the prefixed type names.
 ''' </summary>
 Public Function LHHWRxnRate(ByVal MyKinModule As KINPROCLib.KinModule) As String
  Dim RxnRate As String = ""

  ' Name and suffix are joined with no separator, so a module named Cat1 yields the model
  ' Cat1LHHWRxnRate.
  RxnRate = RxnRate & "Model " & MyKinModule.Name & "LHHWRxnRate" & vbCrLf
  RxnRate = RxnRate & Banner

  RxnRate = RxnRate & "   IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf
  RxnRate = RxnRate & "   iCfg as external integerparameter;" & vbCrLf
  ' The instance selected by iCfg supplies RxnStatus for the on/off test and BedVoidage and
  ' CatDensity for the catalyst-weight rate basis further down.
  RxnRate = RxnRate & "   IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & vbCrLf & vbCrLf

  RxnRate = RxnRate & "   // global parameters" & vbCrLf
  RxnRate = RxnRate & "   hr_TO_s  as global realparameter;   //hr  ---> sec" & vbCrLf
  RxnRate = RxnRate & "   C_TO_K   as global realparameter;   //Zero temperature in absolute units" & vbCrLf
  ' R is divided into the activation-energy term of the rate constant, so its units must match the
  ' units of Act_Energy scaled by 1E6.
  RxnRate = RxnRate & "   R        as global realparameter;   //Ideal gas constant (kJ/kmol/k)" & vbCrLf & vbCrLf
  ' Used only in the partial-pressure, N/sqm case, as the base for the DrvScale and AdsScale
  ' factors.
  RxnRate = RxnRate & "   bar_TO_N_m2 as global realparameter;   //Convert bar -> N/m2" & vbCrLf

  RxnRate = RxnRate & "   // common distributed variables" & vbCrLf
  RxnRate = RxnRate & "   T    as external temperature;" & vbCrLf
  RxnRate = RxnRate & "   P    as external pressure;" & vbCrLf
  RxnRate = RxnRate & "   z(IRxnCfg.ActivePhase, componentlist)  as external molefraction;" & vbCrLf
  RxnRate = RxnRate & "   Rho(IRxnCfg.ActivePhase)    as external dens_mol;" & vbCrLf
  RxnRate = RxnRate & "   Mw(IRxnCfg.ActivePhase)     as external molweight;" & vbCrLf
  RxnRate = RxnRate & "   Holdup(IRxnCfg.ActivePhase) as external fraction;" & vbCrLf
  RxnRate = RxnRate & "   CatEff(IRxnCfg.ActivePhase) as external fraction;" & vbCrLf & vbCrLf

  RxnRate = RxnRate & "   // class pointer" & vbCrLf
  RxnRate = RxnRate & "   iCls as external integerParameter;" & vbCrLf & vbCrLf
  RxnRate = RxnRate & "   // subclass pointer" & vbCrLf
  RxnRate = RxnRate & "   iSubCls as external integerparameter;" & vbCrLf & vbCrLf
  RxnRate = RxnRate & "   //  reaction pointer" & vbCrLf
  ' iRxn is a string parameter, so K, KRev, KEq, DrvForceTerm and Rate are indexed by reaction
  ' name rather than by number.
  RxnRate = RxnRate & "   iRxn as external StringParameter;" & vbCrLf & vbCrLf
  RxnRate = RxnRate & "   //  ConcType pointer" & vbCrLf
  RxnRate = RxnRate & "   iRxnConcType as external integerParameter;" & vbCrLf & vbCrLf

  RxnRate = RxnRate & "   // include distributed class variables" & vbCrLf
  RxnRate = RxnRate & "   ClsDist([iCls]) as external " & MyKinModule.Name & "ClsDistUnion;" & vbCrLf & vbCrLf
  RxnRate = RxnRate & "   //  declaration of distributed reaction variables" & vbCrLf
  ' The instance chosen by iRxnConcType supplies Conc(c), which the ConcUser equations below
  ' convert into user units.
  RxnRate = RxnRate & "   DrvForce([iRxnConcType]) as external " & MyKinModule.Name & "Mf2Conc;       // concentration used in rate expression" & vbCrLf
  RxnRate = RxnRate & "   K([iRxn]) as external pos_large;" & vbCrLf
  RxnRate = RxnRate & "   KRev([iRxn])  as external pos_large;" & vbCrLf
  RxnRate = RxnRate & "   KEq([iRxn])   as external notype;" & vbCrLf
  RxnRate = RxnRate & "   LnKEq([iRxn])   as external notype;" & vbCrLf
  RxnRate = RxnRate & "   DrvForceTerm([iRxn]) as external pos_large;" & vbCrLf
  RxnRate = RxnRate & "   DrvForceTermRev([iRxn]) as external pos_large;" & vbCrLf
  RxnRate = RxnRate & "   Rate([iRxn]) as external reaction;" & vbCrLf & vbCrLf
  ' DFC and DFCRev get an equation or value on every path below: DFC always from its correlation,
  ' and DFCRev from its correlation, 1.0, or 0.0 for irreversible reactions.
  RxnRate = RxnRate & "   DFC      as realvariable(1.0, Description:""Driving force constant for forward reaction"");" & vbCrLf
  RxnRate = RxnRate & "   DFCRev   as realvariable(0.0, Description:""Driving force constant for reverse reaction"");" & vbCrLf

  'create adsterm set and stringset
  RxnRate = RxnRate & "   AdsTermSet as integerset;" & vbCrLf
  ' The range runs from 1 to NAdsTerm of the first LHHW entry; every adsorption quantity below is
  ' indexed over this set.
  RxnRate = RxnRate & "   AdsTermSet : [1: IRxnCfg.RxnParam(iRxn).LHHW(1).NAdsTerm];" & vbCrLf
  RxnRate = RxnRate & "   ActiveComps as stringset;" & vbCrLf
  ' The union covers forward, reverse and all adsorption-term components, so ConcUser exists for
  ' every component that any power term below reads.
  RxnRate = RxnRate & "   ActiveComps : IRxnCfg.RxnParam(iRxn).ActiveComps + IRxnCfg.RxnParam(iRxn).ActiveCompsRev" & vbCrLf
  RxnRate = RxnRate & "                +UNION(foreach (i in AdsTermSet) IRxnCfg.RxnParam(iRxn).LHHW(1).AdsParam(i).ActiveComps);" & vbCrLf
  'define scales
  RxnRate = RxnRate & "   DrvScale   as hidden realvariable   (Description:""Scaling factor for driving force"",fixed,1.0);" & vbCrLf
  ' Scale variables are fixed at 1.0 by declaration; only the partial-pressure, N/sqm branches
  ' below assign them other values.
  RxnRate = RxnRate & "   AdsScale   as hidden realvariable   (Description:""Scaling factor for the adsorption expression"",fixed,1.0);" & vbCrLf
  RxnRate = RxnRate & "   kadtermScale(AdsTermSet) as hidden realvariable   (Description:""Scaling factor for kadterm"",fixed,1.0);" & vbCrLf
  RxnRate = RxnRate & "   LnKAds(AdsTermSet) as realvariable;" & vbCrLf
  RxnRate = RxnRate & "   KAds(AdsTermSet)   as realvariable;" & vbCrLf
  RxnRate = RxnRate & "   AdsExpress         as realvariable;" & vbCrLf & vbCrLf

  RxnRate = RxnRate & "   CompDrvForceTerm(IRxnCfg.RxnParam(iRxn).ActiveComps)        as realvariable(Description:""Driving force contribution of a component"");" & vbCrLf
  RxnRate = RxnRate & "   CompDrvForceTermRev(IRxnCfg.RxnParam(iRxn).ActiveCompsRev)  as realvariable(Description:""Reverse driving force contribution of a component"");" & vbCrLf
  RxnRate = RxnRate & "   ConcUser(ActiveComps) as realvariable(Description:""Concentration in user-specified units"");" & vbCrLf
  RxnRate = RxnRate & "   AdsCompDrvForceTerm(AdsTermSet, IRxnCfg.Componentlist)      as realvariable(fixed);" & vbCrLf
  RxnRate = RxnRate & "   AdsConcUser(AdsTermSet, IRxnCfg.Componentlist)              as realvariable(fixed);" & vbCrLf & vbCrLf

  RxnRate = RxnRate & "   // For automatic reversible, compute equilibrium constant" & vbCrLf
  ' The boolean condition sizes the array to one instance when the reaction is reversible with
  ' automatic reverse parameters and to none otherwise.
  RxnRate = RxnRate & "   EquilCalc([1:(IrxnCfg.RxnParam(iRxn).Reversible == ""Yes"" and " & vbCrLf
  RxnRate = RxnRate & "      IrxnCfg.RxnParam(iRxn).RevParamCalc==""Automatic"")]) as " & MyKinModule.Name & "CalcKeq(IRxnCfg:IRxnCfg);" & vbCrLf & vbCrLf

  RxnRate = RxnRate & "   //Compute concentration in user-specified units" & vbCrLf
  RxnRate = RxnRate & "   for c in ActiveComps do" & vbCrLf
  ' Converts linearly from the driving-force concentration, e.g. Conc 2.0 with ConcUnitConv2 = 0
  ' and ConcUnitConv1 = 1000 gives ConcUser 0.002; the colon line that follows assigns the same
  ' value as a start value.
  RxnRate = RxnRate & "     ConcUser(c) = (DrvForce([iRxnConcType]).Conc(c) - IRxnCfg.RxnParam(iRxn).ConcUnitConv2)/IRxnCfg.RxnParam(iRxn).ConcUnitConv1;" & vbCrLf
  RxnRate = RxnRate & "     ConcUser(c) : (DrvForce(iRxnConcType).Conc(c) - IRxnCfg.RxnParam(iRxn).ConcUnitConv2)/IRxnCfg.RxnParam(iRxn).ConcUnitConv1;" & vbCrLf
  RxnRate = RxnRate & "   endfor" & vbCrLf & vbCrLf

  RxnRate = RxnRate & "   //  define distributed reaction equations" & vbCrLf & vbCrLf
  RxnRate = RxnRate & "   for i in AdsTermSet do" & vbCrLf

  RxnRate = RxnRate & "     if (IRxnCfg.RxnParam(iRxn).CBasis ==""Partial pressure"" AND IRxnCfg.RxnParam(iRxn).PresUnit ==""N/sqm"") then" & vbCrLf
  ' Evaluates the same correlation as LnKads but at the fixed temperature 25.0 + C_TO_K, giving a
  ' constant per-term scale for use in AdsScale.
  RxnRate = RxnRate & "         KadTermScale(i) : Exp(" & vbCrLf
  RxnRate = RxnRate & "                               IRxnCfg.RxnParam(iRxn).LHHW(1).KAdsCoef(i,1) +" & vbCrLf
  RxnRate = RxnRate & "                               IRxnCfg.RxnParam(iRxn).LHHW(1).KAdsCoef(i,2)/(25.0 + C_TO_K) +" & vbCrLf
  RxnRate = RxnRate & "                               IRxnCfg.RxnParam(iRxn).LHHW(1).KAdsCoef(i,3)*LOGE(25.0 + C_TO_K) +" & vbCrLf
  RxnRate = RxnRate & "                               IRxnCfg.RxnParam(iRxn).LHHW(1).KAdsCoef(i,4)*(25.0 + C_TO_K)" & vbCrLf
  RxnRate = RxnRate & "                              );" & vbCrLf
  RxnRate = RxnRate & "     endif" & vbCrLf

  RxnRate = RxnRate & "      LnKadsTerm:" & vbCrLf
  ' Correlation in absolute temperature: a + b/T + c·ln T + d·T using the four KAdsCoef columns of
  ' term i, e.g. coefficients (1, 0, 0, 0) give LnKads 1 and KAds about 2.718.
  RxnRate = RxnRate & "          LnKads(i) = IRxnCfg.RxnParam(iRxn).LHHW(1).KAdsCoef(i,1) +" & vbCrLf
  RxnRate = RxnRate & "                      IRxnCfg.RxnParam(iRxn).LHHW(1).KAdsCoef(i,2)/(T + C_TO_K) +" & vbCrLf
  RxnRate = RxnRate & "                      IRxnCfg.RxnParam(iRxn).LHHW(1).KAdsCoef(i,3)*LOGE(T + C_TO_K) +" & vbCrLf
  RxnRate = RxnRate & "                      IRxnCfg.RxnParam(iRxn).LHHW(1).KAdsCoef(i,4)*(T + C_TO_K);" & vbCrLf
  RxnRate = RxnRate & "          LnKads(i) : IRxnCfg.RxnParam(iRxn).LHHW(1).KAdsCoef(i,1) +" & vbCrLf
  RxnRate = RxnRate & "                      IRxnCfg.RxnParam(iRxn).LHHW(1).KAdsCoef(i,2)/(T + C_TO_K) +" & vbCrLf
  RxnRate = RxnRate & "                      IRxnCfg.RxnParam(iRxn).LHHW(1).KAdsCoef(i,3)*LOGE(T + C_TO_K) +" & vbCrLf
  RxnRate = RxnRate & "                      IRxnCfg.RxnParam(iRxn).LHHW(1).KAdsCoef(i,4)*(T + C_TO_K);" & vbCrLf

  RxnRate = RxnRate & "      KadsTerm:" & vbCrLf
  RxnRate = RxnRate & "          KAds(i) = Exp(LnKads(i));" & vbCrLf
  RxnRate = RxnRate & "          KAds(i) : Exp(LnKads(i));" & vbCrLf
  RxnRate = RxnRate & "   endfor" & vbCrLf & vbCrLf
 
  RxnRate = RxnRate & "   for i in AdsTermSet do" & vbCrLf
  RxnRate = RxnRate & "     for c in IRxnCfg.RxnParam(iRxn).LHHW(1).AdsParam(i).ActiveComps do" & vbCrLf
  'cater for negative concentration in heterogeneous reaction
  RxnRate = RxnRate & "       AdsCompDrvForceTerm(i, c): Free;" & vbCrLf
  ' Each freed term is defined as a power of ConcUser floored at 1d-35, so a negative
  ' concentration such as -0.2 is raised as 1d-35 instead of as a negative base. The equation is
  ' written as 1 = term / floor^exponent, which is equivalent to term = floor^exponent.
  RxnRate = RxnRate & "       1 = AdsCompDrvForceTerm(i, c)/Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).LHHW(1).AdsParam(i).Exponent(c);" & vbCrLf

  RxnRate = RxnRate & "       AdsCompDrvForceTerm(i, c) : Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).LHHW(1).AdsParam(i).Exponent(c);" & vbCrLf
  RxnRate = RxnRate & "     endfor" & vbCrLf
  RxnRate = RxnRate & "   endfor" & vbCrLf & vbCrLf

  RxnRate = RxnRate & "   if (IRxnCfg.RxnParam(iRxn).CBasis ==""Partial pressure"" AND IRxnCfg.RxnParam(iRxn).PresUnit ==""N/sqm"") then" & vbCrLf
  ' AdsScale repeats the shape of AdsExpress with each concentration replaced by bar_to_N_m2. For
  ' example, one term with KadTermScale 2, a single exponent of 1 and Ads_Power 1 gives
  ' 2·bar_to_N_m2.
  RxnRate = RxnRate & "     AdsScale :     (sigma(foreach (i in AdsTermSet)" & vbCrLf

  RxnRate = RxnRate & "                           KadTermScale(i)*product(foreach (c in IRxnCfg.RxnParam(iRxn).LHHW(1).AdsParam(i).ActiveComps)" & vbCrLf
  RxnRate = RxnRate & "                                                           bar_to_N_m2^IRxnCfg.RxnParam(iRxn).LHHW(1).AdsParam(i).Exponent(c) "
  RxnRate = RxnRate & "                                                  )" & vbCrLf
  RxnRate = RxnRate & "                          )" & vbCrLf
  RxnRate = RxnRate & "                     )^IRxnCfg.RxnParam(iRxn).LHHW(1).Ads_Power;" & vbCrLf
  RxnRate = RxnRate & "   else" & vbCrLf
  RxnRate = RxnRate & "     AdsScale : 1.0;" & vbCrLf
  RxnRate = RxnRate & "   endif" & vbCrLf & vbCrLf

  ' With no adsorption terms the denominator is set to exactly 1.0 instead of an empty sum, so the
  ' rate reduces to its driving-force part.
  RxnRate = RxnRate & "   if (IRxnCfg.RxnParam(iRxn).LHHW(1).NAdsTerm == 0) then" & vbCrLf
  RxnRate = RxnRate & "     AdsExpress = 1.0;" & vbCrLf
  RxnRate = RxnRate & "   else" & vbCrLf
  RxnRate = RxnRate & "     AdsExpressTerm:" & vbCrLf
  ' Example: one term with KAds 2, one component whose AdsCompDrvForceTerm is 3, Ads_Power 2 and
  ' AdsScale 1 gives (2·3)^2 = 36.
  RxnRate = RxnRate & "     AdsExpress = (1.0/AdsScale)*" & vbCrLf
  RxnRate = RxnRate & "                  (sigma(foreach (i in AdsTermSet)" & vbCrLf
  RxnRate = RxnRate & "                   Kads(i)*product(foreach (c in IRxnCfg.RxnParam(iRxn).LHHW(1).AdsParam(i).ActiveComps)" & vbCrLf
  RxnRate = RxnRate & "                                                        AdsCompDrvForceTerm(i,c)" & vbCrLf
  RxnRate = RxnRate & "                                           )" & vbCrLf
  RxnRate = RxnRate & "                        )" & vbCrLf
  RxnRate = RxnRate & "                  )^IRxnCfg.RxnParam(iRxn).LHHW(1).Ads_Power;" & vbCrLf
  RxnRate = RxnRate & "   " & vbCrLf
  RxnRate = RxnRate & "     AdsExpress : (1.0/AdsScale)*" & vbCrLf
  RxnRate = RxnRate & "                  (sigma(foreach (i in AdsTermSet)" & vbCrLf
  RxnRate = RxnRate & "                   Kads(i)*product(foreach (c in IRxnCfg.RxnParam(iRxn).LHHW(1).AdsParam(i).ActiveComps)" & vbCrLf
  RxnRate = RxnRate & "                                                        AdsCompDrvForceTerm(i,c)" & vbCrLf
  RxnRate = RxnRate & "                                           )" & vbCrLf
  RxnRate = RxnRate & "                        )" & vbCrLf
  RxnRate = RxnRate & "                  )^IRxnCfg.RxnParam(iRxn).LHHW(1).Ads_Power;" & vbCrLf
  RxnRate = RxnRate & "   endif" & vbCrLf & vbCrLf

  ' The "Standard" form is pre_exp·T^Temp_exp·exp(-1E6·Act_Energy/(R·T)) in absolute temperature.
  ' "Reference" measures both factors relative to Tref, and any other KMethod sets K to 0.
  RxnRate = RxnRate & "   if(IRxnCfg.RxnParam(iRxn).KMethod == ""Standard"") then" & vbCrLf
  RxnRate = RxnRate & "     if(IRxnCfg.RxnParam(iRxn).CBasis ==""Partial pressure"" AND " & vbCrLf
  RxnRate = RxnRate & "       IRxnCfg.RxnParam(iRxn).PresUnit ==""N/sqm"") then" & vbCrLf
  RxnRate = RxnRate & "       RateConstantP:" & vbCrLf
  ' For partial pressure in N/sqm the same law is written as K divided by pre_exp, with 1e-35
  ' added so a pre_exp of zero does not divide by zero.
  RxnRate = RxnRate & "       K(iRxn)/(1e-35+IRxnCfg.RxnParam(iRxn).pre_exp) =" & vbCrLf
  RxnRate = RxnRate & "               (T + C_TO_K)^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
  RxnRate = RxnRate & "               EXP(-1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/(R*(T + C_TO_K)));" & vbCrLf
  RxnRate = RxnRate & "     else" & vbCrLf
  RxnRate = RxnRate & "       RateConstant:" & vbCrLf
  RxnRate = RxnRate & "          K(iRxn) = IRxnCfg.RxnParam(iRxn).pre_exp *" & vbCrLf
  RxnRate = RxnRate & "                    (T + C_TO_K)^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
  RxnRate = RxnRate & "                    EXP(-1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/(R*(T + C_TO_K)));" & vbCrLf & vbCrLf
  RxnRate = RxnRate & "     endif" & vbCrLf
  ' This start value sits outside the inner if, so it serves both the ratio and the direct form of
  ' the equation.
  RxnRate = RxnRate & "          K(iRxn) : IRxnCfg.RxnParam(iRxn).pre_exp *" & vbCrLf
  RxnRate = RxnRate & "                    (T + C_TO_K)^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
  RxnRate = RxnRate & "                    EXP(-1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/(R*(T + C_TO_K)));" & vbCrLf & vbCrLf
  ' Note the following calculated using Kref
  RxnRate = RxnRate & "   Elseif (IRxnCfg.RxnParam(iRxn).KMethod == ""Reference"") then" & vbCrLf
  ' At T equal to Tref the temperature ratio is 1 and the exponent is 0, so K equals pre_exp there
  ' whatever Temp_exp and Act_Energy are.
  RxnRate = RxnRate & "     if(IRxnCfg.RxnParam(iRxn).CBasis ==""Partial pressure"" AND " & vbCrLf
  RxnRate = RxnRate & "       IRxnCfg.RxnParam(iRxn).PresUnit ==""N/sqm"") then" & vbCrLf
  RxnRate = RxnRate & "       RateConstantP:" & vbCrLf
  RxnRate = RxnRate & "       K(iRxn)/(IRxnCfg.RxnParam(iRxn).pre_exp+1E-35) =" & vbCrLf
  RxnRate = RxnRate & "               ((T + C_TO_K)/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K))^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
  RxnRate = RxnRate & "               EXP(-(1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/R)*" & vbCrLf
  RxnRate = RxnRate & "               (1/(T + C_TO_K)-1/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K)));" & vbCrLf
  RxnRate = RxnRate & "     else" & vbCrLf
  RxnRate = RxnRate & "       RateConstant:" & vbCrLf
  RxnRate = RxnRate & "          K(iRxn) = IRxnCfg.RxnParam(iRxn).pre_exp *" & vbCrLf
  RxnRate = RxnRate & "                ((T + C_TO_K)/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K))^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
  RxnRate = RxnRate & "                 EXP(-(1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/R)*" & vbCrLf
  RxnRate = RxnRate & "                 (1/(T + C_TO_K)-1/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K)));" & vbCrLf & vbCrLf
  RxnRate = RxnRate & "     endif" & vbCrLf
  RxnRate = RxnRate & "          K(iRxn) : IRxnCfg.RxnParam(iRxn).pre_exp *" & vbCrLf
  RxnRate = RxnRate & "                ((T + C_TO_K)/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K))^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
  RxnRate = RxnRate & "                 EXP(-(1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/R)*" & vbCrLf
  RxnRate = RxnRate & "                 (1/(T + C_TO_K)-1/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K)));" & vbCrLf & vbCrLf
  RxnRate = RxnRate & "   Else" & vbCrLf
  ' With K fixed at 0 the forward product K·DrvForceTerm in the rate is zero.
  RxnRate = RxnRate & "       RateConstant:  K(iRxn) = 0;" & vbCrLf
  RxnRate = RxnRate & "                      K(iRxn) : 0;" & vbCrLf
  RxnRate = RxnRate & "   Endif" & vbCrLf & vbCrLf

  RxnRate = RxnRate & "   DFConst:" & vbCrLf
  ' DFC uses the same four-coefficient temperature correlation as LnKads but with the forward
  ' Af..Df coefficients, applied through exp.
  RxnRate = RxnRate & "   DFC     = exp(IRxnCfg.RxnParam(iRxn).LHHW(1).Af + IRxnCfg.RxnParam(iRxn).LHHW(1).Bf/(T+C_TO_K) +" & vbCrLf
  RxnRate = RxnRate & "                   IRxnCfg.RxnParam(iRxn).LHHW(1).Cf*loge(T+C_TO_K) + IRxnCfg.RxnParam(iRxn).LHHW(1).Df*(T+C_TO_K));" & vbCrLf & vbCrLf
  RxnRate = RxnRate & "   DFC     : exp(IRxnCfg.RxnParam(iRxn).LHHW(1).Af + IRxnCfg.RxnParam(iRxn).LHHW(1).Bf/(T+C_TO_K) +" & vbCrLf
  RxnRate = RxnRate & "                   IRxnCfg.RxnParam(iRxn).LHHW(1).Cf*loge(T+C_TO_K) + IRxnCfg.RxnParam(iRxn).LHHW(1).Df*(T+C_TO_K));" & vbCrLf & vbCrLf

  ' Only forward active components get a power term; the 1d-35 floor on ConcUser keeps the power
  ' defined when a concentration goes negative.
  RxnRate = RxnRate & "   for c in  IRxnCfg.RxnParam(iRxn).ActiveComps do" & vbCrLf
  'cater for negative concentration in heterogeneous reaction
  RxnRate = RxnRate & "     1 = CompDrvForceTerm(c)/Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).Exponent(c);" & vbCrLf
  RxnRate = RxnRate & "     CompDrvForceTerm(c): Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).Exponent(c);" & vbCrLf
  RxnRate = RxnRate & "   endfor" & vbCrLf & vbCrLf

  RxnRate = RxnRate & "   if (IRxnCfg.RxnParam(iRxn).CBasis ==""Partial pressure"" AND IRxnCfg.RxnParam(iRxn).PresUnit ==""N/sqm"") then" & vbCrLf
  ' DrvScale is bar_to_N_m2 raised to the sum of forward exponents, e.g. exponents 1 and 2 give
  ' bar_to_N_m2^3.
  RxnRate = RxnRate & "     DrvScale : PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveComps) bar_to_N_m2^IRxnCfg.RxnParam(iRxn).Exponent(c) );" & vbCrLf
  RxnRate = RxnRate & "   else" & vbCrLf
  RxnRate = RxnRate & "     DrvScale : 1.0;" & vbCrLf
  RxnRate = RxnRate & "   endif" & vbCrLf & vbCrLf

  RxnRate = RxnRate & "   DFTerm: " & vbCrLf
  ' The forward driving force is DFC times the product of component power terms, divided by
  ' DrvScale.
  RxnRate = RxnRate & "     DrvForceTerm(iRxn)=(1.0/DrvScale)*DFC*PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveComps)CompDrvForceTerm(c) );" & vbCrLf & vbCrLf
  RxnRate = RxnRate & "     DrvForceTerm(iRxn):(1.0/DrvScale)*DFC*PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveComps)CompDrvForceTerm(c) );" & vbCrLf & vbCrLf

  '  (4) Driving force constants for reverse reactions
  RxnRate = RxnRate & "   If (IRxnCfg.RxnParam(iRxn).Reversible == ""Yes"") Then" & vbCrLf & vbCrLf
  ' With user-specified reverse parameters, KRev equals K and the reverse correlation Ar..Dr
  ' enters through DFCRev. Otherwise DFCRev is 1 and KRev comes from KRev·KEq = K, e.g. K 4 and
  ' KEq 2 give KRev 2.
  RxnRate = RxnRate & "     If (IRxnCfg.RxnParam(iRxn).RevParamCalc ==""User-Specified"") Then" & vbCrLf
  RxnRate = RxnRate & "       DFConstRev:" & vbCrLf
  RxnRate = RxnRate & "         DFCRev  = exp(IRxnCfg.RxnParam(iRxn).LHHW(1).Ar + IRxnCfg.RxnParam(iRxn).LHHW(1).Br/(T+C_TO_K) +" & vbCrLf
  RxnRate = RxnRate & "       IRxnCfg.RxnParam(iRxn).LHHW(1).Cr*loge(T+C_TO_K) + IRxnCfg.RxnParam(iRxn).LHHW(1).Dr*(T+C_TO_K));" & vbCrLf
  RxnRate = RxnRate & "         DFCRev  : exp(IRxnCfg.RxnParam(iRxn).LHHW(1).Ar + IRxnCfg.RxnParam(iRxn).LHHW(1).Br/(T+C_TO_K) +" & vbCrLf
  RxnRate = RxnRate & "       IRxnCfg.RxnParam(iRxn).LHHW(1).Cr*loge(T+C_TO_K) + IRxnCfg.RxnParam(iRxn).LHHW(1).Dr*(T+C_TO_K));" & vbCrLf
  RxnRate = RxnRate & "       RateConstantRev:" & vbCrLf
  RxnRate = RxnRate & "       KRev(iRxn) = K(iRxn);" & vbCrLf
  RxnRate = RxnRate & "       KRev(iRxn) : K(iRxn);" & vbCrLf
  RxnRate = RxnRate & "     Else" & vbCrLf
  RxnRate = RxnRate & "       DFCRev =1.0;" & vbCrLf
  RxnRate = RxnRate & "       DFCRev :1.0;" & vbCrLf
  RxnRate = RxnRate & "       KRev(iRxn)*KEq(iRxn) = K(iRxn);" & vbCrLf & vbCrLf
  RxnRate = RxnRate & "       KRev(iRxn) : K(iRxn)/Keq(iRxn);" & vbCrLf & vbCrLf
  RxnRate = RxnRate & "     EndIf" & vbCrLf

  ' The reverse terms use ExponentRev over ActiveCompsRev with the same 1d-35 floor, and they are
  ' divided by the forward DrvScale.
  RxnRate = RxnRate & "     for c in  IRxnCfg.RxnParam(iRxn).ActiveCompsRev do" & vbCrLf
  'cater for negative concentration in heterogeneous reaction
  RxnRate = RxnRate & "       1 = CompDrvForceTermRev(c)/Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).ExponentRev(c);" & vbCrLf
  RxnRate = RxnRate & "       CompDrvForceTermRev(c) : Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).ExponentRev(c);" & vbCrLf
  RxnRate = RxnRate & "     endfor" & vbCrLf
  RxnRate = RxnRate & "     DFTermrev:" & vbCrLf
  RxnRate = RxnRate & "       DrvForceTermRev(iRxn)=(1.0/DrvScale)*DFCRev*PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveCompsRev)CompDrvForceTermRev(c) );" & vbCrLf
  RxnRate = RxnRate & "       DrvForceTermRev(iRxn):(1.0/DrvScale)*DFCRev*PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveCompsRev)CompDrvForceTermRev(c) );" & vbCrLf

  ' For irreversible reactions DFCRev, the reverse driving force and KRev are all zero, so the
  ' reverse product in the rate vanishes.
  RxnRate = RxnRate & "   Else" & vbCrLf
  RxnRate = RxnRate & "     DFCRev = 0.0;" & vbCrLf
  RxnRate = RxnRate & "     DrvForceTermRev(iRxn) = 0.0;" & vbCrLf
  RxnRate = RxnRate & "     KRev(iRxn) = 0.0;" & vbCrLf
  RxnRate = RxnRate & "     DFCRev : 0.0;" & vbCrLf
  RxnRate = RxnRate & "     DrvForceTermRev(iRxn) : 0.0;" & vbCrLf
  RxnRate = RxnRate & "     KRev(iRxn) : 0.0;" & vbCrLf

  RxnRate = RxnRate & "   EndIf" & vbCrLf & vbCrLf

  ' An Off status in either the reaction parameters or the selected configuration model forces the
  ' rate to 0; only a reaction-level "On" reaches the rate-basis branches.
  RxnRate = RxnRate & "   if(IRxnCfg.RxnParam(iRxn).Status == ""Off"" OR IRxnCfgModel(iCfg).RxnStatus(iRxn) ==""Off"") then" & vbCrLf
  RxnRate = RxnRate & "     ReactionRate:  Rate(iRxn) = 0;" & vbCrLf
  RxnRate = RxnRate & "                    Rate(iRxn) : 0;" & vbCrLf
  RxnRate = RxnRate & "   Elseif (IRxnCfg.RxnParam(iRxn).Status == ""On"") then" & vbCrLf
  RxnRate = RxnRate & "     if(IRxnCfg.RxnParam(iRxn).RBasis == ""Reac-Vol"") then" & vbCrLf
  RxnRate = RxnRate & "       ReactionRate:" & vbCrLf
  ' The scales cancel. DrvForceTerm carries 1/DrvScale and AdsExpress carries 1/AdsScale, so Rate
  ' = hr_TO_s·RateUnitConv·(K·DFC·∏ terms − KRev·DFCRev·∏ reverse terms) / sum^Ads_Power. The
  ' equation is written multiplied through by AdsExpress, and the colon line divides by it for the
  ' start value.
  RxnRate = RxnRate & "       Rate(iRxn)* AdsExpress = (DrvScale/AdsScale)*hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*(K(iRxn)* DrvForceTerm(iRxn)- KRev(iRxn)* DrvForceTermRev(iRxn));" & vbCrLf
  RxnRate = RxnRate & "       Rate(iRxn):  (1.0/AdsExpress)*(DrvScale/AdsScale)*hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*(K(iRxn)* DrvForceTerm(iRxn)- KRev(iRxn)* DrvForceTermRev(iRxn));" & vbCrLf
  RxnRate = RxnRate & "     Elseif(IRxnCfg.RxnParam(iRxn).RBasis == ""Cat-Wt"") then" & vbCrLf
  RxnRate = RxnRate & "       ReactionRate:" & vbCrLf
  ' The catalyst-weight basis multiplies by (1 − BedVoidage)·CatDensity·CatEff and divides by the
  ' holdup of the reaction's phase, e.g. BedVoidage 0.4 contributes a factor 0.6.
  RxnRate = RxnRate & "       Rate (IRxn) * AdsExpress * Holdup(IRxnCfg.RxnParam(IRxn).Phase) = (DrvScale/AdsScale)*" & vbCrLf
  RxnRate = RxnRate & "       (1.0 - IRxnCfgModel(iCfg).BedVoidage) * IRxnCfgModel(iCfg).CatDensity * CatEff(IRxnCfg.RxnParam(iRxn).Phase)*" & vbCrLf
  RxnRate = RxnRate & "       hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*(K(iRxn)* DrvForceTerm(iRxn)- KRev(iRxn)* DrvForceTermRev(iRxn));" & vbCrLf
  RxnRate = RxnRate & "       Rate (IRxn) : (1.0/AdsExpress) * (1.0/Holdup(IRxnCfg.RxnParam(IRxn).Phase))*(DrvScale/AdsScale)*" & vbCrLf
  RxnRate = RxnRate & "       (1.0 - IRxnCfgModel(iCfg).BedVoidage) * IRxnCfgModel(iCfg).CatDensity * CatEff(IRxnCfg.RxnParam(iRxn).Phase)*" & vbCrLf
  RxnRate = RxnRate & "       hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*(K(iRxn)* DrvForceTerm(iRxn)- KRev(iRxn)* DrvForceTermRev(iRxn));" & vbCrLf
  RxnRate = RxnRate & "     Endif" & vbCrLf
  RxnRate = RxnRate & "   Endif" & vbCrLf & vbCrLf
  ' The model closes with END and no trailing line break.
  RxnRate = RxnRate & "END"

  ' Returns the accumulated text through the function name.
  LHHWRxnRate = RxnRate
 End Function

End Module
