' Builds the source text of two generated models, each named after the kinetic module's Name and
' returned as one string made by plain concatenation. GLHHWClsDist writes a class-level model that
' computes the temperature-dependent adsorption constants and the adsorption expression for one
' class and subclass. GLHHWRxnRate writes a per-reaction model that computes the rate constant and
' the forward and reverse driving forces, and then the reaction rate. The rate model divides by
' AdsExpress and AdsScale, which it reads through ClsDist(iCls).GLHHW(iSubCls); these names match
' variables declared in the class text, so a rename must be made in both functions. Both texts put
' the shared Banner after the Model line and end with END.
Imports System.CodeDom
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports KINPROCLib

Partial Module WizardUtil

   ''' <summary>
   ''' Returns the class-level adsorption model as text. MyKinModule supplies only its Name, which
   ''' prefixes every generated type name (RxnCfg, RxnCfgModel, Mf2Conc), so the emitted text refers
   ''' to types built for the same module.
   ''' </summary>
   Public Function GLHHWClsDist(ByVal MyKinModule As KinModule) As String
      Dim sText As String = ""

      sText = sText & "Model " & MyKinModule.Name & "GLHHWClsDist" & vbCrLf
      ' Banner goes right after the Model header line, before any declaration.
      sText = sText & Banner
      sText = sText & "   IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf
      sText = sText & "   iCfg as external integerparameter;" & vbCrLf
      sText = sText & "   IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & vbCrLf & vbCrLf

      sText = sText & "    // global parameters" & vbCrLf
      sText = sText & "    C_TO_K   as global realparameter;   //Zero temperature in absolute units" & vbCrLf & vbCrLf

      sText = sText & "    bar_TO_N_m2 as global realparameter;   //Convert bar -> N/m2" & vbCrLf
      sText = sText & "   // common distributed variables" & vbCrLf
      sText = sText & "   T    as external temperature;" & vbCrLf
      sText = sText & "   P    as external pressure;" & vbCrLf
      ' Every external distributed variable is sized by the configuration's active phase set, so
      ' it lines up with the variables that the enclosing model passes in.
      sText = sText & "   z(IRxnCfg.ActivePhase, componentlist)  as external molefraction;" & vbCrLf
      sText = sText & "   Rho(IRxnCfg.ActivePhase)    as external dens_mol;" & vbCrLf
      sText = sText & "   Mw(IRxnCfg.ActivePhase)     as external molweight;" & vbCrLf
      sText = sText & "   Holdup(IRxnCfg.ActivePhase) as external fraction;" & vbCrLf
      sText = sText & "   CatEff(IRxnCfg.ActivePhase) as external fraction;" & vbCrLf & vbCrLf
      sText = sText & "   // class pointer" & vbCrLf
      sText = sText & "   iCls as external integerparameter;" & vbCrLf & vbCrLf
      sText = sText & "   // subclass pointer" & vbCrLf
      ' iSubCls is hidden here but declared external in the rate model, where its value comes from
      ' outside.
      sText = sText & "   iSubCls as hidden integerparameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf
      sText = sText & "   //  ConcType pointer" & vbCrLf
      sText = sText & "   iClsConcType as hidden IntegerParameter(description:" & Chr(34) & "ART internal parameter; do not modify." & Chr(34) & ");" & vbCrLf & vbCrLf

      ' Picks the concentration-type index whose phase and basis pair both match the subclass. If
      ' several entries match, the last assignment in the loop wins. If none match, iClsConcType
      ' is never assigned.
      sText = sText & "   for i in IRxnCfg.ConcTypeSet do" & vbCrLf
      sText = sText & "      if( IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).Phase == IRxnCfg.ActiveConcType(i,1) and" & vbCrLf
      sText = sText & "           IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).CBasis == IRxnCfg.ActiveConcType(i,2)) then" & vbCrLf
      sText = sText & "          iClsConcType: i;" & vbCrLf
      sText = sText & "      endif" & vbCrLf
      sText = sText & "   endfor" & vbCrLf & vbCrLf

      sText = sText & "   AdsTermSet as integerset;" & vbCrLf
      ' Term indices run from 1 to NAdsTerm. If NAdsTerm is 0 the set is empty and every sum and
      ' loop over it below has nothing to iterate.
      sText = sText & "   AdsTermSet : [1:IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).NAdsTerm];" & vbCrLf
      sText = sText & "   ActiveComps as stringset;" & vbCrLf
      ' Union of each term's component set, so a component shared by two terms gets only one
      ' ConcUser entry.
      sText = sText & "   ActiveComps : UNION(foreach (i in AdsTermSet) IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).AdsParam(i).ActiveComps);" & vbCrLf
      sText = sText & "   ConcUser(ActiveComps) as realvariable(Description:" & Chr(34) & "Concentration in user-specified units" & Chr(34) & ");" & vbCrLf
      ' Runs the same matching test as the loop above, so both assignments give the same index.
      sText = sText & "   for i in IRxnCfg.ConcTypeSet do" & vbCrLf
      sText = sText & "     if( IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).Phase == IRxnCfg.ActiveConcType(i,1) and" & vbCrLf
      sText = sText & "         IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).CBasis == IRxnCfg.ActiveConcType(i,2)) then" & vbCrLf
      sText = sText & "        iClsConcType: i;" & vbCrLf
      sText = sText & "     endif" & vbCrLf
      sText = sText & "   endfor" & vbCrLf
      ' Binds DrvForce to the instance chosen by iClsConcType, so ConcUser reads concentrations on
      ' the subclass's own phase and basis.
      sText = sText & "   DrvForce([iClsConcType]) as external " & MyKinModule.Name & "Mf2Conc;       // concentration used in rate expression" & vbCrLf
      sText = sText & "   LnKAds(AdsTermSet) as realvariable;" & vbCrLf
      sText = sText & "   KAds(AdsTermSet) as realvariable;" & vbCrLf
      sText = sText & "   AdsExpress as realvariable;" & vbCrLf & vbCrLf

      ' Both scales are fixed at 1.0 by default. They change only in the partial-pressure N/sqm
      ' case below.
      sText = sText & "   AdsScale                 as hidden realvariable   (Description:" & Chr(34) & "Scaling factor for the adsorption expression" & Chr(34) & ",fixed,1.0);" & vbCrLf
      sText = sText & "   KAdTermScale(AdsTermSet) as hidden realvariable   (Description:" & Chr(34) & "Scaling factor for kadterm" & Chr(34) & ",fixed,1.0);" & vbCrLf
      ' Declared over every component and fixed at 1.0. Only the components active in a term are
      ' freed below, so the rest stay at 1.
      sText = sText & "   AdsCompDrvForceTerm(AdsTermSet, Componentlist) as realvariable(fixed,1.0);" & vbCrLf
      sText = sText & "   //  define distributed class equations" & vbCrLf
      sText = sText & "   for i in AdsTermSet do" & vbCrLf
      ' ln K = A + B/T + C ln T + D T, with T made absolute by adding C_TO_K. For example, with
      ' coefficients (2, -1000, 0, 0), T = 25 and C_TO_K = 273.15: ln K = 2 - 1000/298.15 ≈
      ' -1.354, so K ≈ 0.258.
      sText = sText & "      LnKadsTerm:" & vbCrLf
      sText = sText & "          LnKads(i) = IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).KAdsCoef(i,1) +" & vbCrLf
      sText = sText & "                      IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).KAdsCoef(i,2)/(T + C_TO_K) +" & vbCrLf
      sText = sText & "                      IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).KAdsCoef(i,3)*LOGE(T + C_TO_K) +" & vbCrLf
      sText = sText & "                      IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).KAdsCoef(i,4)*(T + C_TO_K);" & vbCrLf
      sText = sText & "      KadsTerm:" & vbCrLf
      sText = sText & "          KAds(i) = Exp(LnKads(i));" & vbCrLf & vbCrLf
      ' For partial pressure in N/sqm, KadTermScale is assigned the same correlation evaluated at
      ' the fixed temperature 25.0 + C_TO_K. In every other case it is 1.
      sText = sText & "      if (IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).CBasis ==" & Chr(34) & "Partial pressure" & Chr(34) & " AND " & vbCrLf
      sText = sText & "        IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).PresUnit ==" & Chr(34) & "N/sqm" & Chr(34) & ") then" & vbCrLf
      sText = sText & "        KadTermScale(i) : Exp(" & vbCrLf
      sText = sText & "                              IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).KAdsCoef(i,1) +" & vbCrLf
      sText = sText & "                              IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).KAdsCoef(i,2)/(25.0 + C_TO_K) +" & vbCrLf
      sText = sText & "                              IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).KAdsCoef(i,3)*LOGE(25.0 + C_TO_K) +" & vbCrLf
      sText = sText & "                              IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).KAdsCoef(i,4)*(25.0 + C_TO_K)" & vbCrLf
      sText = sText & "                             );" & vbCrLf
      sText = sText & "      else" & vbCrLf
      sText = sText & "        KadTermScale(i) : 1;" & vbCrLf
      sText = sText & "      endif" & vbCrLf
      sText = sText & "   endfor" & vbCrLf & vbCrLf
      sText = sText & "   //Get conc in user units" & vbCrLf
      ' Inverts a linear unit conversion: ConcUser = (Conc - ConcUnitConv2)/ConcUnitConv1. For
      ' example, Conc = 2e5 with Conv1 = 1e5 and Conv2 = 0 gives ConcUser = 2.
      sText = sText & "   for c in ActiveComps do" & vbCrLf
      sText = sText & "     ConcUser(c) = (DrvForce([iClsConcType]).Conc(c) - IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).ConcUnitConv2)/IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).ConcUnitConv1;" & vbCrLf
      sText = sText & "   endfor" & vbCrLf & vbCrLf
      sText = sText & "   //Scaling terms for adsorption" & vbCrLf
      sText = sText & "   for i in AdsTermSet do" & vbCrLf
      ' Frees the term for each active component and ties it to ConcUser^Exponent in ratio form.
      ' Max clamps the base at 1d-35, so a zero or negative concentration still gives a defined
      ' power. For example, a concentration of 0.5 with exponent 2 gives 0.25.
      sText = sText & "     for c in IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).AdsParam(i).ActiveComps do" & vbCrLf
      sText = sText & "       AdsCompDrvForceTerm(i,c) : Free;" & vbCrLf
      sText = sText & "       1 = AdsCompDrvForceTerm(i,c)/Max(ConcUser(c),1d-35)^IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).AdsParam(i).Exponent(c);" & vbCrLf
      sText = sText & "     endfor" & vbCrLf
      sText = sText & "   endfor" & vbCrLf
      ' AdsScale = (Σ KadTermScale(i)·Π bar_TO_N_m2^Exponent)^Ads_Power. For example, one term
      ' with KadTermScale = 2 and one component of exponent 1, bar_TO_N_m2 = 1e5 and Ads_Power = 2
      ' gives (2e5)^2 = 4e10.
      sText = sText & "   if (IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).CBasis ==" & Chr(34) & "Partial pressure" & Chr(34) & " And " & vbCrLf
      sText = sText & "     IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).PresUnit ==" & Chr(34) & "N/sqm" & Chr(34) & ") then" & vbCrLf
      sText = sText & "     AdsScale :   (sigma(foreach (i in AdsTermSet)" & vbCrLf
      sText = sText & "                         KadTermScale(i)*product(foreach (c in IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).AdsParam(i).ActiveComps)" & vbCrLf
      sText = sText & "                                                       bar_to_N_m2^IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).AdsParam(i).Exponent(c)" & vbCrLf
      sText = sText & "                                             )" & vbCrLf
      sText = sText & "                        )" & vbCrLf
      sText = sText & "                  )^IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).Ads_Power;" & vbCrLf
      sText = sText & "   else" & vbCrLf
      sText = sText & "     AdsScale : 1.0;" & vbCrLf
      sText = sText & "   endif" & vbCrLf & vbCrLf
      sText = sText & "   //Adsorption expression" & vbCrLf
      ' By precedence, the power applies to the sum and the division by AdsScale comes after:
      ' AdsExpress = (Σ Kads(i)·Π term(i,c))^Ads_Power / AdsScale. The sum holds only the listed
      ' terms and adds no constant, so a constant has to be supplied as one of the terms.
      sText = sText & "   AdsExpressTerm:" & vbCrLf
      sText = sText & "      AdsExpress = (1.0/AdsScale)*(sigma(foreach (i in AdsTermSet)" & vbCrLf
      sText = sText & "                       Kads(i)*product(foreach (c in IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).AdsParam(i).ActiveComps)" & vbCrLf
      sText = sText & "                       (AdsCompDrvForceTerm(i,c)))))" & vbCrLf
      sText = sText & "                       ^ IRxnCfg.ClsParam(iCls).GLHHW(iSubCls).Ads_Power;" & vbCrLf
      ' The closing END gets no trailing line break.
      sText = sText & "END"
      Return sText
   End Function

   ''' <summary>
   ''' Returns the per-reaction rate model as text. Its header, Banner and external declarations
   ''' follow the same pattern as GLHHWClsDist, with a reaction pointer and a reaction
   ''' concentration-type pointer added.
   ''' </summary>
   Public Function GLHHWRxnRate(ByVal MyKinModule As KinModule) As String

      Dim sText As String = ""

      sText = sText & "Model " & MyKinModule.Name & "GLHHWRxnRate" & vbCrLf
      sText = sText & Banner
      sText = sText & "   IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & vbCrLf
      sText = sText & "   iCfg as external integerparameter;" & vbCrLf
      sText = sText & "   IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & vbCrLf & vbCrLf

      sText = sText & "   // global parameters" & vbCrLf
      sText = sText & "   hr_TO_s   as global realparameter;   //hr  ---> sec" & vbCrLf
      sText = sText & "   C_TO_K    as global realparameter;   //Zero temperature in absolute units" & vbCrLf
      sText = sText & "   R         as global realparameter;   //Ideal gas constant (kJ/kmol/k)" & vbCrLf & vbCrLf
      sText = sText & "   bar_TO_N_m2 as global realparameter;   //Convert bar -> N/m2" & vbCrLf
      sText = sText & "   // common distributed variables" & vbCrLf
      sText = sText & "   T    as external temperature;" & vbCrLf
      sText = sText & "   P    as external pressure;" & vbCrLf
      sText = sText & "   z(IRxnCfg.ActivePhase, componentlist)  as external molefraction;" & vbCrLf
      sText = sText & "   Rho(IRxnCfg.ActivePhase)    as external dens_mol;" & vbCrLf
      sText = sText & "   Mw(IRxnCfg.ActivePhase)     as external molweight;" & vbCrLf
      sText = sText & "   Holdup(IRxnCfg.ActivePhase) as external fraction;" & vbCrLf
      sText = sText & "   CatEff(IRxnCfg.ActivePhase) as external fraction;" & vbCrLf & vbCrLf
      sText = sText & "   // class pointer" & vbCrLf
      sText = sText & "   iCls as external integerParameter;" & vbCrLf & vbCrLf
      sText = sText & "   // subclass pointer" & vbCrLf
      sText = sText & "   iSubCls as external integerparameter;" & vbCrLf & vbCrLf
      sText = sText & "   //  reaction pointer" & vbCrLf
      sText = sText & "   iRxn as external StringParameter;" & vbCrLf & vbCrLf
      sText = sText & "   //  ConcType pointer" & vbCrLf
      sText = sText & "   iRxnConcType as external integerParameter;" & vbCrLf & vbCrLf
      sText = sText & "   // include distributed class variables" & vbCrLf
      ' ClsDist is indexed by the class pointer. The rate equations below read AdsExpress and
      ' AdsScale from it through GLHHW(iSubCls).
      sText = sText & "   ClsDist([iCls]) as external " & MyKinModule.Name & "ClsDistUnion;" & vbCrLf & vbCrLf
      sText = sText & "   //  declaration of distributed reaction variables" & vbCrLf
      sText = sText & "   DrvForce([iRxnConcType]) as external " & MyKinModule.Name & "Mf2Conc;       // concentration used in rate expression" & vbCrLf
      sText = sText & "   K([iRxn]) as external pos_large;" & vbCrLf
      sText = sText & "   KRev([iRxn])             as external pos_large;" & vbCrLf
      sText = sText & "   KEq([iRxn])              as external notype;" & vbCrLf
      sText = sText & "   LnKEq([iRxn])            as external notype;" & vbCrLf
      sText = sText & "   DrvForceTerm([iRxn]) as external pos_large;" & vbCrLf
      sText = sText & "   DrvForceTermRev([iRxn]) as external pos_large;" & vbCrLf
      sText = sText & "   Rate([iRxn]) as external reaction;" & vbCrLf & vbCrLf
      ' DFC starts at 1 and DFCRev at 0. The reversible branches below set both by equation, and
      ' the irreversible branch sets only DFC.
      sText = sText & "   DFC      as realvariable(1.0, Description:" & Chr(34) & "Driving force constant for forward reaction" & Chr(34) & ");" & vbCrLf
      sText = sText & "   DFCRev   as realvariable(0.0, Description:" & Chr(34) & "Driving force constant for reverse reaction" & Chr(34) & ");" & vbCrLf & vbCrLf
      sText = sText & "   CompDrvForceTerm(IRxnCfg.RxnParam(iRxn).ActiveComps)        as realvariable(Description:" & Chr(34) & "Driving force contribution of a component" & Chr(34) & ");" & vbCrLf
      sText = sText & "   CompDrvForceTermRev(IRxnCfg.RxnParam(iRxn).ActiveCompsRev)  as realvariable(Description:" & Chr(34) & "Reverse driving force contribution of a component" & Chr(34) & ");" & vbCrLf & vbCrLf

      sText = sText & "   ActiveComps as stringset;" & vbCrLf
      ' Forward and reverse component sets are combined, so ConcUser covers every component either
      ' direction needs.
      sText = sText & "   ActiveComps:IRxnCfg.RxnParam(iRxn).ActiveComps+IRxnCfg.RxnParam(iRxn).ActiveCompsRev;" & vbCrLf
      sText = sText & "   ConcUser(ActiveComps) as realvariable(Description:" & Chr(34) & "Concentration in user-specified units" & Chr(34) & ");" & vbCrLf
      ' DrvScale stays fixed at 1.0 unless the basis is partial pressure in N/sqm.
      sText = sText & "   DrvScale              as hidden realvariable   (Description:" & Chr(34) & "Scaling factor for driving force" & Chr(34) & ",fixed,1.0);" & vbCrLf & vbCrLf

      sText = sText & "   //Compute equilibrium constant for equilibrium rxn" & vbCrLf
      ' The comparison supplies the upper bound of the index set, so one CalcKeq submodel exists
      ' when the reaction is reversible and none otherwise. The KEq used below depends on it.
      sText = sText & "   EquilCalc([1:(IrxnCfg.RxnParam(iRxn).Reversible ==" & Chr(34) & "Yes" & Chr(34) & ")]) as " & MyKinModule.Name & "CalcKeq(IRxnCfg:IRxnCfg);" & vbCrLf & vbCrLf

      ' Standard form: K = pre_exp·T^Temp_exp·exp(-1e6·Act_Energy/(R·T)) with T absolute. For
      ' example, pre_exp = 1e3, Temp_exp = 0, Act_Energy = 0.05, R = 8.314 and T = 500 give an
      ' exponent of about -12.03, so K ≈ 5.97e-3.
      sText = sText & "   if(IRxnCfg.RxnParam(iRxn).KMethod == " & Chr(34) & "Standard" & Chr(34) & ") then" & vbCrLf
      sText = sText & "     if(IRxnCfg.RxnParam(iRxn).CBasis ==" & Chr(34) & "Partial pressure" & Chr(34) & " AND " & vbCrLf
      sText = sText & "        IRxnCfg.RxnParam(iRxn).PresUnit ==" & Chr(34) & "N/sqm" & Chr(34) & ") then" & vbCrLf
      sText = sText & "       RateConstantP:" & vbCrLf
      ' In the N/sqm branch, K is written divided by pre_exp. The added 1e-35 keeps the divisor
      ' nonzero when pre_exp is 0.
      sText = sText & "       K(iRxn)/(1e-35+IRxnCfg.RxnParam(iRxn).pre_exp) =" & vbCrLf
      sText = sText & "               (T + C_TO_K)^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
      sText = sText & "               EXP(-1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/(R*(T + C_TO_K)));" & vbCrLf
      sText = sText & "     else" & vbCrLf
      sText = sText & "      RateConstant:" & vbCrLf
      sText = sText & "          K(iRxn) = IRxnCfg.RxnParam(iRxn).pre_exp *" & vbCrLf
      sText = sText & "                    (T + C_TO_K)^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
      sText = sText & "                    EXP(-1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/(R*(T + C_TO_K)));" & vbCrLf & vbCrLf
      ' Also assigns K the same expression as a value, which gives a starting point consistent
      ' with the equation. The N/sqm branch has no such assignment.
      sText = sText & "          K(iRxn) : IRxnCfg.RxnParam(iRxn).pre_exp *" & vbCrLf
      sText = sText & "                    (T + C_TO_K)^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
      sText = sText & "                    EXP(-1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/(R*(T + C_TO_K)));" & vbCrLf & vbCrLf
      sText = sText & "     endif" & vbCrLf
      ' Reference form scales by (T/Tref)^Temp_exp and by exp(-(1e6·Act_Energy/R)(1/T - 1/Tref)),
      ' so K equals pre_exp exactly when T equals Tref.
      sText = sText & "   Elseif (IRxnCfg.RxnParam(iRxn).KMethod == " & Chr(34) & "Reference" & Chr(34) & ") then" & vbCrLf
      sText = sText & "     if(IRxnCfg.RxnParam(iRxn).CBasis ==" & Chr(34) & "Partial pressure" & Chr(34) & " AND " & vbCrLf
      sText = sText & "        IRxnCfg.RxnParam(iRxn).PresUnit ==" & Chr(34) & "N/sqm" & Chr(34) & ") then" & vbCrLf
      sText = sText & "        RateConstantP:" & vbCrLf
      sText = sText & "           K(iRxn)/(IRxnCfg.RxnParam(iRxn).pre_exp+1E-35) =" & vbCrLf
      sText = sText & "           ((T + C_TO_K)/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K))^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
      sText = sText & "           EXP(-(1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/R)*" & vbCrLf
      sText = sText & "           (1/(T + C_TO_K)-1/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K)));" & vbCrLf
      sText = sText & "     else" & vbCrLf
      sText = sText & "       RateConstant:" & vbCrLf
      sText = sText & "          K(iRxn) = IRxnCfg.RxnParam(iRxn).pre_exp *" & vbCrLf
      sText = sText & "                ((T + C_TO_K)/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K))^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
      sText = sText & "                 EXP(-(1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/R)*" & vbCrLf
      sText = sText & "                 (1/(T + C_TO_K)-1/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K)));" & vbCrLf & vbCrLf
      sText = sText & "          K(iRxn) : IRxnCfg.RxnParam(iRxn).pre_exp *" & vbCrLf
      sText = sText & "                ((T + C_TO_K)/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K))^IRxnCfg.RxnParam(iRxn).Temp_exp *" & vbCrLf
      sText = sText & "                 EXP(-(1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/R)*" & vbCrLf
      sText = sText & "                 (1/(T + C_TO_K)-1/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K)));" & vbCrLf & vbCrLf
      sText = sText & "     endif" & vbCrLf
      ' Any other KMethod fixes K at 0. KRev is later set equal to K, to K/KEq, or to 0, so the
      ' rate comes out zero in every branch.
      sText = sText & "   Else" & vbCrLf
      sText = sText & "       RateConstant:  K(iRxn) = 0;" & vbCrLf
      sText = sText & "                      K(iRxn) : 0;" & vbCrLf
      sText = sText & "   Endif" & vbCrLf & vbCrLf
      sText = sText & "   //Compute concentration in user specified units" & vbCrLf
      ' Same linear conversion as in the class model, applied to the reaction's own conversion
      ' factors and concentration type. It is written both as an equation and as a starting value.
      sText = sText & "   for c in ActiveComps do" & vbCrLf
      sText = sText & "     ConcU:" & vbCrLf
      sText = sText & "     ConcUser(c) = (DrvForce([iRxnConcType]).Conc(c) - IRxnCfg.RxnParam(iRxn).ConcUnitConv2)/IRxnCfg.RxnParam(iRxn).ConcUnitConv1;" & vbCrLf
      sText = sText & "     ConcUser(c) : (DrvForce(iRxnConcType).Conc(c) - IRxnCfg.RxnParam(iRxn).ConcUnitConv2)/IRxnCfg.RxnParam(iRxn).ConcUnitConv1;" & vbCrLf
      sText = sText & "   endfor" & vbCrLf & vbCrLf
      sText = sText & "   //Compute driving force for each component" & vbCrLf
      sText = sText & "   for c in  IRxnCfg.RxnParam(iRxn).ActiveComps do" & vbCrLf
      ' Forward terms follow the same ratio form and 1d-35 clamp as the adsorption terms, using
      ' each component's forward Exponent.
      sText = sText & "     1 = CompDrvForceTerm(c)/Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).Exponent(c);" & vbCrLf
      sText = sText & "     CompDrvForceTerm(c) : Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).Exponent(c);" & vbCrLf
      sText = sText & "   endfor" & vbCrLf & vbCrLf
      sText = sText & "   if (IRxnCfg.RxnParam(iRxn).CBasis ==" & Chr(34) & "Partial pressure" & Chr(34) & " AND " & vbCrLf
      sText = sText & "     IRxnCfg.RxnParam(iRxn).PresUnit ==" & Chr(34) & "N/sqm" & Chr(34) & ") then" & vbCrLf
      ' DrvScale multiplies bar_TO_N_m2^Exponent over the forward components only. For example,
      ' exponents 1 and 0.5 give 1e5^1.5 ≈ 3.16e7. If the condition is false, the fixed 1.0
      ' remains.
      sText = sText & "     DrvScale : PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveComps) bar_to_N_m2^IRxnCfg.RxnParam(iRxn).Exponent(c) );" & vbCrLf
      sText = sText & "   endif" & vbCrLf & vbCrLf

      sText = sText & "   DFTerm:" & vbCrLf
      ' DrvForceTerm = DFC·Π CompDrvForceTerm / DrvScale. The rate equation multiplies DrvScale
      ' back in, so the scale changes the magnitude of this variable but not the rate.
      sText = sText & "          DrvForceTerm(iRxn) = (1.0/DrvScale)*DFC*PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveComps)" & vbCrLf
      sText = sText & "                                       CompDrvForceTerm(c));" & vbCrLf & vbCrLf
      sText = sText & "          DrvForceTerm(iRxn) : (1.0/DrvScale)*DFC*PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveComps)" & vbCrLf
      sText = sText & "                                       CompDrvForceTerm(c));" & vbCrLf & vbCrLf
      ' For a user-specified reversible reaction, DFC and DFCRev come from exp(A + B/T + C ln T +
      ' D T), using only the first GLHHW entry. KRev then equals K, so the difference between the
      ' two directions lies only in DFC and DFCRev.
      sText = sText & "   If (IRxnCfg.RxnParam(iRxn).Reversible ==" & Chr(34) & "Yes" & Chr(34) & ") Then" & vbCrLf
      sText = sText & "     If (IRxnCfg.RxnParam(iRxn).RevParamCalc ==" & Chr(34) & "User-Specified" & Chr(34) & ") Then" & vbCrLf
      sText = sText & "       DFConst:" & vbCrLf
      sText = sText & "       DFC = Exp(IRxnCfg.RxnParam(iRxn).GLHHW(1).Af + IRxnCfg.RxnParam(iRxn).GLHHW(1).Bf/(T+C_TO_K) + " & vbCrLf
      sText = sText & "                 IRxnCfg.RxnParam(iRxn).GLHHW(1).Cf*loge(T+C_TO_K) + IRxnCfg.RxnParam(iRxn).GLHHW(1).Df*(T+C_TO_K)" & vbCrLf
      sText = sText & "                );" & vbCrLf
      sText = sText & "       DFC : Exp(IRxnCfg.RxnParam(iRxn).GLHHW(1).Af + IRxnCfg.RxnParam(iRxn).GLHHW(1).Bf/(T+C_TO_K) + " & vbCrLf
      sText = sText & "                 IRxnCfg.RxnParam(iRxn).GLHHW(1).Cf*loge(T+C_TO_K) + IRxnCfg.RxnParam(iRxn).GLHHW(1).Df*(T+C_TO_K)" & vbCrLf
      sText = sText & "                );" & vbCrLf
      sText = sText & "       DFConstRev:" & vbCrLf
      sText = sText & "       DFCRev  = Exp( IRxnCfg.RxnParam(iRxn).GLHHW(1).Ar + IRxnCfg.RxnParam(iRxn).GLHHW(1).Br/(T+C_TO_K) + " & vbCrLf
      sText = sText & "                      IRxnCfg.RxnParam(iRxn).GLHHW(1).Cr*loge(T+C_TO_K) + IRxnCfg.RxnParam(iRxn).GLHHW(1).Dr*(T+C_TO_K)" & vbCrLf
      sText = sText & "                    );" & vbCrLf
      sText = sText & "       DFCRev  : Exp( IRxnCfg.RxnParam(iRxn).GLHHW(1).Ar + IRxnCfg.RxnParam(iRxn).GLHHW(1).Br/(T+C_TO_K) + " & vbCrLf
      sText = sText & "                      IRxnCfg.RxnParam(iRxn).GLHHW(1).Cr*loge(T+C_TO_K) + IRxnCfg.RxnParam(iRxn).GLHHW(1).Dr*(T+C_TO_K)" & vbCrLf
      sText = sText & "                    );" & vbCrLf
      sText = sText & "       RateConstantRev:" & vbCrLf
      sText = sText & "       KRev(iRxn) = K(iRxn);" & vbCrLf
      sText = sText & "       KRev(iRxn) : K(iRxn);" & vbCrLf
      sText = sText & "     Else" & vbCrLf
      ' Otherwise both constants are 1 and the reverse constant follows from equilibrium: KRev·KEq
      ' = K, with K/KEq as its starting value.
      sText = sText & "       DFC = 1.0;" & vbCrLf
      sText = sText & "       DFCRev =1.0;" & vbCrLf
      sText = sText & "       KRev(iRxn)*KEq(iRxn) = K(iRxn);" & vbCrLf
      sText = sText & "       KRev(iRxn) : K(iRxn)/KEq(iRxn) ;" & vbCrLf
      sText = sText & "     Endif " & vbCrLf
      sText = sText & "     for c in  IRxnCfg.RxnParam(iRxn).ActiveCompsRev do" & vbCrLf
      ' Reverse terms use ExponentRev over ActiveCompsRev with the same clamp. The reverse driving
      ' force is divided by the same DrvScale, which was built from the forward exponents.
      sText = sText & "       1 = CompDrvForceTermRev(c)/Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).ExponentRev(c);" & vbCrLf
      sText = sText & "       CompDrvForceTermRev(c) : Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).ExponentRev(c);" & vbCrLf
      sText = sText & "     endfor" & vbCrLf
      sText = sText & "     DFTermrev:" & vbCrLf
      sText = sText & "     DrvForceTermRev(iRxn)=(1.0/DrvScale)*DFCRev*PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveCompsRev)CompDrvForceTermRev(c) );"
      sText = sText & "     DrvForceTermRev(iRxn):(1.0/DrvScale)*DFCRev*PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveCompsRev)CompDrvForceTermRev(c) );"
      ' An irreversible reaction zeroes KRev and DrvForceTermRev, so only the forward product
      ' remains in the rate. DFCRev is not set here.
      sText = sText & "   Else" & vbCrLf
      sText = sText & "     DFC = 1.0;" & vbCrLf
      sText = sText & "     DrvForceTermRev(iRxn) = 0.0;" & vbCrLf
      sText = sText & "     KRev(iRxn) = 0.0;" & vbCrLf
      sText = sText & "   EndIf" & vbCrLf & vbCrLf

      ' Status Off in either the configuration or the model's RxnStatus forces a zero rate. A
      ' status value other than Off or On adds no rate equation.
      sText = sText & "   if(IRxnCfg.RxnParam(iRxn).Status == " & Chr(34) & "Off" & Chr(34) & " OR IRxnCfgModel(ICfg).RxnStatus(iRxn) ==" & Chr(34) & "Off" & Chr(34) & ") then" & vbCrLf
      sText = sText & "     ReactionRate:" & vbCrLf
      sText = sText & "     Rate(iRxn) = 0;" & vbCrLf
      sText = sText & "   Elseif (IRxnCfg.RxnParam(iRxn).Status == " & Chr(34) & "On" & Chr(34) & ") then" & vbCrLf
      sText = sText & "     if(IRxnCfg.RxnParam(iRxn).RBasis == " & Chr(34) & "Reac-Vol" & Chr(34) & ") then" & vbCrLf
      sText = sText & "       ReactionRate:" & vbCrLf
      ' Written in product form: Rate·AdsExpress = (DrvScale/AdsScale)·hr_TO_s·RateUnitConv·(K·DF
      ' - KRev·DFRev). The ratio DrvScale/AdsScale restores the factors divided out of the driving
      ' force and the adsorption expression. The assignment that follows gives the equivalent
      ' divided form as the starting value.
      sText = sText & "       Rate(IRxn) * ClsDist(iCls).GLHHW(iSubCls).AdsExpress = (DrvScale/ClsDist(iCls).GLHHW(iSubCls).AdsScale)*" & vbCrLf
      sText = sText & "       hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*(K(iRxn)* DrvForceTerm(iRxn) - KRev(iRxn)* DrvForceTermRev(iRxn));" & vbCrLf
      sText = sText & "       Rate(IRxn) : (1.0/ClsDist(iCls).GLHHW(iSubCls).AdsExpress)*(DrvScale/ClsDist(iCls).GLHHW(iSubCls).AdsScale)*" & vbCrLf
      sText = sText & "       hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*(K(iRxn)* DrvForceTerm(iRxn) - KRev(iRxn)* DrvForceTermRev(iRxn));" & vbCrLf
      sText = sText & "     Elseif(IRxnCfg.RxnParam(iRxn).RBasis == " & Chr(34) & "Cat-Wt" & Chr(34) & ") then" & vbCrLf
      sText = sText & "       ReactionRate:" & vbCrLf
      ' The catalyst-weight basis also multiplies by (1 - BedVoidage)·CatDensity·CatEff and
      ' divides by the phase holdup. For example, voidage 0.4, density 1000, CatEff 1 and holdup
      ' 0.5 give a factor of 0.6·1000/0.5 = 1200. An RBasis other than Reac-Vol or Cat-Wt adds no
      ' rate equation.
      sText = sText & "       Rate (IRxn) * ClsDist(iCls).GLHHW(iSubCls).AdsExpress * Holdup(IRxnCfg.RxnParam(IRxn).Phase) = (DrvScale/ClsDist(iCls).GLHHW(iSubCls).AdsScale)*" & vbCrLf
      sText = sText & "       (1.0 - IRxnCfgModel(iCfg).BedVoidage) * IRxnCfgModel(iCfg).CatDensity*CatEff(IRxnCfg.RxnParam(iRxn).Phase)*" & vbCrLf
      sText = sText & "       hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*(K(iRxn)* DrvForceTerm(iRxn)- KRev(iRxn)* DrvForceTermRev(iRxn));" & vbCrLf
      sText = sText & "       Rate (IRxn) : (1.0/ClsDist(iCls).GLHHW(iSubCls).AdsExpress) * (1.0/Holdup(IRxnCfg.RxnParam(IRxn).Phase))*(DrvScale/ClsDist(iCls).GLHHW(iSubCls).AdsScale)*" & vbCrLf
      sText = sText & "       (1.0 - IRxnCfgModel(iCfg).BedVoidage) * IRxnCfgModel(iCfg).CatDensity*CatEff(IRxnCfg.RxnParam(iRxn).Phase)*" & vbCrLf
      sText = sText & "       hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*(K(iRxn)* DrvForceTerm(iRxn)- KRev(iRxn)* DrvForceTermRev(iRxn));" & vbCrLf
      sText = sText & "     Endif" & vbCrLf
      sText = sText & "   Endif" & vbCrLf & vbCrLf
      ' END closes the generated model, with no trailing line break, as in the class model.
      sText = sText & "END"
      Return sText

   End Function

End Module
