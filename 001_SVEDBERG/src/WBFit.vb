''' <summary>
''' Fits sedimentation boundary scans by nonlinear least squares to a sum of up to six species, each
''' with a log amplitude, a sedimentation coefficient and a third transport parameter, plus
''' meniscus, cell base, offset and slope-correction parameters. fcn builds the model value for one
''' point of one set. Along the way it caches per-set derived values in CurrentVal and ReferenceVal,
''' and per-point profiles in Species and ReferenceSpecies. Deriv reads those caches to build the
''' derivative row by finite differences, so it has to run after fcn for the same point. Many
''' methods work on Whole_boundary.gfitCurrentFit and Whole_boundary.gscnCurrentScans rather than
''' Me, so the fit being computed must be installed there first. Zero correction, DeltaC reference
''' subtraction, constraints, fraction fitting, TIN and RIN each add terms to both fcn and Deriv.
''' </summary>
Public Class WBFit
    Inherits NLLSQClass
    Public Data As New WB_Data_class
    Public DoMW As Boolean
    Public DoTIN As Boolean
    Public DoRIN As Boolean
    Public CorrectZero As Boolean
    ''' <summary>
    ''' Resized and filled in Deriv at point 0. It marks the s or third-parameter slots of species
    ''' that a constraint links, and for a negative M constraint also the s slot of the species it
    ''' links to.
    ''' </summary>
    Public NeedDerFlag() As Boolean
    Public ExtendedTINExists As Boolean
    Public FitFractions As Boolean
    Public UseAltFStat As Boolean
    Public Enum MWUnitsEnum
        SoverD
        Buoyant
        TrueM
    End Enum
    Public Species1Negative As Boolean
    Public AlternateTINRIN As Boolean
    Public IsRMSArrayData As Boolean = False

    ''' <summary>
    ''' Counts of valid entries in SConstraints and MConstraints; DoConstraint only walks these
    ''' counts, not the array lengths.
    ''' </summary>
    Public NumSConstraints, NumMConstraints As Short
    Public MaxSpecies As Short
    Public NumSpecies As Short
    Public FitPoints() As Short
    Public OldSpecies, OldModel As Short
    ''' <summary>
    ''' Selects the profile formula in CalcSpecies; the default 4 is CalcSpeciesBehlkeBase, the only
    ''' branch that uses the cell base parameter.
    ''' </summary>
    Public FuncType As Short = 4
    Public NumOutliers As Short
    Public IsOutlier() As Short
    Public TINIndex(,) As Integer
    Public TinPts As Integer
    Public kDaUnits As MWUnitsEnum
    ''' <summary>
    ''' Links are 1-based species numbers, so species k's s sits at Parms(3*(k-1)+1) and its third
    ''' parameter at Parms(3*(k-1)+2).
    ''' </summary>
    Public Structure SConstraint
        Public Linked As Short
        Public LinkedTo As Short
        Public Ratio As Single
    End Structure
    Public SConstraints() As SConstraint
    Public MConstraints() As SConstraint
    Public FitRMin, FitRMax As Single
    ''' <summary>
    ''' Column 0 holds radii on an even grid (CalcExtendedTIN takes the spacing from the first and
    ''' last rows) and column 1 the matching values.
    ''' </summary>
    Public TIN(,) As Single
    ''' <summary>
    ''' One value per set; fcn adds RIN(iset) to every point of that set in place of the offset
    ''' parameter.
    ''' </summary>
    Public RIN() As Single
    Friend TINSave(,) As Single ' temporary storage during simulation
    Public ExtendedTIN(,) As Single
    Public RMSArray() As Single
    ''' <summary>
    ''' Indexed (point, set, species): unit-amplitude profile of each species after any zero
    ''' correction, before the amplitude and slope factors; Deriv reuses it as the unperturbed
    ''' baseline.
    ''' </summary>
    Friend Species(,,) As Double
    Friend SaveY() As Double
    Friend SaveExp() As Double
    Friend SaveZ() As Double
    ''' <summary>
    ''' Sum of the species terms at the last point fcn computed, taken before the slope factor, so
    ''' Deriv can form the slope derivative from it.
    ''' </summary>
    Friend SaveZSum As Double
    ''' <summary>
    ''' Per species, the profile value at the first despiked radius of the current set, subtracted
    ''' by fcn so each species starts at zero there.
    ''' </summary>
    Friend ZeroCorrect() As Double
    ''' <summary>
    ''' Column 0 holds the zero-correction change for the s parameter and column 1 the change for
    ''' the third parameter; Deriv subtracts them from those derivatives.
    ''' </summary>
    Friend DerivCorrect(,) As Double
    Friend ReferenceSets(,) As ValuSet
    Friend ReferenceY() As Double
    ''' <summary>
    ''' Same layout as Species but computed for the reference sets, found at set index iset + NSets
    ''' in the scan maps; used only when Data.DeltaC is set.
    ''' </summary>
    Friend ReferenceSpecies(,,) As Double
    ''' <summary>
    ''' Derived values per species for the current set; fcn resizes it to NumSpecies and refills it
    ''' whenever the set changes, and CalcSignal overwrites it.
    ''' </summary>
    Friend CurrentVal(6) As ValuSet
    Friend ReferenceVal(6) As ValuSet
    Friend TINSum() As Double
    Friend ZSave(,) As Double
    Const Pi As Double = 3.14159265358979
    Const TwoOverSqrPi As Double = 1.12837916709551
    Const None As String = "(none)"
    Const SqrTwoOverPi As Double = 0.797884560802866
    ''' <summary>
    ''' Copies fit state into nfit field by field; the arrays go through ArrayClone, while
    ''' NeedDerFlag is assigned directly, so both objects refer to the same Boolean array
    ''' afterwards.
    ''' </summary>
    Public Sub Copy(ByRef nfit As WBFit)
        MyBase.Copy(nfit)
        Data.Copy(nfit.Data)
        nfit.DoMW = DoMW
        nfit.DoTIN = DoTIN
        nfit.DoRIN = DoRIN
        nfit.CorrectZero = CorrectZero
        nfit.NeedDerFlag = NeedDerFlag
        nfit.ExtendedTINExists = ExtendedTINExists
        nfit.FitFractions = FitFractions
        nfit.UseAltFStat = UseAltFStat
        nfit.Species1Negative = Species1Negative
        nfit.AlternateTINRIN = AlternateTINRIN
        nfit.NumSConstraints = NumSConstraints
        nfit.NumMConstraints = NumMConstraints
        nfit.MaxSpecies = MaxSpecies
        nfit.NumSpecies = NumSpecies
        ArrayClone(FitPoints, nfit.FitPoints) : nfit.OldSpecies = OldSpecies
        nfit.OldModel = OldModel
        ArrayClone(TINIndex, nfit.TINIndex) : nfit.TinPts = TinPts
        nfit.FuncType = FuncType
        nfit.kDaUnits = kDaUnits
        ArrayClone(MConstraints, nfit.MConstraints)
        ArrayClone(SConstraints, nfit.SConstraints)
        nfit.FitRMin = FitRMin : nfit.FitRMax = FitRMax
        ArrayClone(TIN, nfit.TIN)
        ArrayClone(RIN, nfit.RIN)
        ArrayClone(Species, nfit.Species)
        ArrayClone(TINSave, nfit.TINSave)
        ArrayClone(ExtendedTIN, nfit.ExtendedTIN)
        ArrayClone(SaveY, nfit.SaveY)
        ArrayClone(SaveExp, nfit.SaveExp)
        ArrayClone(SaveZ, nfit.SaveZ)
        nfit.SaveZSum = SaveZSum
        ArrayClone(ZeroCorrect, nfit.ZeroCorrect)
        ArrayClone(DerivCorrect, nfit.DerivCorrect)
        ArrayClone(ReferenceSets, nfit.ReferenceSets)
        ArrayClone(ReferenceY, nfit.ReferenceY)
        ArrayClone(ReferenceSpecies, nfit.ReferenceSpecies)
        ArrayClone(CurrentVal, nfit.CurrentVal)
        ArrayClone(ReferenceVal, nfit.ReferenceVal)
        ArrayClone(TINSum, nfit.TINSum)
        ArrayClone(ZSave, nfit.ZSave)
    End Sub
    ''' <summary>
    ''' Derived per-species values for one set: StoreVars fills S, D, omegasqr, Tau, Epsilon, RStar
    ''' and ratio, and CalcSpecies writes z, y and Exp as a side product of evaluating a profile.
    ''' </summary>
    Public Structure ValuSet
        Public RStar As Double
        Public ratio As Double
        Public S As Double
        Public D As Double
        Public Tau As Double
        Public Epsilon As Double
        Public omegasqr As Double
        Public y As Double
        Public z As Double
        Public Exp As Double
    End Structure
    ''' <summary>
    ''' Labels follow the three-per-species layout, then the meniscus and the next three. They are
    ''' written to Whole_boundary.gfitCurrentFit, not necessarily to this instance.
    ''' </summary>
    Sub EstablishLabels()

        With Whole_boundary.gfitCurrentFit
            ' Labels and units are indexed exactly like Parms: 3 slots per species, then four
            ' shared slots. With MaxSpecies 6 that gives species slots 0–17, and 18–21 for
            ' meniscus, cell base, offset and slope correction, the fixed indices that Deriv and
            ' fcn use.
            ReDim .ParmLabels(gnllsq_pre_post.TrueMaxParms - 1)
            Dim n As Short
            For n = 0 To Whole_boundary.gfitCurrentFit.MaxSpecies - 1
                .ParmLabels((3 * n)) = "Co(" & Format(n + 1, "0") & ")"
                If Whole_boundary.gfitCurrentFit.Data.IsS20w Then
                    .ParmLabels((3 * n) + 1) = "s20,w(" & Format(n + 1, "0") & ")"
                Else
                    .ParmLabels((3 * n) + 1) = "s(" & Format(n + 1, "0") & ")"
                End If
                ' The third slot is a molecular-weight term only when DoMW is set; which label it
                ' gets then follows kDaUnits, otherwise it is a diffusion coefficient.
                If Whole_boundary.gfitCurrentFit.DoMW Then
                    If .kDaUnits = MWUnitsEnum.TrueM Then
                        .ParmLabels(3 * n + 2) = "M("
                    ElseIf .kDaUnits = MWUnitsEnum.Buoyant Then
                        .ParmLabels(3 * n + 2) = "Mb("
                    Else
                        .ParmLabels(3 * n + 2) = "s/D("
                    End If
                Else
                    If Whole_boundary.gfitCurrentFit.Data.IsS20w Then
                        .ParmLabels(3 * n + 2) = "D20,w("
                    Else
                        .ParmLabels(3 * n + 2) = "D("
                    End If
                End If
                ' The species number is appended after the branch, so every variant ends like
                ' "M(2)" or "D(2)".
                .ParmLabels(3 * n + 2) = .ParmLabels(3 * n + 2) & Format(n + 1, "0") & ")"
            Next
            .ParmLabels(3 * Whole_boundary.gfitCurrentFit.MaxSpecies) = "meniscus"
            .ParmLabels(3 * Whole_boundary.gfitCurrentFit.MaxSpecies + 1) = "cell base"
            .ParmLabels(3 * Whole_boundary.gfitCurrentFit.MaxSpecies + 2) = "offset"
            .ParmLabels(3 * Whole_boundary.gfitCurrentFit.MaxSpecies + 3) = "slope correction"
            ReDim .ParmUnits(gnllsq_pre_post.TrueMaxParms - 1)
            For n = 0 To Whole_boundary.gfitCurrentFit.MaxSpecies - 1
                If Whole_boundary.gscnCurrentScans.Interference Then
                    .ParmUnits(3 * n) = "fringes"
                ElseIf Whole_boundary.gscnCurrentScans.Fluorescence Then
                    .ParmUnits(3 * n) = "FI"
                Else
                    .ParmUnits(3 * n) = "OD"
                End If
                .ParmUnits(3 * n + 1) = "S"
                If Whole_boundary.gfitCurrentFit.DoMW Then
                    Select Case .kDaUnits
                        Case MWUnitsEnum.SoverD
                            .ParmUnits(3 * n + 2) = "S per F"
                        Case Else
                            .ParmUnits(3 * n + 2) = "kDa"
                    End Select
                Else
                    .ParmUnits(3 * n + 2) = "F"
                End If
            Next
            .ParmUnits(3 * Whole_boundary.gfitCurrentFit.MaxSpecies) = "cm"
            .ParmUnits(3 * Whole_boundary.gfitCurrentFit.MaxSpecies + 1) = "cm"
            ' The offset is added straight onto the signal, so it shares the concentration units
            ' of species 1.
            .ParmUnits(3 * Whole_boundary.gfitCurrentFit.MaxSpecies + 2) = .ParmUnits(0)
            .ParmUnits(3 * Whole_boundary.gfitCurrentFit.MaxSpecies + 3) = "%/cm"
        End With
    End Sub

    ''' <summary>
    ''' Fills row (pt, iset) of DER with the derivative of fcn with respect to each fitted
    ''' parameter. Amplitudes are done analytically; s, the third parameter, meniscus and cell base
    ''' use forward differences. It relies on fcn having already filled Species, ReferenceSpecies,
    ''' CurrentVal and ReferenceVal for this point and set. On error it flags WasAborted.
    ''' </summary>
    Public Sub Deriv(ByVal pt As Integer, ByVal iset As Integer, ByVal u As Double)
        ' Statics survive between calls. SaveSets holds perturbed ValuSets indexed by parameter
        ' number for s and the third parameter, by 18+n for the meniscus and by 24+n for the cell
        ' base, with SaveRefSet doing the same for the reference sets.
        Static SaveSets(MaxSpecies * 5 - 1) As ValuSet, SaveRefSet(29) As ValuSet
        Static SaveOmega As Int32
        Static Omegasqr As Single
        Static Valu0() As Single
        Static ValuP(5) As Double
        Dim mParmC, mParmS, mParmM As Integer, ValuC As Double, ValuE, FractionDeriv As Double
        Dim n, SpeciesLoop As Integer, Deriv0 As Double, TempRefSet As ValuSet
        With Whole_boundary.gfitCurrentFit
            On Error GoTo DerivError
            ' Per-set work runs only on the first point or when the set index changes, so sets are
            ' expected to be walked point by point.
            If pt = 0 Or iset <> SaveOmega Then  ' calculate saved derived variables
                SaveOmega = iset
                Omegasqr = (Pi * Whole_boundary.gscnCurrentScans.RPM(Whole_boundary.gscnCurrentScans.SetMap(SaveOmega)) / 30) ^ 2
                If pt = 0 Then
                    ' NeedDerFlag and Valu0 are rebuilt only on the first point of a pass, once
                    ' the parameter count is known.
                    ReDim NeedDerFlag(.MaxParms - 1), Valu0(.MaxParms - 1)
                    If .DoConstraints Then
                        For n = 0 To .NumSConstraints - 1
                            NeedDerFlag(3 * (.SConstraints(n).Linked - 1) + 1) = True
                        Next
                        For n = 0 To .NumMConstraints - 1
                            NeedDerFlag(3 * (.MConstraints(n).Linked - 1) + 2) = True
                            If .MConstraints(n).Ratio < 0 Then NeedDerFlag(3 * (.MConstraints(n).LinkedTo - 1) + 1) = True
                        Next
                    End If
                    ' Same amplitudes as fcn builds. With fractions, Parms(0) is the log of the
                    ' total and Parms(3n) is the log fraction of species n, so species 0 gets the
                    ' remainder. For example, a total of 2 with species 1 at 25% gives ValuP(1) =
                    ' 0.5 and ValuP(0) = 1.5.
                    If .FitFractions Then
                        ValuP(0) = Math.Exp(.Parms(0))
                        For n = 1 To .NumSpecies - 1
                            ValuP(n) = Math.Exp(.Parms(3 * n) + .Parms(0))
                            ValuP(0) -= ValuP(n)
                        Next
                    Else
                        For n = 0 To .NumSpecies - 1
                            ValuP(n) = Math.Exp(.Parms(3 * n))
                        Next
                        If .Species1Negative Then ValuP(0) = -ValuP(0)
                    End If
                End If
                ' Zero correction subtracts each profile's value at the set's first radius, so its
                ' derivative needs the same finite difference evaluated at that radius, stored per
                ' species in DerivCorrect.
                If .CorrectZero Then  ' Calculate zero correction (ie. deriv. wrt. base)
                    For n = 0 To .NumSpecies - 1
                        mParmS = 3 * n + 1
                        ' Amplitude times the slope factor 1 + Parms(21)*(X - 6.5); the factor is
                        ' exactly 1 at X = 6.5.
                        ValuC = ValuP(n) * (1 + .Parms(21) * (.X(pt, iset) - 6.5))
                        ValuE = .Parms(mParmS)
                        ' s is raised by 1%, so the step is 0.01*p and dividing by p and
                        ' multiplying by 100 gives the slope. For example, p = 5 gives a step of
                        ' 0.05 and a factor of 100/5 = 20 = 1/0.05.
                        .Parms(mParmS) = 1.01 * .Parms(mParmS)
                        StoreVars(SaveSets(mParmS), n, SaveOmega)
                        .DerivCorrect(n, 0) = ValuC * 100 * (CalcSpecies(SaveSets(mParmS), Whole_boundary.gscnCurrentScans.DespikedX(0, Whole_boundary.gscnCurrentScans.SetMap(SaveOmega)), .Parms(18), .Parms(19), .FuncType) _
                            - CalcSpecies(.CurrentVal(n), Whole_boundary.gscnCurrentScans.DespikedX(0, Whole_boundary.gscnCurrentScans.SetMap(SaveOmega)), .Parms(18), .Parms(19), .FuncType)) / .Parms(mParmS)
                        If .Data.DeltaC Then
                            StoreVars(TempRefSet, n, SaveOmega + .NSets)
                            .DerivCorrect(n, 0) -= ValuC * 100 * (CalcSpecies(TempRefSet, Whole_boundary.gscnCurrentScans.DespikedX(0, .Data.ReferenceMap(SaveOmega)), .Parms(18), .Parms(19), .FuncType) _
                                - CalcSpecies(.ReferenceVal(n), Whole_boundary.gscnCurrentScans.DespikedX(0, .Data.ReferenceMap(SaveOmega)), .Parms(18), .Parms(19), .FuncType)) / .Parms(mParmS)
                        End If
                        ' The parameter is put back before the next one is perturbed, so only one
                        ' parameter is ever off its value at a time.
                        .Parms(mParmS) = ValuE
                        mParmS += 1
                        ValuE = .Parms(mParmS)
                        ' The third parameter uses a 2% step, hence the factor 50 in place of 100.
                        .Parms(mParmS) = 1.02 * .Parms(mParmS)
                        StoreVars(SaveSets(mParmS), n, SaveOmega)
                        .DerivCorrect(n, 1) = ValuC * 50 * (CalcSpecies(SaveSets(mParmS), Whole_boundary.gscnCurrentScans.DespikedX(0, Whole_boundary.gscnCurrentScans.SetMap(SaveOmega)), .Parms(18), .Parms(19), .FuncType) _
                            - CalcSpecies(.CurrentVal(n), Whole_boundary.gscnCurrentScans.DespikedX(0, Whole_boundary.gscnCurrentScans.SetMap(SaveOmega)), .Parms(18), .Parms(19), .FuncType)) / .Parms(mParmS)
                        If .Data.DeltaC Then
                            StoreVars(TempRefSet, n, SaveOmega + .NSets)
                            .DerivCorrect(n, 1) -= ValuC * 50 * (CalcSpecies(TempRefSet, Whole_boundary.gscnCurrentScans.DespikedX(0, .Data.ReferenceMap(SaveOmega)), .Parms(18), .Parms(19), .FuncType) _
                                - CalcSpecies(.ReferenceVal(n), Whole_boundary.gscnCurrentScans.DespikedX(0, .Data.ReferenceMap(SaveOmega)), .Parms(18), .Parms(19), .FuncType)) / .Parms(mParmS)
                        End If
                        .Parms(mParmS) = ValuE
                    Next
                End If
            End If
            For n = 0 To .NumSpecies - 1
                mParmC = 3 * n
                mParmS = mParmC + 1
                mParmM = mParmC + 2
                ' Example: ValuP(n) = 2, Parms(21) = 0.01, X = 7.0 gives 2 * (1 + 0.01*0.5) =
                ' 2.01.
                ValuC = ValuP(n) * (1 + .Parms(21) * (.X(pt, iset) - 6.5))
                ' ParmsFitted maps a parameter index to its DER column; -1 means the parameter is
                ' held and gets no column.
                If .ParmsFitted(mParmC) > -1 Then
                    ' The amplitude parameter is a log, so the derivative of exp(p)*profile with
                    ' respect to p is the term itself.
                    .DER(pt, iset, .ParmsFitted(mParmC)) = .Species(pt, iset, n) * ValuC
                    If .Data.DeltaC Then
                        .DER(pt, iset, .ParmsFitted(mParmC)) -= .ReferenceSpecies(pt, iset, n) * ValuC
                    End If
                    ' With fractions, Parms(0) scales every species, so its derivative sums all
                    ' terms. Raising the log fraction of species n moves amount from species 0 to
                    ' species n, so its derivative is ValuP(n) times (profile n minus profile 0).
                    If .FitFractions Then
                        FractionDeriv = (1 + .Parms(21) * (.X(pt, iset) - 6.5))
                        If mParmC = 0 Then
                            For SpeciesLoop = 1 To .NumSpecies - 1
                                .DER(pt, iset, .ParmsFitted(mParmC)) += .Species(pt, iset, SpeciesLoop) * ValuP(SpeciesLoop) * FractionDeriv
                                If .Data.DeltaC Then .DER(pt, iset, .ParmsFitted(mParmC)) -= .ReferenceSpecies(pt, iset, SpeciesLoop) * ValuP(SpeciesLoop) * FractionDeriv
                            Next
                        Else
                            .DER(pt, iset, .ParmsFitted(mParmC)) -= .Species(pt, iset, 0) * ValuP(n) * FractionDeriv
                            If .Data.DeltaC Then .DER(pt, iset, .ParmsFitted(mParmC)) += .ReferenceSpecies(pt, iset, 0) * ValuP(n) * FractionDeriv
                        End If
                    End If
                End If
                If .ParmsFitted(mParmS) > -1 Then
                    ' The perturbed s set is built once at point 0 and then reused for every
                    ' point, because StoreVars depends on the parameters and set, not on the
                    ' radius.
                    If pt = 0 Then
                        ValuE = .Parms(mParmS)
                        .Parms(mParmS) = 1.01 * .Parms(mParmS)
                        ' Constraints are re-imposed so linked s or M values follow the
                        ' perturbation, then imposed again after restoring so the fit continues
                        ' from the unperturbed linked values.
                        If DoConstraints Then DoConstraint()
                        StoreVars(SaveSets(mParmS), n, SaveOmega)
                        If .Data.DeltaC Then StoreVars(SaveRefSet(mParmS), n, SaveOmega + .NSets)
                        .Parms(mParmS) = ValuE
                        If DoConstraints Then DoConstraint()
                    End If
                    ' Forward difference against the cached Species value, which already holds any
                    ' zero correction. DerivCorrect(n, 0) then removes the matching shift of the
                    ' value at the first radius.
                    .DER(pt, iset, .ParmsFitted(mParmS)) = ValuC * 100 * (CalcSpecies(SaveSets(mParmS), .X(pt, iset), .Parms(18), .Parms(19), .FuncType) - .Species(pt, iset, n)) / .Parms(mParmS)
                    If .Data.DeltaC Then .DER(pt, iset, .ParmsFitted(mParmS)) -= ValuC * 100 * (CalcSpecies(SaveRefSet(mParmS), .X(pt, iset), .Parms(18), .Parms(19), .FuncType) - .ReferenceSpecies(pt, iset, n)) / .Parms(mParmS)
                    If .CorrectZero Then .DER(pt, iset, .ParmsFitted(mParmS)) -= .DerivCorrect(n, 0)
                End If
                If .ParmsFitted(mParmM) > -1 Then
                    If pt = 0 Or iset <> SaveOmega Then
                        FractionDeriv = .Parms(mParmM)
                        .Parms(mParmM) = 1.02 * .Parms(mParmM)
                        If DoConstraints Then DoConstraint()
                        StoreVars(SaveSets(mParmM), n, SaveOmega)
                        If .Data.DeltaC Then StoreVars(SaveRefSet(mParmM), n, SaveOmega + .NSets)
                        .Parms(mParmM) = FractionDeriv
                        If DoConstraints Then DoConstraint()
                    End If
                    .DER(pt, iset, .ParmsFitted(mParmM)) = ValuC * 50 * (CalcSpecies(SaveSets(mParmM), .X(pt, iset), .Parms(18), .Parms(19), .FuncType) - .Species(pt, iset, n)) / .Parms(mParmM)
                    If .Data.DeltaC Then .DER(pt, iset, .ParmsFitted(mParmM)) -= ValuC * 50 * (CalcSpecies(SaveRefSet(mParmM), .X(pt, iset), .Parms(18), .Parms(19), .FuncType) - .ReferenceSpecies(pt, iset, n)) / .Parms(mParmM)
                    If .CorrectZero Then .DER(pt, iset, .ParmsFitted(mParmM)) -= .DerivCorrect(n, 1)
                End If
            Next
            ' The meniscus derivative is summed over all species into one column. The step is
            ' 0.002, so the factor 500 is 1/0.002, and the perturbed meniscus is passed to
            ' CalcSpecies as well as being used in the cached ValuSets.
            If .ParmsFitted(18) > -1 Then  ' Calculate meniscus deriv.
                If pt = 0 Or iset <> SaveOmega Then
                    ValuE = .Parms(18)
                    .Parms(18) = .Parms(18) + 0.002
                    For n = 0 To .NumSpecies - 1
                        StoreVars(SaveSets(18 + n), n, SaveOmega)
                        If .Data.DeltaC Then StoreVars(SaveRefSet(18 + n), n, SaveOmega + .NSets)
                    Next
                    .Parms(18) = ValuE
                End If
                For n = 0 To .NumSpecies - 1
                    ValuC = ValuP(n) * (1 + .Parms(21) * (.X(pt, iset) - 6.5))
                    Deriv0 += 500 * ValuC * (CalcSpecies(SaveSets(18 + n), .X(pt, iset), .Parms(18) + 0.002, .Parms(19), .FuncType) - .Species(pt, iset, n))
                    If .Data.DeltaC Then Deriv0 -= 500 * ValuC * (CalcSpecies(SaveRefSet(18 + n), .X(pt, iset), .Parms(18) + 0.002, .Parms(19), .FuncType) - .ReferenceSpecies(pt, iset, n))
                Next
                .DER(pt, iset, .ParmsFitted(18)) = Deriv0
            End If
            ' The cell base enters only through CalcSpecies (FuncType 4). Step 0.005 matches the
            ' factor 200, and Deriv0 is reset because the meniscus block may have left a sum in
            ' it.
            If .ParmsFitted(19) > -1 Then
                If pt = 0 Or iset <> SaveOmega Then
                    ValuE = .Parms(19)
                    .Parms(19) = .Parms(19) + 0.005
                    For n = 0 To .NumSpecies - 1
                        StoreVars(SaveSets(24 + n), n, SaveOmega)
                        If .Data.DeltaC Then StoreVars(SaveRefSet(24 + n), n, SaveOmega + .NSets)
                    Next
                    .Parms(19) = ValuE
                End If
                Deriv0 = 0
                For n = 0 To .NumSpecies - 1
                    ValuC = ValuP(n) * (1 + .Parms(21) * (.X(pt, iset) - 6.5))
                    Deriv0 += 200 * ValuC * (CalcSpecies(SaveSets(24 + n), .X(pt, iset), .Parms(18), .Parms(19) + 0.005, .FuncType) - .Species(pt, iset, n))
                    If .Data.DeltaC Then Deriv0 -= 200 * ValuC * (CalcSpecies(SaveRefSet(24 + n), .X(pt, iset), .Parms(18), .Parms(19) + 0.005, .FuncType) - .ReferenceSpecies(pt, iset, n))
                Next
                .DER(pt, iset, .ParmsFitted(19)) = Deriv0
            End If
            ' fcn adds Parms(20) directly to the signal when neither TIN nor RIN is used, so its
            ' derivative is 1.
            If .ParmsFitted(20) > -1 Then ' calculate base deriv.
                .DER(pt, iset, .ParmsFitted(20)) = 1
            End If
            If .ParmsFitted(21) > -1 Then ' calculate slope-correction deriv.
                ' fcn multiplies SaveZSum by 1 + Parms(21)*(X - 6.5), so the derivative is (X -
                ' 6.5)*SaveZSum, read from the value fcn stored for this same point.
                .DER(pt, iset, .ParmsFitted(21)) = (.X(pt, iset) - 6.5) * .SaveZSum
            End If
        End With
        Exit Sub
DerivError:
        ' Setting WasAborted lets the calling fit loop stop after the message.
        MsgBox("Error " & ErrorToString() & " during derivative calculation", MsgBoxStyle.Critical, ThePROGRAM)
        Whole_boundary.gfitCurrentFit.WasAborted = True
    End Sub
    ''' <summary>
    ''' Fills the radius-independent ValuSet for species i of scan set index; an index of NSets or
    ''' more addresses the reference sets when DeltaC is used.
    ''' </summary>
    Friend Sub StoreVars(ByRef Valu As ValuSet, ByVal i As Integer, ByVal index As Integer)
        With Whole_boundary.gfitCurrentFit
            ' Parameters are in S and F; multiplying by 1e-13 and 1e-7 gives seconds and cm^2/s.
            Valu.S = .Parms(1 + 3 * i) * 10 ^ -13
            If .DoMW Then
                ' With DoMW the third parameter is read as an s/D ratio. For example, s = 4 S and
                ' a ratio of 1 give S = 4e-13 and D = 1e6 * 4e-13 / 1 = 4e-7, that is 4 F.
                Valu.D = 1000000.0 * Valu.S / .Parms(2 + 3 * i)
            Else
                Valu.D = .Parms(2 + 3 * i) * 10 ^ -7
            End If
            ' RPM converted to angular velocity, (pi*RPM/30)^2 rad^2/s^2.
            Valu.omegasqr = (Pi * Whole_boundary.gscnCurrentScans.RPM(Whole_boundary.gscnCurrentScans.SetMap(index)) / 30) ^ 2
            Valu.Tau = 2 * Whole_boundary.gscnCurrentScans.ForceIntegral(Whole_boundary.gscnCurrentScans.SetMap(index)) * Valu.S
            Valu.Epsilon = 2 * Valu.D / (Valu.S * Valu.omegasqr * .Parms(18) * .Parms(18))
            ' RStar = meniscus * exp(ForceIntegral*S), so ratio = (meniscus/RStar)^2 = exp(-Tau).
            Valu.RStar = .Parms(18) * Math.Exp(Whole_boundary.gscnCurrentScans.ForceIntegral(Whole_boundary.gscnCurrentScans.SetMap(index)) * Valu.S)
            Valu.ratio = .Parms(18) / Valu.RStar
            Valu.ratio *= Valu.ratio
        End With
    End Sub
    ''' <summary>
    ''' Converts a displayed value to the fitted scale. Amplitude slots are stored as natural logs:
    ''' non-positive values map to -23 (exp(-23) is about 1e-10), and with fractions the slots after
    ''' the first are percentages divided by 100. All other slots are divided by ScaleTable.
    ''' </summary>
    Function ExtToInt(ByRef Value As Single, ByRef N As Integer) As Single
        With Whole_boundary.gfitCurrentFit
            Select Case N
                Case 0, 3, 6, 9, 12, 15
                    ' Species 1 may be fitted as a negative amplitude, so its sign is flipped
                    ' before the log and restored in IntToExt.
                    If .Species1Negative And N = 0 Then Value = -Value
                    If Value > 0 Then
                        If .FitFractions And N > 0 Then
                            ExtToInt = Math.Log(Value / 100)
                        Else
                            ExtToInt = Math.Log(Value)
                        End If
                    Else
                        ExtToInt = -23
                    End If
                Case Else
                    ExtToInt = Value / Whole_boundary.gfitCurrentFit.ScaleTable(N)
            End Select
        End With
    End Function ' ExtToInt
    ''' <summary>
    ''' Inverse of ExtToInt. If Exp overflows (error 6), the result is clamped to the largest Single
    ''' for a positive input and to Single.Epsilon otherwise.
    ''' </summary>
    Function IntToExt(ByRef Value As Single, ByRef N As Integer) As Single
        On Error GoTo OverFlow
        With Whole_boundary.gfitCurrentFit
            Select Case N
                Case 0, 3, 6, 9, 12, 15
                    IntToExt = Math.Exp(Value)
                    If .FitFractions And N > 0 Then IntToExt = IntToExt * 100
                    If .Species1Negative And N = 0 Then IntToExt = -IntToExt
                Case Else
                    IntToExt = Value * .ScaleTable(N)
            End Select
            Exit Function
        End With
OverFlow:
        If Err.Number = 6 Then
            If Value > 0 Then IntToExt = 3.4E+38! Else IntToExt = Single.Epsilon
        Else
            Exit Function
        End If
    End Function ' IntToExt
    ''' <summary>
    ''' Overwrites linked parameters in place. An S constraint sets s(Linked) = Ratio * s(LinkedTo).
    ''' A positive M constraint does the same for the third slot. A negative one ignores the ratio's
    ''' size and sets it to the LinkedTo value times (s(Linked)/s(LinkedTo))^1.5; for example, an s
    ''' ratio of 4 gives a factor of 8.
    ''' </summary>
    Friend Sub DoConstraint() ' a sub to impose the S constraints and MW constraints 
        Dim index As Integer
        For index = 0 To NumSConstraints - 1
            Parms(3 * (SConstraints(index).Linked - 1) + 1) = _
            SConstraints(index).Ratio * Parms(3 * (SConstraints(index).LinkedTo - 1) + 1)
        Next
        For index = 0 To NumMConstraints - 1 'was forgetting to consider negative ratio hence reverse constraint had to be frozen at calculated value.
            If Whole_boundary.gfitCurrentFit.MConstraints(index).Ratio > 0 Then 'i.e. positive constraint
                Whole_boundary.gfitCurrentFit.Parms(3 * (Whole_boundary.gfitCurrentFit.MConstraints(index).Linked - 1) + 2) = _
                Whole_boundary.gfitCurrentFit.MConstraints(index).Ratio * Whole_boundary.gfitCurrentFit.Parms(3 * (Whole_boundary.gfitCurrentFit.MConstraints(index).LinkedTo - 1) + 2)
            Else 'negative constraint
                Whole_boundary.gfitCurrentFit.Parms(3 * (Whole_boundary.gfitCurrentFit.MConstraints(index).Linked - 1) + 2) = _
Whole_boundary.gfitCurrentFit.Parms(3 * (Whole_boundary.gfitCurrentFit.MConstraints(index).LinkedTo - 1) + 2) * (Whole_boundary.gfitCurrentFit.Parms(3 * (Whole_boundary.gfitCurrentFit.MConstraints(index).Linked - 1) + 1) / Whole_boundary.gfitCurrentFit.Parms(3 * (Whole_boundary.gfitCurrentFit.MConstraints(index).LinkedTo - 1) + 1)) ^ 1.5
            End If
        Next
    End Sub ' DoConstraint
    ''' <summary>
    ''' Evaluates fcn over every point and set into YFit with the current parameters, without
    ''' fitting, then runs the post-calculation and residuals. It stops with a message as soon as
    ''' fcn reports an error.
    ''' </summary>
    Public Sub Simulate1()
        SetModel(True)
        WasAborted = False
        If DoConstraints Then DoConstraint()
        ReDim YFit(NPts - 1, NSets - 1)
        ReDim RIN(NSets - 1)
        If DoTIN Or DoRIN Then DoPostCalc = True Else DoPostCalc = False
        ' RIN without TIN still needs a TIN table, so a single row with TinPts = 1 and a TINIndex
        ' are allocated here.
        If DoRIN And DoTIN = False Then ReDim TIN(0, 1) : TinPts = 1 : ReDim TINIndex(MaxCount - 1, NSets - 1)
        Dim CurrentSet, CurrentPoint As Integer
        For CurrentSet = 0 To NSets - 1
            For CurrentPoint = 0 To NPts - 1
                YFit(CurrentPoint, CurrentSet) = fcn(CurrentPoint, CurrentSet)
                If WasAborted Then
                    WasAborted = False
                    MsgBox("Error" & ErrorToString(Err.Number) & " during Simulate routine, aborting.", MsgBoxStyle.Exclamation, ThePROGRAM)
                    Exit Sub
                End If
            Next
        Next
        If DoPostCalc Then ProcessPostCalc()
        CalcResiduals(True)
    End Sub
    Public Sub New()
        ' 22 slots = 6 species * 3 parameters + meniscus, cell base, offset and slope correction.
        TrueMaxParms = 22
        ReDim ParmsMap(TrueMaxParms - 1)
        ReDim ParmsFitted(TrueMaxParms - 1)
    End Sub
    ''' <summary>
    ''' Returns the model signal at point pt of set iset. Point (0, 0) resizes the caches and
    ''' rebuilds the amplitudes. Each new set or point 0 rebuilds the ValuSets and zero corrections.
    ''' Every call then sums amplitude * profile, subtracts the reference, applies the slope factor
    ''' and adds TIN, RIN or the offset. Errors return 0 and set WasAborted.
    ''' </summary>
    Public Overrides Function fcn(ByVal pt As Integer, ByVal iset As Integer) As Double
        ' Amplitudes are static and recomputed only at point (0, 0), so parameter changes take
        ' effect at the start of the next pass over all sets.
        Static ValuE(5) As Double
        Static SaveOmega As Integer
        Static Base As Double
        Dim ParmLoop, PointLoop As Integer
        Dim ValuY As Double
        On Error GoTo FcnError
        With Whole_boundary.gfitCurrentFit
            If pt = 0 And iset = 0 Then
                ReDim .Species(.MaxCount - 1, .NSets - 1, .NumSpecies - 1)
                ReDim ReferenceSpecies(.MaxCount - 1, .NSets - 1, .NumSpecies - 1)
                ReDim CurrentVal(.NumSpecies - 1)
                ReDim ReferenceVal(.NumSpecies - 1)
                ReDim ZSave(.MaxCount - 1, .NSets - 1)
                If .DoTIN Then
                    ReDim TINSum(.TinPts - 1)
                    ReDim TINSave(.MaxCount - 1, .NSets - 1)
                End If
                ' TIN and RIN are built lazily, only on the first pass where they are still
                ' Nothing.
                If .DoTIN And .TIN Is Nothing Then SetupTIN()
                If .DoRIN And .RIN Is Nothing Then SetupRIN()
                If .FitFractions Then
                    ValuE(0) = Math.Exp(.Parms(0))
                    For ParmLoop = 1 To .NumSpecies - 1
                        ValuE(ParmLoop) = Math.Exp(.Parms(3 * ParmLoop) + .Parms(0))
                        ValuE(0) -= ValuE(ParmLoop)
                    Next
                Else
                    For ParmLoop = 0 To .NumSpecies - 1
                        ValuE(ParmLoop) = Math.Exp(.Parms(3 * ParmLoop))
                    Next
                    If .Species1Negative Then ValuE(0) = -ValuE(0)
                End If
            End If
            If pt = 0 Or iset <> SaveOmega Then   'calculate same values used repeatedly
                If pt = 0 Then
                    ReDim ZeroCorrect(.NumSpecies - 1), DerivCorrect(.NumSpecies - 1, 1)
                End If
                SaveOmega = iset
                If .Data.DeltaC Then
                    ' With DeltaC the reference curve for the whole set is summed once here, and
                    ' later points just read ReferenceY(pt).
                    ReDim ReferenceY(.SetCounts(SaveOmega) - 1), ReferenceSets(.SetCounts(SaveOmega) - 1, .NumSpecies - 1)
                    For ParmLoop = 0 To .NumSpecies - 1
                        StoreVars(ReferenceVal(ParmLoop), ParmLoop, SaveOmega + .NSets)
                        For PointLoop = 0 To .SetCounts(SaveOmega) - 1
                            ReferenceSpecies(PointLoop, SaveOmega, ParmLoop) = CalcSpecies(ReferenceVal(ParmLoop), .X(PointLoop, iset), .Parms(18), .Parms(19), .FuncType)
                            ReferenceSets(PointLoop, ParmLoop) = ReferenceVal(ParmLoop)
                        Next
                    Next
                    For PointLoop = 0 To .SetCounts(SaveOmega) - 1
                        Base = 0
                        For ParmLoop = 0 To .NumSpecies - 1
                            Base += ValuE(ParmLoop) * ReferenceSpecies(PointLoop, SaveOmega, ParmLoop)
                        Next
                        ReferenceY(PointLoop) = Base
                    Next
                End If
                For ParmLoop = 0 To .NumSpecies - 1
                    StoreVars(CurrentVal(ParmLoop), ParmLoop, SaveOmega)
                    If .CorrectZero Then
                        ' Zero correction uses the profile at the set's first despiked radius, so
                        ' every species contributes zero at the scan start.
                        ZeroCorrect(ParmLoop) = CalcSpecies(CurrentVal(ParmLoop), Whole_boundary.gscnCurrentScans.DespikedX(0, Whole_boundary.gscnCurrentScans.SetMap(SaveOmega)), .Parms(18), .Parms(19), .FuncType)
                    End If
                    If .Data.DeltaC Then
                        StoreVars(ReferenceVal(ParmLoop), ParmLoop, SaveOmega + .NSets)
                        If .CorrectZero Then ZeroCorrect(ParmLoop) -= CalcSpecies(ReferenceVal(ParmLoop), Whole_boundary.gscnCurrentScans.DespikedX(0, Whole_boundary.gscnCurrentScans.SetMap(SaveOmega)), .Parms(18), .Parms(19), .FuncType)
                    End If
                Next
            End If
            For ParmLoop = 0 To .NumSpecies - 1
                .Species(pt, iset, ParmLoop) = CalcSpecies(CurrentVal(ParmLoop), .X(pt, iset), .Parms(18), .Parms(19), .FuncType)
                If .CorrectZero Then .Species(pt, iset, ParmLoop) -= ZeroCorrect(ParmLoop)
                fcn += ValuE(ParmLoop) * .Species(pt, iset, ParmLoop)
            Next
            If .Data.DeltaC Then fcn -= ReferenceY(pt)
            ' SaveZSum is kept before the slope factor for Deriv's slope derivative, and ZSave
            ' keeps the value after it, before any baseline term.
            .SaveZSum = fcn
            fcn = fcn * (1 + .Parms(21) * (.X(pt, iset) - 6.5))
            .ZSave(pt, iset) = fcn
            If .DoTIN Then
                ' TINSave stores data minus the model without the TIN or RIN baseline, for the
                ' post-calculation that fits TIN.
                .TINSave(pt, iset) = .Y(pt, iset) - fcn
                If .DoRIN Then
                    ' Exactly one baseline is added: interpolated TIN and/or RIN(iset) when
                    ' enabled, otherwise the offset Parms(20).
                    ValuY = fcn + Whole_boundary.InterpolateTIN(.X(pt, iset)) + .RIN(iset)
                Else
                    ValuY = fcn + Whole_boundary.InterpolateTIN(.X(pt, iset))
                End If
            Else
                If .DoRIN Then
                    ValuY = fcn + .RIN(iset)
                Else
                    ValuY = fcn + .Parms(20)    'Base
                End If
            End If
            fcn = ValuY
        End With
        Exit Function
FcnError:
        Whole_boundary.gfitCurrentFit.WasAborted = True
        Return 0
    End Function ' fcn
    ''' <summary>
    ''' Evaluates the unit-amplitude profile of one species at radius R. FuncType picks the formula:
    ''' 0 and 2 are computed inline, 1 uses CalcSpeciesMFM, 3 uses CalcSpeciesBehlke and 4 uses
    ''' CalcSpeciesBehlkeBase. It also writes z, and for types 0 and 2 also y and Exp, into Valu.
    ''' Any other FuncType returns 0.
    ''' </summary>
    Public Function CalcSpecies(ByRef Valu As ValuSet, ByVal R As Single, ByVal RMen As Single, ByVal Base As Single, ByVal FuncType As Integer) As Double
        Dim ValuX, ValuY As Double
        ' z = ln((R/meniscus)^2); for example, R equal to the meniscus gives z = 0.
        ValuX = CDbl(R) / RMen
        ValuX *= ValuX
        Valu.z = Math.Log(ValuX)
        Select Case FuncType
            Case 3
                CalcSpecies = CalcSpeciesBehlke(Valu.Tau, Valu.Epsilon, R, RMen)
            Case 4
                CalcSpecies = CalcSpeciesBehlkeBase(Valu.Tau, Valu.Epsilon, R, RMen, Base)
            Case 1 ' Claverie, Dreyfus and Pecht (1975)
                CalcSpecies = CalcSpeciesMFM(Valu.Tau, Valu.Epsilon, R, RMen)
            Case 2
                ValuY = (Valu.Tau - Valu.z) / (2 * Math.Sqrt(Valu.Epsilon * Valu.Tau))
                Valu.Exp = Math.Exp(-ValuY * ValuY)
                Valu.y = ValuY
                CalcSpecies = 0.5 * Math.Exp(-Valu.Tau) * ErrFcc2(ValuY)
            Case 0
                ' Type 0 uses RStar and ratio from StoreVars; ratio = exp(-Tau) is below 1
                ' whenever S and the force integral are positive, which keeps 1/ratio - 1 positive
                ' under the square root.
                Valu.y = (Valu.RStar - R) * Math.Sqrt(Valu.omegasqr * Valu.S / (2 * Valu.D * (1 / Valu.ratio - 1)))
                ValuY = Valu.ratio * (ErrFcc2(Valu.y) / 2)
                Valu.Exp = Math.Exp(-Valu.y * Valu.y) * TwoOverSqrPi
                CalcSpecies = ValuY + Valu.Exp * Math.Sqrt(Valu.D * (1 - Valu.ratio) / (Valu.S * Valu.omegasqr * Valu.ratio * Valu.RStar * R)) / (1 + Math.Sqrt(R / Valu.RStar))
        End Select
    End Function
    ''' <summary>
    ''' Profile from tau and epsilon on the reduced radius RR = R/meniscus. The result is 0.5*(A + E
    ''' - h)/exp(tau), with A, E and h each built from ErrFcc2 terms.
    ''' </summary>
    Function CalcSpeciesBehlke(ByVal tau As Double, ByVal epsilon As Double, ByVal R As Single, ByVal Meniscus As Single) As Double
        Dim b As Double, A As Double, E As Double, eta As Double, RR As Double, gamma As Double, h As Double
        RR = CDbl(R) / Meniscus
        eta = 2 * (RR - 1)
        gamma = 1 - (epsilon / 2)
        Dim x1, x2, e2t, bot As Double
        bot = 1 - gamma
        x2 = Math.Exp(tau)
        x1 = Math.Exp(tau / 2)
        e2t = 2 * (x1 - 1)
        b = 1 / Math.Sqrt(epsilon * (x2 - 1))
        Dim sA As Double = (x1 - RR + 0.25 * epsilon * (Math.Exp(-tau / 2) - x1)) * b
        A = ErrFcc2(sA)
        b = 1 / (2 * Math.Sqrt(epsilon * e2t))
        sA = (eta + (gamma * e2t)) * b
        Dim sD As Double = (eta + (2 - gamma) * e2t) * b
        ' Once sA or sD exceeds 20, the product Exp(...)*ErrFcc2(s) is replaced by one Exp(... -
        ' s*s) divided by s. This keeps the growing exponential and the shrinking factor in one
        ' finite exponent.
        If sA > 20 Or sD > 20 Then
            h = Math.Exp(gamma * eta / epsilon - sA * sA) / (sA * 1.7724538509084 * bot)
            E = ((2 - gamma) * Math.Exp(((eta + e2t * bot) / epsilon) - sD * sD) / (bot * sD * 1.7724538509084))
        Else
            h = Math.Exp(gamma * eta / epsilon) / bot * ErrFcc2(sA)
            E = ((2 - gamma) * Math.Exp(((eta + e2t * bot) / epsilon)) / bot * ErrFcc2(sD))
        End If

        Return 0.5 * (A + (E - h)) / x2
    End Function
    ''' <summary>
    ''' Same terms as CalcSpeciesBehlke. When C &gt; 0 it adds the cell-base correction terms y0, y1
    ''' and f2_0, built from the same ErrFcc2 pattern with beta based on (Meniscus/Base)^2.
    ''' </summary>
    Function CalcSpeciesBehlkeBase(ByVal tau As Double, ByVal epsilon As Double, ByVal R As Single, ByVal Meniscus As Single, ByVal Base As Single) As Double
        Dim b As Double, A As Double, E As Double, eta As Double, RR As Double, gamma As Double, h As Double
        RR = CDbl(R) / Meniscus
        eta = 2 * (RR - 1)
        gamma = 1 - (epsilon / 2)
        Dim x1, x2, e2t, bot As Double
        bot = 1 - gamma
        x2 = Math.Exp(tau)
        x1 = Math.Exp(tau / 2)
        e2t = 2 * (x1 - 1)
        b = 1 / Math.Sqrt(epsilon * (x2 - 1))
        Dim sA As Double = (x1 - RR + 0.25 * epsilon * (Math.Exp(-tau / 2) - x1)) * b
        A = ErrFcc2(sA)
        b = 1 / (2 * Math.Sqrt(epsilon * e2t))
        sA = (eta + (gamma * e2t)) * b
        Dim sD As Double = (eta + (2 - gamma) * e2t) * b
        If sA > 20 Or sD > 20 Then
            h = Math.Exp(gamma * eta / epsilon - sA * sA) / (sA * 1.7724538509084 * bot)
            E = ((2 - gamma) * Math.Exp(((eta + e2t * bot) / epsilon) - sD * sD) / (bot * sD * 1.7724538509084))
        Else
            h = Math.Exp(gamma * eta / epsilon) / bot * ErrFcc2(sA)
            E = ((2 - gamma) * Math.Exp(((eta + e2t * bot) / epsilon)) / bot * ErrFcc2(sD))
        End If

        Dim beta, y0, y1, x12, f1_0, f2_0 As Double ' correction for very large, plateau-like bases, where the infinite-limit assumption in the Bessel function integrals in cylindrical geometry fails
        Dim c1 As Double = 0.01 * (4.549217 + (5.675128 / 1000) / epsilon - (2.4876 / (10 ^ 6)) / (epsilon ^ 2))
        Dim ef1, ef2 As Double
        ' C > 0 holds when epsilon*1e6 exceeds 3459 - 1/0.00033456, about 470, that is epsilon
        ' above about 4.7e-4. Smaller epsilon falls back to the result without the base terms.
        Dim C As Double = (1 + 0.00033456 * ((epsilon * 1000000) - 3459))
        If C > 0 Then
            ef1 = Math.Log(C)
            ef1 *= (0.20936 * ef1 - 1)
            ef2 = 0.11175 + (5.8038 * Math.Exp(-ef1)) / (C)
            beta = epsilon * ((Meniscus / Base) ^ 2)
            beta = beta * (1 + ef2 * epsilon * Math.Sqrt(tau))
            ' gamma, eta, b, sA and sD are reused for the base terms; A, E and h were already
            ' computed, so overwriting them is harmless.
            gamma = 1 - beta / 2
            eta = 2 * (R / Base) * (1 + c1 * epsilon * tau) - 2
            b = 1 / (2 * Math.Sqrt(beta * tau))
            sA = (gamma * tau - eta) * b
            y0 = -ErrFcc2(sA)
            f1_0 = 1 / (1 - gamma) * Math.Exp((gamma * eta / beta))
            sA = (-eta - gamma * tau) * b
            f2_0 = (f1_0 * ErrFcc2(sA))
            x12 = (2 - gamma) / (1 - gamma) * Math.Exp((((1 - gamma) * tau + eta) / beta))
            sD = ((-eta - (2 - gamma) * tau) * b)
            y1 = (x12 * ErrFcc2(sD))
            Return 0.5 * (A + (E - h) + y0 + (y1 - f2_0)) / x2
        Else
            Return 0.5 * (A + (E - h)) / x2
        End If

    End Function
    ''' <summary>
    ''' Profile in terms of z = ln((R/meniscus)^2); for E above 25 the ErrFcc2 product is replaced
    ''' by the merged exponential form, as in the Behlke functions.
    ''' </summary>
    Function CalcSpeciesMFM(ByVal tau As Double, ByVal epsilon As Double, ByVal R As Single, ByVal Meniscus As Single) As Double ' Based on Eqn 5-6 from Claverie, Dreyfus and Pecht, Ultracentrifuge Analytical Chemistry, Ch. 19, p. 324 (1975).
        Dim b As Double, A As Double, D As Double, E As Double, Z As Double, eta As Double, RR As Double
        RR = CDbl(R) / Meniscus
        RR *= RR
        Z = Math.Log(RR)
        b = 2 * Math.Sqrt(tau * epsilon)
        eta = (tau - Z) / b
        Dim S As Double = eta * (1 + 0.2487 * tau)
        A = ErrFcc2(S)
        D = Math.Exp(-eta * eta * (1 + 2 * tau * epsilon)) * TwoOverSqrPi * Math.Sqrt(tau / epsilon)
        E = (tau + Z) / b
        If E > 25 Then
            E = (1 + ((tau + Z) / epsilon)) * Math.Exp(-E * E + Z / epsilon) / (E * 1.7724538509084)
        Else
            E = (1 + ((tau + Z) / epsilon)) * ErrFcc2(E) * Math.Exp(Z / epsilon)
        End If
        Return 0.5 * (A - D + E) * Math.Exp(-tau)
    End Function
    Sub InvalidateFitResults()
        MyBase.InvalidateFitResults()
        ' The extended TIN depends on fitted results, so it is dropped together with them.
        If ExtendedTINExists Then ExtendedTIN = Nothing
        ExtendedTINExists = False
    End Sub
    ''' <summary>
    ''' A change of the data (scans, meniscus, range, points) makes the fit data stale, so that
    ''' they are built again from the new settings, and every result of the fit with them.
    ''' </summary>
    Sub InvalidateFitData()
        DataLoaded = False
        InvalidateFitResults()
    End Sub
    ''' <summary>
    ''' Stops a running fit or calculation: the loops test WasAborted and leave.
    ''' </summary>
    Sub AbortOperation()
        WasAborted = True
    End Sub
    ''' <summary>
    ''' Builds ExtendedTIN on the TIN grid spacing, from the lowest first radius to the highest last
    ''' radius over all used scans. Existing TIN rows are copied in at offset tinIndex0. Points up
    ''' to the meniscus average the raw data. Points outside the TIN range average the data minus
    ''' the model signal. Each scan's fringe shift, and offset if matched, is removed.
    ''' </summary>
    Sub CalcExtendedTIN() ' calculates extended TIN arrays from the lowest scan start to the data end
        Const LowEnd As Single = 10.0!
        Const HighEnd As Single = 0.0!
        Dim LowestScan As Single = LowEnd, DataEnd As Single = HighEnd
        On Error GoTo CalcExtTinError
        Dim LoopScan, SetScan, newtinpts, tinindex, tinIndex0, avn As Integer, TinDeltaR, RadiusR, avz, FitShift, TinDeltaZ As Single
        For LoopScan = 0 To Data.Scans.UsedScans - 1
            If Data.Scans.DespikedX(0, LoopScan) < LowestScan Then LowestScan = Data.Scans.DespikedX(0, LoopScan)
            If Data.Scans.DespikedX(Data.Scans.DespikedPoints(LoopScan) - 1, LoopScan) > DataEnd Then DataEnd = Data.Scans.DespikedX(Data.Scans.DespikedPoints(LoopScan) - 1, LoopScan)
        Next
        ' Grid example: TIN from 6.0 to 6.99 in 100 rows gives a spacing of 0.01. LowestScan 5.8
        ' then gives tinIndex0 = 20, and a DataEnd of 7.2 gives 141 rows.
        TinDeltaR = (TIN(TinPts - 1, 0) - TIN(0, 0)) / (TinPts - 1)
        newtinpts = (DataEnd - LowestScan) / TinDeltaR + 1
        ReDim ExtendedTIN(newtinpts - 1, 1)
        ' Post-calculation runs before the TIN rows are copied, so the copy uses the TIN it leaves
        ' behind.
        Whole_boundary.ProcessPostCalc()
        tinIndex0 = (TIN(0, 0) - LowestScan) / TinDeltaR
        Dim EndTinIndex As Integer = tinIndex0 + TinPts - 1
        tinindex = 0
        For LoopScan = tinIndex0 To EndTinIndex
            ExtendedTIN(LoopScan, 0) = TIN(tinindex, 0)
            ExtendedTIN(LoopScan, 1) = TIN(tinindex, 1)
            tinindex += 1
        Next
        Dim I As Integer
        ' Column 0 is rewritten for every row. Rows past the meniscus that fall within the copied
        ' TIN range match no branch and keep the copied value.
        For I = 0 To newtinpts - 1
            RadiusR = LowestScan + I * TinDeltaR ' algorithm providing R
            ExtendedTIN(I, 0) = RadiusR
            avz = 0.0 ' initiate averaging algorithm in each point of simulated data
            ' Up to the meniscus there is no sedimenting signal, so only scans that start at or
            ' before this radius are averaged, with no model subtracted.
            If RadiusR <= Data.Scans.Meniscus Then ' is the R above the meniscus? if yes, continue down this 'if'. 'this will reproduce the first part of the tin, till the meniscus.
                avn = 0 ' if yes you initialize getting an average with 0/0. counter.
                For SetScan = 0 To Data.Scans.UsedScans - 1 'for each scan on this set
                    If RadiusR >= Data.Scans.DespikedX(0, SetScan) Then ' if you have an R inside of the knots of this scan:
                        FitShift = Data.Scans.FringeShift(Data.Scans.SetMap(SetScan))
                        If Data.Scans.DoMatch Then FitShift += Data.Scans.Offset(Data.Scans.SetMap(SetScan))
                        Data.Scans.InterpolateData(RadiusR, SetScan, TinDeltaZ)
                        avz += TinDeltaZ - FitShift
                        avn += 1
                    End If
                Next SetScan
                ExtendedTIN(I, 1) = avz / avn
            ElseIf I > EndTinIndex Then
                avn = 0 ' if yes you initialize getting an average with 0/0. counter.
                For SetScan = 0 To Data.Scans.UsedScans - 1 'for each scan on this set
                    If RadiusR <= Data.Scans.DespikedX(Data.Scans.DespikedPoints(SetScan) - 1, SetScan) Then ' if you have an R inside of the knots of this scan:
                        FitShift = Data.Scans.FringeShift(Data.Scans.SetMap(SetScan))
                        If Data.Scans.DoMatch Then FitShift += Data.Scans.Offset(Data.Scans.SetMap(SetScan))
                        Data.Scans.InterpolateData(RadiusR, SetScan, TinDeltaZ)
                        avz += TinDeltaZ - CalcSignal(RadiusR, SetScan) - FitShift
                        If CorrectZero Then avz += CalcSignal(Data.Scans.DespikedX(0, SetScan), SetScan)
                        ExtendedTIN(I, 1) = avz / Data.Scans.UsedScans
                        avn += 1
                    End If
                Next SetScan
                ExtendedTIN(I, 1) = avz / avn
            ElseIf I <= tinIndex0 Then
                For SetScan = 0 To Data.Scans.UsedScans - 1 'for each scan on this set
                    FitShift = Data.Scans.FringeShift(Data.Scans.SetMap(SetScan))
                    If Data.Scans.DoMatch Then FitShift += Data.Scans.Offset(Data.Scans.SetMap(SetScan))
                    Data.Scans.InterpolateData(RadiusR, SetScan, TinDeltaZ)
                    avz += TinDeltaZ - CalcSignal(RadiusR, SetScan) - FitShift
                    If CorrectZero Then avz += CalcSignal(Data.Scans.DespikedX(0, SetScan), SetScan)
                Next SetScan
                ExtendedTIN(I, 1) = avz / Data.Scans.UsedScans
            End If
        Next I

        ExtendedTINExists = True
        Exit Sub
CalcExtTinError:
        MsgBox("Error " & ErrorToString() & " during CalcExtendedTIN subroutine", MsgBoxStyle.Critical, ThePROGRAM)
        Whole_boundary.gfitCurrentFit.WasAborted = True
    End Sub ' CalcExtendedTIN
    ''' <summary>
    ''' Model signal at radius R for scan set index, rebuilt from Parms without fcn's caches. It
    ''' overwrites CurrentVal, so fcn's cached set values change after a call. The slope factor is
    ''' applied before the reference (index + NSets) is subtracted.
    ''' </summary>
    Friend Function CalcSignal(ByVal R As Single, ByVal index As Integer) As Double
        Dim PointLoop As Integer, ParmLoop As Integer, ValuE(5) As Double
        If FitFractions Then
            ValuE(0) = Math.Exp(Parms(0))
            For ParmLoop = 1 To NumSpecies - 1
                ValuE(ParmLoop) = Math.Exp(Parms(3 * ParmLoop) + Parms(0))
                ValuE(0) -= ValuE(ParmLoop)
            Next
        Else
            For ParmLoop = 0 To NumSpecies - 1
                ValuE(ParmLoop) = Math.Exp(Parms(3 * ParmLoop))
            Next
            If Species1Negative Then ValuE(0) = -ValuE(0)
        End If
        For PointLoop = 0 To NumSpecies - 1
            StoreVars(CurrentVal(PointLoop), PointLoop, index)
            CalcSignal += ValuE(PointLoop) * CalcSpecies(CurrentVal(PointLoop), R, Parms(18), Parms(19), FuncType)
        Next
        CalcSignal *= (1 + Parms(21) * (R - 6.5))
        If Data.DeltaC Then
            For PointLoop = 0 To NumSpecies - 1
                StoreVars(CurrentVal(PointLoop), PointLoop, index + NSets)
                CalcSignal -= ValuE(PointLoop) * CalcSpecies(CurrentVal(PointLoop), R, Parms(18), Parms(19), FuncType)
            Next
        End If
    End Function ' CalcSignal
    ''' <summary>
    ''' Degrees of freedom: each TIN point and each per-set RIN value is fitted too. For example,
    ''' 1000 points, 8 parameters, 150 TIN points and RIN on 3 sets give 1000 - 8 - 150 - 3 = 839.
    ''' </summary>
    Public Function GetNDF() As Integer
        GetNDF = NPts - NParms
        If DoTIN Then GetNDF = GetNDF - TinPts
        If DoRIN Then GetNDF = GetNDF - NSets
    End Function ' GetNDF
    ''' <summary>
    ''' Sets the residual-variance ratio a confidence search must not exceed. The alternative uses
    ''' F(ndf, ndf); the default is 1 + F(p, ndf)*p/ndf. For example, p = 8, ndf = 839 and F = 2
    ''' give 1 + 2*8/839, about 1.019.
    ''' </summary>
    Public Sub CalcDesiredF()
        If UseAltFStat Then
            DesiredF = CriticalF(1 - ConfidenceLevel, GetNDF(), GetNDF())
        Else
            DesiredF = 1 + CriticalF(1 - ConfidenceLevel, NParms, GetNDF()) * NParms / GetNDF()
        End If
    End Sub
    Sub ClearArrays()
        MyBase.ClearArrays()
        Data.ClearArrays()
        FitPoints = Nothing : TINIndex = Nothing
        MConstraints = Nothing : SConstraints = Nothing
        TIN = Nothing : RIN = Nothing : Species = Nothing
        TINSave = Nothing
        ExtendedTIN = Nothing
        SaveY = Nothing : SaveExp = Nothing : SaveZ = Nothing
        ZeroCorrect = Nothing : DerivCorrect = Nothing
        ReferenceSets = Nothing : ReferenceY = Nothing : ReferenceSpecies = Nothing
        CurrentVal = Nothing : ReferenceVal = Nothing
        TINSum = Nothing : ZSave = Nothing
    End Sub
    ''' <summary>
    ''' Species and ReferenceSpecies scale with the point and set counts, so they are released with
    ''' the other fit arrays; fcn rebuilds them at point (0, 0).
    ''' </summary>
    Overrides Sub ClearFitArrays()
        Species = Nothing : ReferenceSpecies = Nothing
        IsOutlier = Nothing : RMSArray = Nothing
        MyBase.ClearFitArrays()
    End Sub
    Sub InitFitArrays()
        ' DER alone holds MaxCount*NSets*NParms doubles, so a collection is forced before large
        ' allocations. Error 7 (out of memory) becomes a message plus WasAborted, and other errors
        ' are raised again.
        If CLng(MaxCount) * NSets * NParms > 1000000 Then GC.Collect()
        On Error GoTo MmorryOvr
        ReDim PPt(NParms - 1, NParms - 1), PY(NParms - 1), YFit(MaxCount - 1, NSets - 1), DER(MaxCount - 1, NSets - 1, NParms - 1)
        Exit Sub
MmorryOvr:
        If Err.Number = 7 Then
            MsgBox("Insufficient memory to allocate fit arrays.", MsgBoxStyle.Information, ThePROGRAM)
            WasAborted = True
        Else
            Err.Raise(Err.Number)
        End If
    End Sub ' InitFitArrays
End Class ' WBFit
