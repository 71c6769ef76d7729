' Builds, as plain strings, the source text of equation models for a reaction kinetics library.
' Each method appends one line at a time, ended by ControlChars.NewLine, and returns the
' accumulated text. CalcKeq, CalcConc, CalcDHRxn and Mf2Conc each emit a whole model named
' MyKinModule.Name plus a fixed suffix, followed by Banner, and closed by END. DeclReactionDistEqn
' returns an indented fragment of rate-constant, driving-force and rate equations with no model
' header. The emitted texts refer to one another by name: CalcConc declares a DrvForce array of
' the Mf2Conc model type and feeds it density, mole fractions and molecular weight, and the
' fragment reads DrvForce([iRxnConcType]).Conc. The RxnCfg and RxnCfgModel types that every model
' references, prefixed the same way, are not produced by these methods.
Partial Module WizardUtil

    Public Function DeclReactionDistEqn(ByVal MyKinModule As KINPROCLib.KinModule, ByVal iCls As Short) As String

        ' The fragment uses names it never declares, such as iRxn, T, K, Rate, ConcUser,
        ' CompDrvForceTerm, DrvForce, IRxnCfg and iCfg, so it only compiles inside a model that
        ' declares all of them.
        Dim result As String = ""

        result &= "   // TODO: Templates for coding reaction constant and rates, modify as needed." + ControlChars.NewLine + ControlChars.NewLine

        result &= "   //Compute reaction rate constant" + ControlChars.NewLine

        ' Doubled quotes in the VB literal emit one quote each, so the generated test reads
        ' KMethod == "Standard". Three branches follow: Standard (an absolute-temperature power
        ' law times Arrhenius), Reference (both factors taken relative to Tref), and any other
        ' value, which fixes K to zero.
        result &= "   if(IRxnCfg.RxnParam(iRxn).KMethod == ""Standard"") then" + ControlChars.NewLine

        ' The Partial pressure with N/sqm case writes the equation as K divided by pre_exp. The
        ' 1e-35 keeps that division defined when pre_exp is 0; K then comes out as 1e-35 times the
        ' right-hand side.
        result &= "     if(IRxnCfg.RxnParam(iRxn).CBasis ==""Partial pressure"" AND " + ControlChars.NewLine
        result &= "       IRxnCfg.RxnParam(iRxn).PresUnit ==""N/sqm"") then" + ControlChars.NewLine
        result &= "       RateConstantP: //Use pre_exp on LHS for scaling" + ControlChars.NewLine
        result &= "       K(iRxn)/(1e-35+IRxnCfg.RxnParam(iRxn).pre_exp) =" + ControlChars.NewLine
        result &= "                  (T + C_TO_K)^IRxnCfg.RxnParam(iRxn).Temp_exp *" + ControlChars.NewLine
        ' T is shifted by C_TO_K to an absolute temperature, and Act_Energy is multiplied by 1E6
        ' before being divided by R times that temperature. Worked case: with Temp_exp 0 and
        ' Act_Energy 0 both factors are 1, so K equals pre_exp.
        result &= "                  EXP(-1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/(R*(T + C_TO_K)));" + ControlChars.NewLine
        result &= "     else" + ControlChars.NewLine
        result &= "       RateConstant:" + ControlChars.NewLine
        result &= "       K(iRxn) = IRxnCfg.RxnParam(iRxn).pre_exp *" + ControlChars.NewLine
        result &= "                    (T + C_TO_K)^IRxnCfg.RxnParam(iRxn).Temp_exp *" + ControlChars.NewLine
        result &= "                    EXP(-1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/(R*(T + C_TO_K)));" + ControlChars.NewLine
        result &= "     endif" + ControlChars.NewLine

        result &= "   Elseif (IRxnCfg.RxnParam(iRxn).KMethod == ""Reference"") then" + ControlChars.NewLine
        result &= "     if(IRxnCfg.RxnParam(iRxn).CBasis ==""Partial pressure"" AND " + ControlChars.NewLine
        result &= "       IRxnCfg.RxnParam(iRxn).PresUnit ==""N/sqm"") then" + ControlChars.NewLine
        result &= "       RateConstantP://Use pre_exp on LHS for scaling" + ControlChars.NewLine
        result &= "         K(iRxn)/(IRxnCfg.RxnParam(iRxn).pre_exp+1E-35) =" + ControlChars.NewLine
        ' At T equal to Tref the temperature ratio is 1 and the exponent is 0, so K equals
        ' pre_exp. In this method pre_exp is therefore the rate constant at Tref.
        result &= "              ((T + C_TO_K)/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K))^IRxnCfg.RxnParam(iRxn).Temp_exp *" + ControlChars.NewLine
        result &= "               EXP(-(1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/R)*" + ControlChars.NewLine
        result &= "               (1/(T + C_TO_K)-1/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K)));" + ControlChars.NewLine
        result &= "     else" + ControlChars.NewLine
        result &= "       RateConstant:" + ControlChars.NewLine
        result &= "          K(iRxn) = IRxnCfg.RxnParam(iRxn).pre_exp *" + ControlChars.NewLine
        result &= "                ((T + C_TO_K)/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K))^IRxnCfg.RxnParam(iRxn).Temp_exp *" + ControlChars.NewLine
        result &= "                 EXP(-(1E6*IRxnCfg.RxnParam(iRxn).Act_Energy/R)*" + ControlChars.NewLine
        result &= "                 (1/(T + C_TO_K)-1/(IRxnCfg.RxnParam(iRxn).Tref + C_TO_K)));" + ControlChars.NewLine + ControlChars.NewLine
        result &= "     endif" + ControlChars.NewLine
        result &= "   Else" + ControlChars.NewLine
        ' Any KMethod other than the two strings above sets K to 0, which makes Rate zero under
        ' both rate bases below.
        result &= "     RateConstant:  K(iRxn) = 0;" + ControlChars.NewLine
        result &= "   Endif" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   //Compute concentration in user specified units" + ControlChars.NewLine
        result &= "   for c in ActiveComps do" + ControlChars.NewLine
        ' ConcUser inverts the linear conversion Conc = ConcUnitConv1*ConcUser + ConcUnitConv2.
        ' For example, Conc 5, ConcUnitConv2 1 and ConcUnitConv1 2 give 2. ConcUnitConv1 must be
        ' nonzero.
        result &= "     ConcUser(c) = (DrvForce([iRxnConcType]).Conc(c) - IRxnCfg.RxnParam(iRxn).ConcUnitConv2)/IRxnCfg.RxnParam(iRxn).ConcUnitConv1;" + ControlChars.NewLine
        result &= "   endfor" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   //Compute driving force for each component" + ControlChars.NewLine
        result &= "   for c in  IRxnCfg.RxnParam(iRxn).ActiveComps do" + ControlChars.NewLine
        ' Written as 1 = term / base^Exponent, which is term = base^Exponent. The Max floor of
        ' 1d-35 keeps the base positive, so a zero or negative concentration is never raised to
        ' the exponent. Example: ConcUser 0.5 with Exponent 2 gives 0.25.
        result &= "     1 = CompDrvForceTerm(c)/Max(ConcUser(c),1d-35)^IRxnCfg.RxnParam(iRxn).Exponent(c);" + ControlChars.NewLine
        result &= "   endfor" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   //Compute scale for driving force term" + ControlChars.NewLine
        ' The same Partial pressure with N/sqm test as for the rate constant. DrvScale is the
        ' product over the reaction's active components of bar_to_N_m2 raised to each exponent;
        ' two components with exponent 1 each and bar_to_N_m2 of 1e5 give 1e10. The Partial
        ' pressure branch of the Mf2Conc text multiplies each concentration by that same constant.
        result &= "   if (IRxnCfg.RxnParam(iRxn).CBasis ==""Partial pressure"" AND IRxnCfg.RxnParam(iRxn).PresUnit ==""N/sqm"") then" + ControlChars.NewLine
        result &= "     DrvScale : PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveComps) bar_to_N_m2^IRxnCfg.RxnParam(iRxn).Exponent(c) );" + ControlChars.NewLine
        result &= "   else" + ControlChars.NewLine
        result &= "     DrvScale : 1.0;" + ControlChars.NewLine
        result &= "   endif" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   //Compute Driving force term" + ControlChars.NewLine
        ' DrvForceTerm is the product of the component terms divided by DrvScale. The rate
        ' equations multiply DrvScale back in, so Rate equals hr_TO_s*RateUnitConv*K times the
        ' unscaled product; the scale changes only the size of the DrvForceTerm variable.
        result &= "   " & _
            "DFTerm: DrvForceTerm(iRxn)=(1.0/DrvScale)*PRODUCT(foreach(c in IRxnCfg.RxnParam(iRxn).ActiveComps)CompDrvForceTerm(c));" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   //Compute rates. " + ControlChars.NewLine
        result &= "   //Note: Rate(iRxn) has units of kmol/hr/m3" + ControlChars.NewLine
        ' Off in either the reaction's own Status or the configuration's RxnStatus forces Rate to
        ' 0. This test comes first, so Off in the configuration overrides On in the reaction. A
        ' Rate equation is emitted only for Off, or for On with RBasis Reac-Vol or Cat-Wt.
        result &= "   if(IRxnCfg.RxnParam(iRxn).Status == ""Off"" OR IRxnCfgModel(iCfg).RxnStatus(iRxn) ==""Off"") then" + ControlChars.NewLine
        result &= "     ReactionRate:" + ControlChars.NewLine
        result &= "     Rate(iRxn) = 0;" + ControlChars.NewLine
        result &= "   Elseif (IRxnCfg.RxnParam(iRxn).Status == ""On"") then" + ControlChars.NewLine
        result &= "     if(IRxnCfg.RxnParam(iRxn).RBasis == ""Reac-Vol"") then" + ControlChars.NewLine
        result &= "       ReactionRate:" + ControlChars.NewLine
        ' hr_TO_s and RateUnitConv convert K times the driving force into the kmol/hr/m3 basis
        ' stated for Rate above.
        result &= "       Rate(iRxn) = hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*DrvScale*(K(iRxn)*DrvForceTerm(iRxn));" + ControlChars.NewLine
        result &= "     Elseif(IRxnCfg.RxnParam(iRxn).RBasis == ""Cat-Wt"") then" + ControlChars.NewLine
        result &= "       ReactionRate:" + ControlChars.NewLine
        ' Cat-Wt multiplies Rate by the phase Holdup on the left instead of dividing by Holdup on
        ' the right. The right side scales the per-catalyst rate by (1 - BedVoidage)*CatDensity
        ' and the phase's CatEff; BedVoidage 0.4 with CatDensity 1000 gives a factor of 600.
        result &= "       Rate (IRxn) * Holdup(IRxnCfg.RxnParam(IRxn).Phase)  = " + ControlChars.NewLine
        result &= "       (1.0 - IRxnCfgModel(iCfg).BedVoidage) * IRxnCfgModel(iCfg).CatDensity*CatEff(IRxnCfg.RxnParam(iRxn).Phase)*" + ControlChars.NewLine
        result &= "       hr_TO_s*IRxnCfg.RxnParam(iRxn).RateUnitConv*DrvScale*(K(iRxn)*DrvForceTerm(iRxn));" + ControlChars.NewLine


        result &= "     Endif" + ControlChars.NewLine
        result &= "   Endif" + ControlChars.NewLine + ControlChars.NewLine

        Return result

    End Function


    ''' <summary>
    ''' Emits the &lt;Name&gt;CalcKeq model, which computes the equilibrium constant of the reaction
    ''' selected by the external iRxn. KEqMethod picks Correlation or Rigorous; any other value
    ''' leaves both LnKeq and Keq without an equation in this model.
    ''' </summary>
    Public Function CalcKeq(ByVal MyKinModule As KINPROCLib.KinModule) As String

        Dim result As String = ""

        result &= "Model " & MyKinModule.Name & "CalcKeq" + ControlChars.NewLine + ControlChars.NewLine
        result &= Banner
        result &= "   IRxnCfg              as external " & MyKinModule.Name & "RxnCfg;" & ControlChars.NewLine
        result &= "   iCfg                 as external integerparameter;" & ControlChars.NewLine
        result &= "   IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & ControlChars.NewLine + ControlChars.NewLine
        result &= "   // global parameters" & ControlChars.NewLine
        result &= "   hr_TO_s  as global realparameter;   //hr  ---> sec" & ControlChars.NewLine
        result &= "   C_TO_K   as global realparameter;   //Zero temperature in absolute units" & ControlChars.NewLine
        result &= "   GJ_TO_KJ as global realparameter;  //GJ -> KJ" & ControlChars.NewLine
        result &= "   R        as global realparameter;   //Ideal gas constant (kJ/kmol/k)" & ControlChars.NewLine
        result &= "   P_ref   as realparameter(1.01325); //Reference pressure for equilibrium constant calculation" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   // common distributed variables" & ControlChars.NewLine
        result &= "   T    as external temperature;" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   // class pointer" & ControlChars.NewLine
        result &= "   iCls as external integerParameter;" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   // subclass pointer" & ControlChars.NewLine
        result &= "   iSubCls as external integerparameter;" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   //  reaction pointer" & ControlChars.NewLine
        result &= "   iRxn as external StringParameter;" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   //  ConcType pointer" & ControlChars.NewLine
        result &= "   iRxnConcType as external integerParameter;" & ControlChars.NewLine + ControlChars.NewLine

        result &= "   //  declaration of distributed reaction variables" & ControlChars.NewLine
        result &= "   LnKeq([iRxn]) as external notype;" + ControlChars.NewLine
        result &= "   Keq([iRxn])   as external notype;" + ControlChars.NewLine + ControlChars.NewLine
        result &= "   G_0(componentlist) as gibbs_mol_vap;        // Component standard state free energy of formation" + ControlChars.NewLine
        result &= "   DG_0               as gibbs_mol_vap;        // Standard state free energy change of reaction" + ControlChars.NewLine
        ' zeq is a hidden fixed composition. It receives a value with the ":" assignment below and
        ' is used only as the composition argument of the Gibbs procedure.
        result &= "   zeq(componentlist) as hidden molefraction(fixed);" + ControlChars.NewLine
        result &= "   Teq    as Temperature(description:""Temperature at which equilibrium constant is computed"");" + ControlChars.NewLine
        result &= "   Stoic_Coef(componentlist) as notype(free, 0.0);" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   //  Compute temperature for Keq calculation" + ControlChars.NewLine
        ' Keq is evaluated at T offset by DTEq(1). For example, T of 300 with DTEq(1) of 10 gives
        ' Teq of 310, which C_TO_K then shifts to an absolute value in every formula.
        result &= "   Teq = T + IRxnCfg.RxnParam(iRxn).DTEq(1) ;" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   if(IRxnCfg.RxnParam(iRxn).KEqMethod == ""Correlation"") then" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   // Compute Keq from user-specified correlation" + ControlChars.NewLine
        result &= "      LnKeqTermCorr:" + ControlChars.NewLine
        ' ln Keq = A + B/Tabs + C*ln(Tabs) + D*Tabs, with A to D read from row 1, columns 1 to 4
        ' of KEqCoef. For example, A = 2 with the rest 0 gives ln Keq of 2.
        result &= "         LnKEq(iRxn) = IRxnCfg.RxnParam(iRxn).KEqCoef(1,1) +" + ControlChars.NewLine
        result &= "         IRxnCfg.RxnParam(iRxn).KEqCoef(1,2)/(Teq + C_TO_K) +" + ControlChars.NewLine
        result &= "         IRxnCfg.RxnParam(iRxn).KEqCoef(1,3)*LOGE(Teq + C_TO_K) +" + ControlChars.NewLine
        result &= "         IRxnCfg.RxnParam(iRxn).KEqCoef(1,4)*(Teq + C_TO_K);" + ControlChars.NewLine + ControlChars.NewLine

        result &= "      KeqTermCorr:" + ControlChars.NewLine
        ' Min caps Keq at 1e15, so a large ln Keq cannot produce an overflowing value; ln Keq of
        ' 40 (about 2.35e17) is held at 1e15. Only this Correlation branch applies the cap.
        result &= "         Keq(iRxn) = Min(Exp(LnKeq(iRxn)),1e15);" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   Elseif (IRxnCfg.RxnParam(iRxn).KEqMethod == ""Rigorous"") then" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   // Compute Keq from thermodynamics" + ControlChars.NewLine + ControlChars.NewLine

        result &= "      for c in componentlist do" + ControlChars.NewLine
        ' Each component gets the same fixed fraction; with 4 components zeq is 0.25 for each.
        result &= "         zeq(c) : 1.0/size(componentlist);" + ControlChars.NewLine
        result &= "      endfor" + ControlChars.NewLine + ControlChars.NewLine

        result &= "      if (IRxnCfg.RxnParam(iRxn).HasIons ==""No"") then" + ControlChars.NewLine + ControlChars.NewLine

        result &= "      // No ions in reaction. Compute Keq from standard state (pure comp. ideal gas at T, P_ref) free energies of formation." & ControlChars.NewLine
        result &= "         call (G_0) = pGibbs_Mol_IDLGAS(Teq, zeq);" & ControlChars.NewLine
        ' DG_0 sums G_0 times each component's stoichiometric coefficient for the reaction's phase
        ' over the union of reactants and products. ln Keq is then -DG_0*GJ_TO_KJ/(R*Tabs), so a
        ' DG_0 of 0 gives ln Keq 0 and Keq 1.
        result &= "         DG_0 = Sigma(foreach (c in IRxnCfg.RxnParam(iRxn).Reactants + IRxnCfg.RxnParam(iRxn).Products )" + ControlChars.NewLine
        result &= "         G_0(c)*IRxnCfg.CStoich( IRxnCfg.RxnParam(iRxn).phase,c).coef(IRxn) );" + ControlChars.NewLine
        result &= "         LnKeqTermRig:" & ControlChars.NewLine
        result &= "            LnKeq(iRxn) = -DG_0*GJ_TO_KJ/(R*(Teq+C_TO_K));" + ControlChars.NewLine + ControlChars.NewLine
        result &= "      Else" + ControlChars.NewLine + ControlChars.NewLine

        result &= "      // Ions present in reaction. Compute Keq from procedure." & ControlChars.NewLine
        ' Stoic_Coef is filled for every component, with zero for those not in the reaction,
        ' because pKeq_Elec takes a full componentlist vector.
        result &= "         for c in componentlist  do" & ControlChars.NewLine
        result &= "            if c in (IRxnCfg.RxnParam(iRxn).Reactants + IRxnCfg.RxnParam(iRxn).Products) then" + ControlChars.NewLine
        result &= "            Stoic_coef(c) =  IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).phase,c).coef(IRxn);" + ControlChars.NewLine
        result &= "            Else" + ControlChars.NewLine
        result &= "               stoic_coef(c)=0.0;" & ControlChars.NewLine
        result &= "            EndIf" & ControlChars.NewLine
        result &= "         endfor" + ControlChars.NewLine + ControlChars.NewLine

        result &= "         LnKeqTermRigElec:" + ControlChars.NewLine
        result &= "            call (Keq(iRxn)) =pKeq_Elec(Teq,Stoic_Coef);" + ControlChars.NewLine + ControlChars.NewLine

        result &= "      EndIf" & ControlChars.NewLine + ControlChars.NewLine

        ' This line sits after the inner EndIf, so it is emitted for both Rigorous sub-branches.
        ' Unlike the Correlation branch, it has no 1e15 cap.
        result &= "      Keq(iRxn) = Exp(LnKeq(iRxn));" & ControlChars.NewLine + ControlChars.NewLine

        result &= "   EndIf" & ControlChars.NewLine + ControlChars.NewLine
        result &= "END"

        Return result

    End Function

    ''' <summary>
    ''' Emits the &lt;Name&gt;CalcConc model, which wires concentration submodels. It declares one
    ''' DrvForce instance of type &lt;Name&gt;Mf2Conc for each entry of ConcTypeSet. In the Mf2Conc
    ''' text, Rho, z and Mw are hidden rather than external, so these equations are what give each
    ''' instance values.
    ''' </summary>
    Public Function CalcConc(ByVal MyKinModule As KINPROCLib.KinModule) As String

        Dim result As String = ""

        result &= "Model " & MyKinModule.Name & "CalcConc" + ControlChars.NewLine + ControlChars.NewLine
        result &= Banner
        result &= "   IRxnCfg              as external " & MyKinModule.Name & "RxnCfg;" & ControlChars.NewLine
        result &= "   iCfg                 as external integerparameter;" & ControlChars.NewLine
        result &= "   IRxnCfgModel([iCfg]) as external " & MyKinModule.Name & "RxnCfgModel;" & ControlChars.NewLine + ControlChars.NewLine

        result &= "   P                    as external pressure;" & ControlChars.NewLine
        result &= "   z(IRxnCfg.ActivePhase,componentlist)  as external molefraction ;" & ControlChars.NewLine
        result &= "   Mw(IRxnCfg.ActivePhase)  as external molweight ;" & ControlChars.NewLine
        result &= "   Rho(IRxnCfg.ActivePhase) as external dens_mol ;" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   DrvForce(IRxnCfg.ConcTypeSet) as external " & MyKinModule.Name & "Mf2Conc;" + ControlChars.NewLine
        result &= "   For i in IRxnCfg.ConcTypeSet DO" + ControlChars.NewLine
        ' ActiveConcType(i,1) names the phase whose density, mole fractions and molecular weight
        ' feed concentration type i.
        result &= "       DrvForce(i).Rho = Rho(IRxnCfg.ActiveConcType(i,1));" + ControlChars.NewLine
        result &= "       DrvForce(i).z(componentlist) = z(IRxnCfg.ActiveConcType(i,1),componentlist);" + ControlChars.NewLine
        result &= "       DrvForce(i).Mw = Mw(IRxnCfg.ActiveConcType(i,1));" + ControlChars.NewLine
        result &= "   ENDFOR" + ControlChars.NewLine + ControlChars.NewLine

        result &= "END"

        Return result
    End Function

    ''' <summary>
    ''' Emits the &lt;Name&gt;CalcDHRxn model. For every reaction it computes a heat of reaction at
    ''' the reference temperature and pressure from the enthalpies of reactant and product mixtures
    ''' at stoichiometric composition, then splits out a correction against an optional user value.
    ''' </summary>
    Public Function CalcDHRxn(ByVal MyKinModule As KINPROCLib.KinModule) As String

        Dim result As String = ""

        result &= "Model " & MyKinModule.Name & "CalcDHRxn" + ControlChars.NewLine + ControlChars.NewLine
        result &= Banner
        result &= "   IRxnCfg as external " & MyKinModule.Name & "RxnCfg;" & ControlChars.NewLine
        result &= "   //  reaction pointer" + ControlChars.NewLine
        result &= "   iRxn as hidden StringParameter;" + ControlChars.NewLine + ControlChars.NewLine
        result &= "   DHRxnRef(IRxnCfg.RxnSet) as external enth_mol; //Heat of reaction at reference conditions" + ControlChars.NewLine
        result &= "   DHRxnCorr(IRxnCfg.RxnSet) as external enth_mol; //Heat of reaction correction (0 if no heat of reaction specified)" + ControlChars.NewLine
        result &= "   DHRxnCorrPhase(IRxnCfg.ActivePhase, IRxnCfg.RxnSet) as external enth_mol; //Heat of reaction correction in each phase" + ControlChars.NewLine + ControlChars.NewLine
        result &= "   // Local variables" + ControlChars.NewLine
        result &= "   DHProp(IRxnCfg.RxnSet) as hidden enth_mol;" + ControlChars.NewLine
        result &= "   HReac(IRxnCfg.RxnSet)   as hidden enth_mol(Description:""Enthalpy of mixture containing reactants at stoichiometric composition"");" + ControlChars.NewLine
        result &= "   HProd(IRxnCfg.RxnSet)   as hidden enth_mol(Description:""Enthalpy of mixture containing products at stoichiometric composition"");" + ControlChars.NewLine
        result &= "   zreac(IRxnCfg.RxnSet,componentlist)    as hidden molefraction(0.0,Description:""Mole fractions in mixture containing reactants at stoichiometric composition"");" + ControlChars.NewLine
        result &= "   zprod(IRxnCfg.RxnSet,componentlist)    as hidden molefraction(0.0,Description:""Mole fractions in mixture containing products at stoichiometric composition"");" + ControlChars.NewLine
        result &= "   SumReac(IRxnCfg.RxnSet)                as hidden realvariable(Description:""Sum of reactant stoichiometric coefficients"",1.0);" + ControlChars.NewLine
        result &= "   SumProd(IRxnCfg.RxnSet)                as hidden realvariable(Description:""Sum of product stoichiometric coefficients"",1.0);" + ControlChars.NewLine
        result &= "   Inerts(IRxnCfg.RxnSet)                 as stringset(description:""component id of inerts"");" & ControlChars.NewLine
        result &= "//Compute constants required for Heat of Reaction calculation" + ControlChars.NewLine
        result &= "   for iRxn in IRxnCfg.RxnSet do" + ControlChars.NewLine
        ' Inerts are the components in neither set. Reactants, Products minus Reactants, and
        ' Inerts together cover componentlist once, so each zreac(iRxn,c) gets exactly one
        ' equation; zprod gets the same through Products, Reactants minus Products, and Inerts.
        result &= "     Inerts(iRxn): Componentlist - IRxnCfg.RxnParam(iRxn).Products - IRxnCfg.RxnParam(iRxn).Reactants;" & ControlChars.NewLine
        ' Dividing each coefficient by the side's sum gives fractions that total 1. Coefficients 1
        ' and 2 give a sum of 3 and fractions of 1/3 and 2/3. A side whose coefficients sum to
        ' zero leaves the division undefined.
        result &= "     SumReac(iRxn) = Sigma( foreach (c in IRxnCfg.RxnParam(iRxn).Reactants ) IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).Phase,c).coef(IRxn) );" + ControlChars.NewLine
        result &= "     SumProd(iRxn) = Sigma( foreach (c in IRxnCfg.RxnParam(iRxn).Products ) IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).Phase,c).coef(IRxn) );" + ControlChars.NewLine
        result &= "     for c in IRxnCfg.RxnParam(iRxn).Reactants do" + ControlChars.NewLine
        result &= "       zreac(iRxn,c) = IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).Phase,c).coef(IRxn)/SumReac(iRxn);" + ControlChars.NewLine
        result &= "     endfor" + ControlChars.NewLine
        ' A component that is both reactant and product already got zreac from the reactant loop;
        ' subtracting Reactants stops a second equation for it.
        result &= "     for c in IRxnCfg.RxnParam(iRxn).Products - IRxnCfg.RxnParam(iRxn).Reactants do" + ControlChars.NewLine
        result &= "       zreac(iRxn,c) = 0.0;" + ControlChars.NewLine
        result &= "     endfor" + ControlChars.NewLine
        result &= "     for c in IRxnCfg.RxnParam(iRxn).Products do" + ControlChars.NewLine
        result &= "       zprod(iRxn,c) = IRxnCfg.CStoich(IRxnCfg.RxnParam(iRxn).Phase,c).coef(IRxn)/SumProd(iRxn);" + ControlChars.NewLine
        result &= "     endfor" + ControlChars.NewLine
        result &= "     for c in IRxnCfg.RxnParam(iRxn).Reactants - IRxnCfg.RxnParam(iRxn).Products do" + ControlChars.NewLine
        result &= "       zprod(iRxn,c) = 0.0;" + ControlChars.NewLine
        result &= "     endfor" + ControlChars.NewLine
        result &= "     for c in Inerts(iRxn) do" + ControlChars.NewLine
        result &= "       zreac(iRxn,c) = 0.0;" + ControlChars.NewLine
        result &= "       zprod(iRxn,c) = 0.0;" + ControlChars.NewLine
        result &= "     endfor" + ControlChars.NewLine
        result &= "   endfor" + ControlChars.NewLine
        result &= "   for iRxn in IRxnCfg.RxnSet do" + ControlChars.NewLine
        ' Only the exact string Vapor selects the vapor enthalpy procedure; any other Phase_dH
        ' value uses the liquid one. Both are evaluated at Tref_dH and Pref_dH.
        result &= "    if (IRxnCfg.RxnParam(iRxn).Phase_dH ==""Vapor"") then" + ControlChars.NewLine
        result &= "      call (HReac(iRxn)) = penth_mol_vap(IRxnCfg.RxnParam(iRxn).Tref_dH, IRxnCfg.RxnParam(iRxn).Pref_dH,zreac(iRxn,componentlist));" + ControlChars.NewLine
        result &= "      call (HProd(iRxn)) = penth_mol_vap(IRxnCfg.RxnParam(iRxn).Tref_dH, IRxnCfg.RxnParam(iRxn).Pref_dH,zprod(iRxn,componentlist));" + ControlChars.NewLine
        result &= "    Else" + ControlChars.NewLine
        result &= "      call (HReac(iRxn)) = penth_mol_liq(IRxnCfg.RxnParam(iRxn).Tref_dH, IRxnCfg.RxnParam(iRxn).Pref_dH,zreac(iRxn,componentlist));" + ControlChars.NewLine
        result &= "      call (HProd(iRxn)) = penth_mol_liq(IRxnCfg.RxnParam(iRxn).Tref_dH, IRxnCfg.RxnParam(iRxn).Pref_dH,zprod(iRxn,componentlist));" + ControlChars.NewLine
        result &= "    EndIf" + ControlChars.NewLine
        ' Each mixture's molar enthalpy is multiplied by its side's coefficient sum, turning it
        ' into the enthalpy of that many moles. Any sign carried by the coefficients carries into
        ' DHProp.
        result &= "    DHProp(iRxn) = HReac(iRxn)*SumReac(iRxn) +" + ControlChars.NewLine
        result &= "                   HProd(iRxn)*SumProd(iRxn);" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   //Heat of reaction correction" + ControlChars.NewLine
        ' With User-Specified, the correction is DHProp minus the user value; DHProp of -100 and a
        ' user value of -90 give -10. Otherwise the property value becomes the reference and the
        ' correction is 0.
        result &= "    if (IRxnCfg.RxnParam(iRxn).dHOpt ==""User-Specified"") then" + ControlChars.NewLine
        result &= "      DHRxnRef(iRxn) = IRxnCfg.RxnParam(iRxn).DHRxnRef;" + ControlChars.NewLine
        result &= "      DHRxnCorr(iRxn) =  DHProp(iRxn)-DHRxnRef(iRxn)  ;" + ControlChars.NewLine

        result &= "    Else" + ControlChars.NewLine
        result &= "      DHRxnRef(iRxn) = DHProp(iRxn);" + ControlChars.NewLine
        result &= "      DHRxnCorr(iRxn) = 0.0;" + ControlChars.NewLine
        result &= "    EndIf" + ControlChars.NewLine + ControlChars.NewLine
        ' Only the reaction's own phase receives the correction, and every other active phase gets
        ' 0, so each (phase, iRxn) pair gets exactly one equation.
        result &= "    for phase in IRxnCfg.ActivePhase do" + ControlChars.NewLine
        result &= "      if (phase == IRxnCfg.RxnParam(iRxn).Phase) then" + ControlChars.NewLine
        result &= "        DHRxnCorrPhase(IRxnCfg.RxnParam(iRxn).Phase,iRxn) = DHRxnCorr(iRxn);" + ControlChars.NewLine
        result &= "      Else" + ControlChars.NewLine
        result &= "        DHRxnCorrPhase(phase,iRxn) = 0.0;" + ControlChars.NewLine
        result &= "      EndIf" + ControlChars.NewLine
        result &= "    endfor" + ControlChars.NewLine + ControlChars.NewLine
        result &= "   endfor" + ControlChars.NewLine + ControlChars.NewLine
        result &= "END" & ControlChars.NewLine
        Return result
    End Function

    ''' <summary>
    ''' Emits the &lt;Name&gt;Mf2Conc model, which turns one phase's mole fractions into the
    ''' concentration basis named by CBasis. Phase and CBasis are string parameters given no value
    ''' in this text. Per-component molecular weights come from IRxnCfgModel(iCfg).Mws.
    ''' </summary>
    Public Function Mf2Conc(ByVal MyKinModule As KINPROCLib.KinModule) As String


        Dim result As String = ""

        result &= "Model " & MyKinModule.Name & "Mf2Conc" + ControlChars.NewLine
        result &= Banner
        result &= "   iCfg                   as external integerparameter;" & ControlChars.NewLine
        result &= "   IRxnCfgModel([iCfg])   as external " & MyKinModule.Name & "RxnCfgModel;" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   WaterID                as global stringparameter; // Water component index" & ControlChars.NewLine
        result &= "   kmole_TO_mole          as global realparameter;   //Convert kmole -> mole" + ControlChars.NewLine
        result &= "   bar_TO_N_m2            as global realparameter;   //Convert bar -> N/m2" & ControlChars.NewLine
        result &= "   P_ref                  as realparameter(1.01325); //Reference pressure for equilibrium constant calculation" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   Phase                  as stringparameter(description: ""Phase of Conc"");" + ControlChars.NewLine
        result &= "   CBasis                 as stringparameter(description: ""Concentration basis used in Conc"");" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   P                      as external pressure;      // Pressure" & ControlChars.NewLine
        result &= "   T                      as external temperature;   // Temperature" + ControlChars.NewLine
        result &= "   z(componentlist)       as hidden molefraction;    // mole fraction" & ControlChars.NewLine
        result &= "   Conc(componentlist)    as pos_large;              // concentration used in rate expression" & ControlChars.NewLine
        result &= "   Rho                    as hidden dens_mol;        // Density" + ControlChars.NewLine
        result &= "   Mw                     as hidden molweight;       // Total molweight" + ControlChars.NewLine + ControlChars.NewLine

        result &= "   fuga_coeff_vap(componentlist) as fuga_vap;  // Vapor phase fugacity coefficient" & ControlChars.NewLine
        result &= "   fuga_coeff_liq(componentlist) as fuga_liq;  // Liquid phase fugacity coefficient" & ControlChars.NewLine
        result &= "   Gamma(componentlist) as Act_coeff_liq;      // Activity coefficient" & ControlChars.NewLine

        result &= "   IF (CBasis == ""Mole fraction"") THEN" & ControlChars.NewLine
        result &= "      conc(componentlist) = z(componentlist);" & ControlChars.NewLine
        result &= "   ELSEIF (CBasis == ""Mass fraction"") THEN" & ControlChars.NewLine
        result &= "      FOR comp in componentlist DO" & ControlChars.NewLine
        ' Mass fraction is the component's mass share of the mixture; z of 0.5 with Mws of 18 and
        ' Mw of 36 gives 0.25.
        result &= "         conc(comp) = z(comp)*IRxnCfgModel(iCfg).Mws(comp)/Mw;" & ControlChars.NewLine
        result &= "      ENDFOR" & ControlChars.NewLine
        result &= "   ELSEIF (CBasis == ""Molarity"") THEN" & ControlChars.NewLine
        result &= "      FOR comp in componentlist DO" & ControlChars.NewLine
        ' Molarity is the mole fraction times the molar density Rho.
        result &= "         conc(comp) = z(comp)*Rho;" & ControlChars.NewLine
        result &= "      ENDFOR" & ControlChars.NewLine
        ' This branch is taken only when WaterID is in componentlist, because the expression
        ' divides by water's fraction and molecular weight. Example: z of 0.01, water z of 0.9,
        ' water Mws of 18 and kmole_TO_mole of 1000 give 10/16.2, about 0.617.
        result &= "   ELSEIF (CBasis == ""Molality"")AND (WaterID in componentlist) THEN" & ControlChars.NewLine
        result &= "      FOR comp in componentlist DO" & ControlChars.NewLine
        result &= "         conc(comp) = (z(comp)*kmole_TO_mole)/(z(WATERID)*IRxnCfgModel(iCfg).Mws(WATERID));" & ControlChars.NewLine
        result &= "      ENDFOR" & ControlChars.NewLine
        result &= "   ELSEIF (CBasis == ""Partial pressure"") THEN" & ControlChars.NewLine
        result &= "      FOR comp in componentlist DO" & ControlChars.NewLine
        ' Partial pressure is z times P, scaled by bar_TO_N_m2; this is the factor that DrvScale
        ' in the rate fragment divides back out.
        result &= "         conc(comp) = z(comp)*P*bar_TO_N_m2;" & ControlChars.NewLine
        result &= "      ENDFOR" & ControlChars.NewLine

        result &= "   ELSEIF (CBasis == ""Mass concentration"") THEN" + ControlChars.NewLine
        result &= "   FOR comp in componentlist DO" + ControlChars.NewLine
        ' Mass concentration is the molarity times the component's molecular weight.
        result &= "      conc(comp) = z(comp)*Rho*IRxnCfgModel(iCfg).Mws(comp);" + ControlChars.NewLine
        result &= "      ENDFOR" + ControlChars.NewLine


        result &= "   ELSEIF (CBasis ==""Mole gamma"") THEN" + ControlChars.NewLine
        ' Activity coefficients are evaluated at T, P and z, and the concentration is their
        ' element-wise product with z.
        result &= "      call (Gamma) = pAct_Coeff_Liq (T, P, z);" + ControlChars.NewLine
        result &= "      conc = z*gamma;" + ControlChars.NewLine

        result &= "   ELSEIF (CBasis ==""Molal gamma"")AND (WaterID in componentlist) THEN" + ControlChars.NewLine
        result &= "      call (Gamma) = pAct_Coeff_Liq (T, P, z);" + ControlChars.NewLine
        result &= "      FOR comp in componentlist DO" + ControlChars.NewLine
        ' The same molality expression as above, multiplied by each component's activity
        ' coefficient, and again taken only when WaterID is in componentlist.
        result &= "         conc(comp) = gamma(comp)*(z(comp)*kmole_TO_mole)/(z(WATERID)*IRxnCfgModel(iCfg).Mws(WATERID));" + ControlChars.NewLine
        result &= "      ENDFOR" + ControlChars.NewLine
        result &= "   ELSEIF (CBasis ==""Fugacity"") THEN" + ControlChars.NewLine
        ' Fugacity is phi*z*P/P_ref; phi of 1, P of 2.0265 and z of 0.5 give 1.0. A Phase other
        ' than Vapor or Liquid, or a CBasis matching no branch, leaves Conc without an equation.
        result &= "      IF (Phase ==""Vapor"") THEN" + ControlChars.NewLine
        result &= "         call (fuga_coeff_vap) = pFuga_Vap (T, P, z);" + ControlChars.NewLine
        result &= "         conc = fuga_coeff_vap*P*z/P_ref;" + ControlChars.NewLine
        result &= "      ELSEIF (Phase ==""Liquid"") THEN" + ControlChars.NewLine
        result &= "         call (fuga_coeff_liq)   = pFuga_liq (T, P, z);" + ControlChars.NewLine
        result &= "         conc = fuga_coeff_liq*z*P/P_ref;" + ControlChars.NewLine
        result &= "      ENDIF" + ControlChars.NewLine
        result &= "   ENDIF" & ControlChars.NewLine
        result &= "END"

        Return result

    End Function
End Module
