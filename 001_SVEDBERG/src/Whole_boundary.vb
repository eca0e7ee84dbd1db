Imports LarcomAndYoung.Windows.Forms.ReSize
Imports System.Math
Imports System.Array
Imports MyControls.mRibbon

Partial Module Whole_boundary

    '** The following two variables are changed by clicking on the
    '** mnuStartX menu items and are used to allow startup with
    '** preselect or novice mode boxes already checked.
    Friend StartNovice, StartPreselect, RememberScanLocation, StoreFitWithScans As Boolean

    'Version 7.0.1
    Friend gstrDefaultScanFolder As String

    Friend gfntTreeBoldFont As System.Drawing.Font

    Public gfrmCurrentfrmMain As frmWBMain '** The current program controlling form.

    Public gfrmMainForm As frmAnalMenu  '** A reference to the main form to allow positioning on the main form.

    Public gfitCurrentFit As WBFit      '** A reference to the current WBFit object being used.

    'Version 7.1.1
    Public gblnLimitRawScans As Boolean = True

    Friend gintWindowSize As Integer = 100

    Public gscnCurrentScans As ScanClass        '** A reference to the current (raw) ScanClass object being used.

    Public gclvCurrentClavParms As ClaverieSet
    Friend LastSample As SampleConditions

    ''' <summary>
    ''' 2 / 1.7724539 (the square root of Pi) = 1.1283792.
    ''' </summary>
    Private Const TwoOverSqrPi As Double = 1.12837916709551#
    Private Const Pi As Double = 3.14159265358979

    '** The following are used to test the selection of a pair of calculated
    '** scans set against all of the various parameters -- see the routine
    '**  TestSelection for details.
    '** They are only used with scans but are passed as function pointers so
    '** must always have the same definition.
    Private BaseX(,), BaseY(,) As Single
    ''' <summary>
    ''' R and AU receive raw scans from GetRawSet and are shared by the meniscus routines.
    ''' </summary>
    Private R(), AU() As Single

    Public NameConvention As Short

    Public MatchAirAir As Short

    Friend Const ScanLoadPage As Short = 0
    Friend Const MeniscusPage As Short = 1
    Friend Const ModelPage As Short = 2
    Friend Const ParametersPage As Short = 3
    Friend Const FitMonPage As Short = 4
    Friend Const FitResultsPage As Short = 5
    Friend Const GraphPage As Short = 6

    '** This is a maximum number of models -- it is placed here to allow
    '** a constant to be set in other modules.
    Public MaxModels As Short

    '** The names for the various models.
    Public ModelNames() As String

    '** The first scan to be used in the stop-at-flag sequence.
    Public LastStopAt As Short

    '** Whether the iteration should be halted automatically at the sedco
    '** value input in the box (1 if yes, 0 if no).
    Public StopAtFlag As Short

    Public Sub AdjustDeriv()

        '** Purpose : This routine calculates the average of the derivative values for each
        '**           individual X value that occurs multiple times in the data set --
        '**           necessary for "sharing" data -- and then subtracts that average from
        '**           the individual derivatives.
        Dim I As Integer
        ' This R is a local Integer and hides the module-level R() array inside this routine.
        Dim J, K, R As Integer
        Dim Avg As Double
        Dim DerSum(,) As Double

        With gfitCurrentFit

            If .DoTIN Then

                '** Handle TIN addition
                ReDim DerSum(.TinPts - 1, .NParms - 1)

                '** First accumulate the derivatives for each point and put in the bin
                '** corresponding to the associated value in the TIN data set.
                For J = 0 To .NSets - 1
                    For I = 0 To .SetCounts(J) - 1
                        R = .TINIndex(I, J)
                        For K = 0 To .NParms - 1
                            ' Each point's derivative is added to the TIN bin it was given in
                            ' SetupTIN, so TINIndex must be filled before this runs.
                            DerSum(R, K) += .DER(I, J, K)
                        Next K
                    Next I
                Next J

                '** Now subtract the average from the individual derivatives.
                For J = 0 To .NSets - 1
                    For I = 0 To .SetCounts(J) - 1
                        For K = 0 To .NParms - 1
                            R = .TINIndex(I, J)
                            ' Dividing by NSets gives the bin mean only when each bin receives one
                            ' point from every set. For example, 3 sets contributing 1, 2 and 3 to
                            ' a bin sum to 6, so 2 is subtracted from each of them.
                            .DER(I, J, K) -= DerSum(R, K) / .NSets
                        Next K
                    Next I
                Next J

            End If

            If .DoRIN Then

                '** Calculate the average of the derivatives for each parameter for each
                '** set and subtract from the individual set values.
                For J = 0 To .NSets - 1
                    For K = 0 To .NParms - 1
                        Avg = 0#
                        For I = 0 To .SetCounts(J) - 1
                            Avg += .DER(I, J, K)
                        Next I

                        ' SetCounts(J) must not be zero. Each set's derivatives for a parameter
                        ' are centred on that set's own mean.
                        Avg /= .SetCounts(J)
                        For I = 0 To .SetCounts(J) - 1
                            .DER(I, J, K) -= Avg
                        Next I

                    Next K

                Next J

            End If

        End With

    End Sub

    Public Sub ProcessPostCalc()

        '** Purpose : This routine is a dispatcher for the post-calculation processing -- each
        '**           fitting model may have its own routine for processing anything after
        '**           the function has been calculated. This functionality was at one time
        '**           added for the delta-c data analysis and remains in case it is needed in
        '**           the future.
        '** Inputs : None
        '** Returns : None
        '** Calls : InterpolateResidual, InterpolateTIN
        '** Called by : Formula, WBFit.Iterate

        Dim I, J As Integer

        With gfitCurrentFit

            ' Without alternation, RIN is cleared on every call, so the RIN values below are
            ' computed from zero.
            If Not .AlternateTINRIN Then
                ReDim .RIN(.NSets - 1)
            End If

            '** RIN and TIN calcs
            If .DoTIN Then

                If .AlternateTINRIN And (.Iterations Mod 2 = 0) Then
                    'Do the RINs first
                Else
                    '** Handle the TIN here to start with.
                    ReDim .TINSum(.TinPts - 1)
                    '** calculate the TIN sum -- see the note in the function
                    For J = 0 To .NSets - 1
                        For I = 0 To .TinPts - 1

                            ' Every TIN grid radius receives the residual of each set interpolated
                            ' at that radius. Dividing by NSets below gives their mean, so
                            ' TIN(I,1) becomes the time-invariant noise at TIN(I,0).
                            .TINSum(I) += InterpolateResidual(.TIN(I, 0), CShort(J))

                        Next I
                    Next J

                    '** Take the average to calculate the TIN.
                    For I = 0 To .TinPts - 1

                        .TIN(I, 1) = CSng(.TINSum(I) / .NSets)

                    Next I

                    '** Assign the extra data to expedite display of the TIN on the
                    '** X-Y plot
                    .GraphOptions.ExtraData = .TIN

                    '** Remove the extended TIN if it is present as it is
                    '** no longer useful.
                    If .ExtendedTINExists Then
                        .ExtendedTIN = Nothing
                        .ExtendedTINExists = False
                    End If
                End If
            End If

            '** Handle RIN
            If .DoRIN Then
                If .AlternateTINRIN And (.Iterations Mod 2 = 1) Then
                    'Do the TINs first
                Else
                    ReDim .RIN(.NSets - 1)
                    Dim Sum As Double
                    '** Calculate each RIN value as the average.

                    'Version 7.0
                    For J = 0 To .NSets - 1

                        Sum = 0#

                        For I = 0 To .SetCounts(J) - 1

                            ' With TIN on, a set's RIN is the mean of what is left after the model
                            ' (ZSave) and the TIN of each point's grid bin are removed. Without
                            ' TIN it is the mean of Y - ZSave.
                            If .DoTIN Then
                                'Version 5.11.5
                                Sum += (.Y(I, J) - .ZSave(I, J) - .TIN(.TINIndex(I, J), 1))
                            Else
                                Sum += (.Y(I, J) - .ZSave(I, J))
                            End If

                        Next I

                        .RIN(J) += Sum / .SetCounts(J)
                    Next J
                End If

            End If

            '** If we've done a TIN or RIN calculation, recalc Y
            If .DoRIN Or .DoTIN Then

                .SSQ = 0.0

                Dim yTmp As Double

                For J = 0 To .NSets - 1

                    For I = 0 To .SetCounts(J) - 1
                        Dim rinTinDiff As Double

                        ' The fitted value is the model plus the TIN at X plus the set's RIN
                        ' offset. SSQ is summed from this Double before YFit is stored as a
                        ' Single.
                        yTmp = .ZSave(I, J) + InterpolateTIN(.X(I, J)) + .RIN(J)

                        .YFit(I, J) = CSng(yTmp)
                        rinTinDiff = .Y(I, J) - yTmp

                        .SSQ += rinTinDiff * rinTinDiff

                    Next I
                Next J

            End If
        End With

    End Sub

    Public Sub ProcessPreCalc()

    End Sub

    Public Sub ProcessPreIterate()

        '** Purpose : This routine prepares the TIN and RIN handling before an iteration
        '**           is started.
        '** Inputs : None
        '** Returns : None
        '** Calls : WBFit.CalcSSQ

        With gfitCurrentFit

            If .DoTIN Or .DoRIN Then

                With gfitCurrentFit

                    ' When both corrections are on, the status shows the TIN message.
                    If .ShowIterations <> 0 Then
                        If .DoTIN Then
                            gfrmCurrentfrmMain.lblFitStatus.Text = "Initializing TIN"
                        Else
                            gfrmCurrentfrmMain.lblFitStatus.Text = "Initializing RIN"
                        End If
                    End If

                    ' Alternation is used only when TIN and RIN are both on and at least one
                    ' radial limit comes from S.
                    If .DoTIN And .DoRIN And (.Data.RMaxFromS Or .Data.RMinFromS) Then
                        .AlternateTINRIN = True
                    Else
                        .AlternateTINRIN = False
                    End If

                    .CalcSSQ()

                End With

            End If

        End With

    End Sub

    Public Sub CheckConstraints()

        '** Purpose : This transfers all of the constraints over to a temporary array
        '**           that are either presently allowed or ...
        '** Inputs : None
        '** Returns : None
        '** Calls : None
        '** Called by : ParamsForm.ConstraintCheck

        Dim Tmp(gfitCurrentFit.MaxSpecies - 2) As WBFit.SConstraint
        ' Tmp holds at most MaxSpecies - 1 constraints, so neither constraint count may exceed
        ' that.
        Dim I, K As Short

        K = 0

        '** Remove any high number species from the s constraints.
        If gfitCurrentFit.NumSConstraints <> 0 Then

            For I = 0 To gfitCurrentFit.NumSConstraints - 1

                ' Species numbers are 1-based. A constraint is kept only if both species it joins
                ' are within the current NumSpecies.
                If gfitCurrentFit.SConstraints(I).Linked <= gfitCurrentFit.NumSpecies And gfitCurrentFit.SConstraints(I).LinkedTo <= gfitCurrentFit.NumSpecies Then
                    Tmp(K) = gfitCurrentFit.SConstraints(I)
                    K += CShort(1)
                End If

            Next I

            ' The ReDim clears every slot, so after the kept entries are copied back, the slots
            ' past K stay empty.
            ReDim gfitCurrentFit.SConstraints(gfitCurrentFit.MaxSpecies - 2)
            If K <> 0 Then

                For I = 0 To K - 1

                    gfitCurrentFit.SConstraints(I) = Tmp(I)

                Next I
            End If

            gfitCurrentFit.NumSConstraints = K

            '** Handle the situation where no constraints remain.
            If gfitCurrentFit.NumSConstraints = 0 Then
                ' Bit 1 of DoConstraints enables s constraints and is cleared when none remain.
                gfitCurrentFit.DoConstraints = (gfitCurrentFit.DoConstraints And Not 1)
            End If
        End If

        '** Remove any high number species from the m constraints.
        K = 0
        ' Tmp is reused for the m constraints, and because K restarts at 0 the s entries are
        ' overwritten.
        If gfitCurrentFit.NumMConstraints <> 0 Then

            For I = 0 To gfitCurrentFit.NumMConstraints - 1

                If gfitCurrentFit.MConstraints(I).Linked <= gfitCurrentFit.NumSpecies And gfitCurrentFit.MConstraints(I).LinkedTo <= gfitCurrentFit.NumSpecies Then
                    Tmp(K) = gfitCurrentFit.MConstraints(I)
                    K += CShort(1)
                End If

            Next I
            ReDim gfitCurrentFit.MConstraints(gfitCurrentFit.MaxSpecies - 2)
            If K <> 0 Then

                For I = 0 To K - 1

                    gfitCurrentFit.MConstraints(I) = Tmp(I)

                Next I

            End If
            gfitCurrentFit.NumMConstraints = K
            '** Handle the situation where no constraints remain.
            If gfitCurrentFit.NumMConstraints = 0 Then
                ' Bit 2 of DoConstraints enables m constraints and is cleared when none remain.
                gfitCurrentFit.DoConstraints = (gfitCurrentFit.DoConstraints And Not 2)
            End If
        End If

    End Sub

    Public Sub SetupTIN()

        '** Purpose : This routine sets up the TIN.
        '** Inputs : None
        '** Returns : None
        '** Calls : None
        '** Called by : SetModel, SetCurrentFit, Iterates, frmBoundInputDel.InputDelta,
        '**            frmBoundInputDelta.InitializeHRJunk
        '** Error handlers : Any error messages the program can report -- error "ERR" and
        '**                  error number -- to the screen.

        On Error GoTo MyHandler

        Dim I, J, K As Integer
        Dim Xmin, Xmax, Xrange, XInterval As Single

        With gfitCurrentFit

            ' These seeds assume every X lies between 0 and 10.
            Xmin = 10
            Xmax = 0
            XInterval = 0

            For J = 0 To .NSets - 1

                If .X(0, J) < Xmin Then

                    Xmin = .X(0, J)

                End If

                If .X(.SetCounts(J) - 1, J) > Xmax Then

                    Xmax = .X(.SetCounts(J) - 1, J)

                End If

                ' This is the mean point spacing of the set, so every set needs at least two
                ' points. A set running from 6.0 to 7.0 in 101 points gives 0.01.
                XInterval += (.X(.SetCounts(J) - 1, J) - .X(0, J)) / (.SetCounts(J) - 1)

            Next J

            XInterval /= .NSets
            Xrange = Xmax - Xmin

            ' With a spacing of 0.01 and a range of 1.0 across all sets, TinPts = 1.0 / 0.01 + 1 =
            ' 101 grid points.
            .TinPts = CInt(Xrange / XInterval + 1)

            ReDim .TIN(.TinPts - 1, 1)
            ReDim .TINIndex(.MaxCount - 1, .NSets - 1)

            For J = 0 To .TinPts - 1

                ' The grid radii are spread evenly from Xmin to Xmax and rounded to 4 decimals.
                .TIN(J, 0) = RoundedDecimals(Xmin + J * Xrange / (.TinPts - 1), 4)

            Next J

            For J = 0 To .NSets - 1

                K = 0

                For I = 0 To .SetCounts(J) - 1

                    ' K only moves forward within a set, so X must ascend in each set. Any error
                    ' raised while walking the grid ends in the handler below.
                    Do While .TIN(K, 0) < .X(I, J)

                        K += 1

                    Loop

                    If K > 0 Then

                        ' Each point takes the nearer of the two grid radii around it, and a tie
                        ' goes to the upper one.
                        If Abs(.X(I, J) - .TIN(K - 1, 0)) < Abs(.X(I, J) - .TIN(K, 0)) Then

                            .TINIndex(I, J) = K - 1

                        Else

                            .TINIndex(I, J) = K

                        End If

                    Else

                        .TINIndex(I, J) = K

                    End If

                Next I

            Next J

            ReDim .TINSum(.TinPts - 1)
            ReDim .TINSave(.MaxCount - 1, .NSets - 1)

        End With

        Exit Sub

MyHandler:
        MsgBox("Error: " & ErrorToString() & " during TIN setup routine", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, TheProgram)

    End Sub

    Public Sub DoFitSetup()

        '** Purpose : This routine contains all of the changes of the fitting such as
        '**           changing to/from TIN to RIN or from/to single fit parameters.
        '**           It is called with the changing of the number of species in a
        '**           model or the change to the fitting flags for TIN or RIN so it takes
        '**           care of many setup functions.
        '** Inputs : None
        '** Returns : None
        '** Calls : EstablishLabels, SetScaleTable, SetupRIN, SetupTIN, SetParmBounds,
        '**         CalcInitialGuesses, DoConstraint
        '** Called by : WBFit.InitFitVariables, ApproachParms.frmApproach_Load, SetFitForm,
        '**           frmGlobal.chkDeltaC, SetGlobalParams
        '** Error handlers : None

        Dim I, N As Integer

        '** Setup all of the labels and the scale table.
        EstablishLabels()
        SetScaleTable()

        With gfitCurrentFit

            '** Determine if a post-calculation will be necessary.
            .DoPostCalc = (.DoTIN Or .DoRIN)

            '** Set up the TIN and RIN if necessary
            If .DoTIN And Not .DoRIN Then

                ' With TIN only, RIN still needs NSets zero entries because ProcessPostCalc adds
                ' RIN(J) to every fitted value whenever TIN is on.
                ReDim .RIN(.NSets - 1)
                If .TIN Is Nothing Then
                    SetupTIN()
                End If

            ElseIf .DoRIN And Not .DoTIN Then

                If .RIN Is Nothing Then

                    SetupRIN()

                End If

                ' With RIN only, a one-point TIN and a full TINIndex are kept so the code that
                ' indexes them still finds both arrays.
                ReDim .TIN(0, 1)
                .TinPts = 1
                '** TIN always has to have an index no matter how few points it has in it.
                ReDim .TINIndex(.MaxCount - 1, .NSets - 1)

            End If

            '** Handle changed data if necessary
            If .IsNewData Then

                '** Set up the parameters for the new data
                SetParmBounds()

                ' This prompt appears once per new data set, because IsNewData is cleared after
                ' it.
                N = MsgBox("Do you want new guesses for the parameters?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, TheProgram)

                If N = MsgBoxResult.Yes Then

                    CalcInitialGuesses()
                    gfrmCurrentfrmMain.AddtoLog("Made new initial guesses for parameters based on an estimated sedimentation coefficient of " & Format(Rounded(CSng(EstimatedS()), 3), "") & " S and a loading concentration of " & Format(Rounded(CSng(EstimatedC()), 3), "") & " " & gfitCurrentFit.ParmUnits(0) & ".")

                End If

                .IsNewData = False

            End If

            '** Setup the parameters map
            If .Parms(18) = 0 Then .Parms(18) = gfitCurrentFit.Data.Scans.Meniscus
            ' As with the meniscus on the line above, a zero cell base counts as unset and is
            ' taken from the scans.
            If .Parms(19) = 0 Then .Parms(19) = gfitCurrentFit.Data.Scans.CellBase

            '** If no old species, means this is the first time and all parameters
            '** that are active should be fitted. If there is a parameter map, subsequent
            '** changes to the model and such will preserve the parameter map and
            '** content.
            If .OldSpecies = 0 Then

                ' On the first setup, all three parameters of every active species are marked -2
                ' so they are fitted.
                For I = 0 To 3 * .NumSpecies - 1

                    .ParmsFitted(I) = NLLSQClass.ParmStatusEnum.NotFittable

                Next I

                If .DoTIN Or .DoRIN Then

                    .ParmsFitted(20) = NLLSQClass.ParmStatusEnum.NotFittable
                    .ParmsFitted(21) = NLLSQClass.ParmStatusEnum.NotFitted

                Else

                    'Version 7.0.1
                    If .Data.DeltaC Then

                        .ParmsFitted(20) = NLLSQClass.ParmStatusEnum.NotFitted
                        .ParmsFitted(21) = NLLSQClass.ParmStatusEnum.NotFittable

                    Else

                        .ParmsFitted(20) = 0
                        .ParmsFitted(21) = NLLSQClass.ParmStatusEnum.NotFitted

                    End If

                End If

            End If

            If .FuncType = 2 Then
                .ParmsFitted(18) = 0
            End If

            ' With FuncType 4, a negative cell base entry becomes -1 and a non-negative one is
            ' kept. Every other type marks it -2.
            If .FuncType = 4 Then

                If .ParmsFitted(19) < 0 Then .ParmsFitted(19) = NLLSQClass.ParmStatusEnum.NotFitted

            Else

                .ParmsFitted(19) = NLLSQClass.ParmStatusEnum.NotFittable

            End If

            If .Data.Scans.Fluorescence Or .Data.Scans.Interference Then

                ' Fluorescence and interference data mark slot 3*MaxSpecies+3 as -2, and other
                ' data mark it as -1.
                .ParmsFitted(3 * .MaxSpecies + 3) = NLLSQClass.ParmStatusEnum.NotFittable

            Else

                .ParmsFitted(3 * .MaxSpecies + 3) = NLLSQClass.ParmStatusEnum.NotFitted

            End If

            ' Raising OldSpecies to 1 makes the loop below start at species 1 on the first setup.
            If gfitCurrentFit.OldSpecies = 0 Then gfitCurrentFit.OldSpecies = 1

            '** If the number of species has changed, then set up a new parameter optimization
            '** procedure.
            If gfitCurrentFit.NumSpecies <> gfitCurrentFit.OldSpecies Then .FunctionComputed = False : .FitCompleted = False

            ' Only species from OldSpecies to NumSpecies are visited, so this loop does nothing
            ' when the species count has dropped.
            For I = gfitCurrentFit.OldSpecies To gfitCurrentFit.NumSpecies

                If .ParmsFitted(3 * (I - 1)) = NLLSQClass.ParmStatusEnum.NotFittable Then .ParmsFitted(3 * (I - 1)) = (3 * (I - 1))
                If .ParmsFitted(1 + 3 * (I - 1)) = NLLSQClass.ParmStatusEnum.NotFittable Then .ParmsFitted(1 + 3 * (I - 1)) = (1 + 3 * (I - 1))
                If .ParmsFitted(2 + 3 * (I - 1)) = NLLSQClass.ParmStatusEnum.NotFittable Then .ParmsFitted(2 + 3 * (I - 1)) = (2 + 3 * (I - 1))

                ' Values below ln(0.0005), about -7.6, are raised to that floor.
                If .Parms(3 * I) < Log(0.0005) Then .Parms(3 * I) = Log(0.0005)

            Next I

            If gfitCurrentFit.NumSpecies < gfitCurrentFit.MaxSpecies Then

                ' Species above NumSpecies go back to -2, so they receive fresh positions if they
                ' are added again.
                For I = gfitCurrentFit.MaxSpecies To gfitCurrentFit.NumSpecies + 1 Step -1

                    .ParmsFitted(3 * (I - 1)) = NLLSQClass.ParmStatusEnum.NotFittable
                    .ParmsFitted(1 + 3 * (I - 1)) = NLLSQClass.ParmStatusEnum.NotFittable
                    .ParmsFitted(2 + 3 * (I - 1)) = NLLSQClass.ParmStatusEnum.NotFittable

                Next I
            End If
            gfitCurrentFit.OldSpecies = gfitCurrentFit.NumSpecies

            '** Initialize the parameters fitted and map to 0 if they have not
            '** yet been set.

            If .ParmsFitted(0) = NLLSQClass.ParmStatusEnum.NotFittable Then
                .ParmsFitted(0) = 0
                .ParmsFitted(1) = 0
                .ParmsFitted(2) = 0
            End If

            For I = 0 To gfitCurrentFit.MaxSpecies - 1
                ' Linked parameters marked -3 are released here before the active constraints mark
                ' them again below. A constraint that has been removed therefore no longer holds
                ' its parameter.
                If .ParmsFitted(3 * I + 1) = NLLSQClass.ParmStatusEnum.GeneralConstraint Then .ParmsFitted(3 * I + 1) = 0
                If .ParmsFitted(3 * I + 2) = NLLSQClass.ParmStatusEnum.GeneralConstraint Then .ParmsFitted(3 * I + 2) = 0
            Next I

            If (gfitCurrentFit.DoConstraints And 1) <> 0 Then

                For I = 1 To gfitCurrentFit.NumSConstraints

                    ' Linked and LinkedTo are 1-based species numbers. Only the s slot (offset 1)
                    ' of the linked species is marked -3, and its partner's slot is set to 0.
                    .ParmsFitted(3 * (gfitCurrentFit.SConstraints(I - 1).Linked - 1) + 1) = -3
                    .ParmsFitted(3 * (gfitCurrentFit.SConstraints(I - 1).LinkedTo - 1) + 1) = 0

                Next I

            End If

            If (gfitCurrentFit.DoConstraints And 2) <> 0 Then

                For I = 1 To gfitCurrentFit.NumMConstraints

                    ' The same rule applies to m constraints, which use offset 2 of each species.
                    .ParmsFitted(3 * (gfitCurrentFit.MConstraints(I - 1).Linked - 1) + 2) = -3
                    .ParmsFitted(3 * (gfitCurrentFit.MConstraints(I - 1).LinkedTo - 1) + 2) = 0

                Next I

            End If

            ' SetParmsFitted and SetParmsMap run only after every entry above is final, and
            ' constraint cleanup runs after them.
            .SetParmsFitted()
            .SetParmsMap()

            If .DoConstraints <> 0 Then

                '** Remove any unusable parameter constraints from the current constraints.
                DoConstraint()

            End If

            .DoingFit = False

            ' InitFitVariables and InitFitArrays run last, after the map is set.
            .InitFitVariables()
            .InitFitArrays()
            .FitCompleted = False

        End With

    End Sub

    Public Sub SetMeniscus()

        '** Purpose : This routine uses the current set of scans and determines
        '**           the position of the meniscus in the scans.  It is called
        '**           by the frmBoundaryScans.
        '** Accepts : None
        '** Returns : None
        '** Calls : GetRawSet, Rounded
        '** Called by : The Meniscus Setup Browse Button
        '** Error handlers : Any error messages the program can report -- error "ERR" and
        '**                  error number -- to the screen.

        Dim I, MaxI As Integer
        Dim J, JMin As Integer
        Dim Counter As Integer
        Dim K As Integer
        Dim MaxC, MinC, M, TestM As Single
        Dim UpperR As Single
        Dim FirstTime As Boolean
        Dim Pts, ScanNo As Integer
        Dim Sum, Xt(), SameM As Single
        Dim MatchCounter As Integer

        MaxC = CSng(1.0E+38)
        MinC = -1.0E+38
        ' The absorbance and interference searches look only at radii above 5.82 within the first
        ' quarter of the points.
        M = 5.82

        On Error GoTo MyHandler

        ' Once a meniscus has been set, this routine never searches for it again.
        If gscnCurrentScans.MeniscusSet Then

            Exit Sub

        End If

        ' A zero meniscus is read as unset and replaced by a starting value of 6.
        If gscnCurrentScans.Meniscus = 0.0 Then

            gscnCurrentScans.Meniscus = 6

        End If

        '** Find the last calculated scan
        For K = gscnCurrentScans.MaxScans - 1 To 0 Step -1

            ' This stops at the last included scan, which is where the search starts.
            If gscnCurrentScans.ScansIncluded(K) Then Exit For

        Next K

        ScanNo = K

        gscnCurrentScans.GetRawSet(ScanNo, R, AU)
        Pts = gscnCurrentScans.SetPoints(ScanNo)

        Do

            '** Look for the meniscus by calculating a bit of the last
            '**  scan -- this is necessary when loading data from VSM
            '**  that has not been calculated and has the peak at the end.

            If gscnCurrentScans.Interference Then

                '** This is used to deal with the interference data:
                For I = 0 To CInt(Pts / 4)

                    ' For interference data the meniscus is taken at the lowest AU past M.
                    If R(I) > M Then

                        If AU(I) < MaxC Then

                            MaxC = AU(I)
                            MaxI = I

                        End If

                    End If

                Next I

            ElseIf gscnCurrentScans.Fluorescence Then

                '** FLUORESCENCE
                For I = 0 To Pts - 1

                    ' For fluorescence data the first point at a radius of 6 or more is used.
                    If R(I) >= 6 Then

                        MaxI = I

                        Exit For

                    End If

                Next I

            Else

                '** Step 1 - the code to find the meniscus calculates a small
                '**         starting bit of the scan and then ...
                For I = 0 To CInt(Pts / 4)

                    ' For absorbance data the meniscus is taken at the highest AU past M.
                    If R(I) > M Then

                        If AU(I) > MinC Then

                            MinC = AU(I)
                            MaxI = I

                        End If

                    End If

                Next I

            End If

            ' A peak within the first three points is too close to the scan start, so the search
            ' is repeated once from 0.02 past R(0). FirstTime prevents a second retry.
            If (MaxI < 3) And (Not FirstTime) Then

                '** If there aren't at least 3 points between the start of the
                '** scan going back and the meniscus, then we know that the start
                '** point is not far enough away from the meniscus for accurate
                '** recognition.
                M = CType(CType(R(0), Double) + 0.02, Single)
                MinC = -1.0E+38
                FirstTime = True

            Else

                Exit Do

            End If

        Loop

        ' The meniscus comes from the raw X of the last included scan, and absorbance data refine
        ' it from earlier scans below.
        gscnCurrentScans.Meniscus = gscnCurrentScans.RawX(MaxI, ScanNo)

        If Not (gscnCurrentScans.Interference Or gscnCurrentScans.Fluorescence) Then

            ' Xt holds the first peak plus at most one candidate from each earlier scan.
            ReDim Xt(ScanNo + 1)
            Sum = gscnCurrentScans.Meniscus
            Xt(0) = Sum
            Counter = 1
            MaxC = CSng(gscnCurrentScans.Meniscus - 0.02)
            UpperR = MaxC + 0.04
            ' Earlier scans are searched from 20 points before the first peak up to a third of
            ' their points, and only within 0.02 of the first meniscus.
            JMin = MaxI - 20

            If JMin < 0 Then JMin = 0

            For K = ScanNo - 1 To 0 Step -1

                If gscnCurrentScans.ScansIncluded(K) Then

                    ScanNo = K
                    gscnCurrentScans.GetRawSet(K, R, AU)
                    Pts = gscnCurrentScans.SetPoints(ScanNo)

                    MinC = -1.0E+38

                    For J = JMin To CInt(Pts / 3)

                        If R(J) >= MaxC Then

                            If AU(J) > MinC Then

                                MinC = AU(J)
                                MaxI = J

                            End If

                            If R(J) > UpperR Then

                                Exit For

                            End If

                        End If

                    Next J

                    ' Beyond index 1, a peak counts only when it differs by more than 0.2 from the
                    ' mean of the points two places either side. This test uses the absolute
                    ' difference, so a dip also passes, whereas AverageMeniscus accepts only a
                    ' rise. A peak at index 0 or 1 is taken without the test.
                    If MaxI > 1 Then

                        '** Now do some decision making to determine whether the
                        '**  meniscus we just selected is significantly different
                        '**  from what was expected.
                        If Math.Abs(AU(MaxI) - CType((AU(MaxI - 2) + AU(MaxI + 2)) / 2, Single)) > 0.2 Then

                            Xt(Counter) = R(MaxI)
                            Sum += R(MaxI)
                            Counter += 1

                        End If

                    Else
                        Xt(Counter) = R(MaxI)
                        Sum += R(MaxI)
                        Counter += 1

                    End If

                End If

            Next K

            ' Candidates more than 0.004 from the mean are dropped and the rest are averaged. For
            ' example, 5.900, 5.902, 5.901 and 5.912 have a mean of 5.90375, so 5.912 is dropped
            ' and the meniscus becomes 5.901.
            SameM = Sum / Counter
            For I = 0 To Counter - 1

                If Math.Abs(Xt(I) - SameM) < 0.004 Then

                    TestM += Xt(I)
                    MatchCounter += 1

                Else

                End If
            Next I

            Dim AvgRes As Single
            AvgRes = TestM / MatchCounter
            If MatchCounter > 0 Then
                Dim m3 As Single
                m3 = TestM / MatchCounter
                AvgRes = m3
                'This is a strong indication of a true meniscus position. Set it
                gscnCurrentScans.Meniscus = Rounded(AvgRes, 5)
            End If

        End If

        Exit Sub

MyHandler:
        MsgBox("Error: " & ErrorToString() & " during meniscus location routine", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, TheProgram)

    End Sub

    Public Sub SetModel(ByVal FromButtons As Boolean)

        '** Purpose : This is a gigantic setup routine that sets up
        '**           all variables involved in a switch between
        '**           function types or model changes.
        '** Returns : Nothing
        '** Calls : EstablishLabels, SetParmFormats, SetScaleTable, SetParmBounds, SetYLabel,
        '**         CreateDataSet
        '** Called by : mnuModel.DropDownOpened, mnuFitFunc.Click

        '**      The following code continues to be confusing. The idea is to matain the dervied
        '** parameters by making the changes above and below thier source parameters.

        Dim ParmDiff As Integer
        Dim Tmp As Integer
        Dim J, K, L As Integer
        Dim I As Short

        ' ModelEstablished stays False until the new model is fully set up.
        gfrmCurrentfrmMain.Fit.ModelEstablished = False

        '** Store the parameters before the change
        J = CInt(gfitCurrentFit.DoTIN)
        ' Like J above, these hold CInt of a Boolean, which is -1 for True and 0 for False.
        K = CInt(gfitCurrentFit.DoRIN)
        L = CInt(gfitCurrentFit.DoMW)
        ParmDiff = CInt(gfitCurrentFit.Data.DeltaC)
        Tmp = gfitCurrentFit.FuncType

        If FromButtons Then

            gfitCurrentFit.DoTIN = gfrmCurrentfrmMain.chkTIN.Checked
            gfitCurrentFit.DoRIN = gfrmCurrentfrmMain.chkRIN.Checked

        End If

        '** Place the new parameters
        If gfitCurrentFit.NumSpecies = 0 Then gfitCurrentFit.NumSpecies = 1
        gfrmCurrentfrmMain.Fit.ModelNumber = gfitCurrentFit.NumSpecies
        'Version 7.0
        MaxModels = gfitCurrentFit.MaxSpecies

        '** Move all of this to the top so that EstablishLabels has the correct new
        '** readings for FuncType -- 11/28/00
        EstablishLabels()
        SetParmFormats()

        ReDim ModelNames(MaxModels - 1)

        ' There is one name for each possible species count. A FuncType outside 1 to 4 leaves only
        ' the species-count part of the name.
        For I = 0 To CShort(MaxModels - 1)

            ModelNames(I) = Format(CInt(I + 1), "") & " species fit, "

            Select Case gfitCurrentFit.FuncType

                Case 1

                    ModelNames(I) &= "MFM function"

                Case 2

                    ModelNames(I) &= "Synthetic boundary function"

                Case 3

                    ModelNames(I) &= "Behlke boundary function"

                Case 4

                    ModelNames(I) &= "Behlke function with cell base"

            End Select

        Next I

        ' NumSpecies must not exceed MaxSpecies, or this index falls outside ModelNames.
        gfitCurrentFit.TheFitLabel = ModelNames(gfrmCurrentfrmMain.Fit.ModelNumber - 1)

        SetScaleTable()

        SetParmBounds()

        SetYLabel()

        '** If the V-bar option is being turned on or off, make corresponding
        '** transformations on the parameters.
        If L <> CInt(gfitCurrentFit.DoMW) Then

            For I = 0 To CShort(gfitCurrentFit.MaxSpecies - 1)

                If gfitCurrentFit.Parms((3 * I) + 2) <> 0 Then

                    ' Each change of DoMW replaces the third parameter of a species with the
                    ' second divided by it, and a second change restores the value. With 4 and 8
                    ' the slot becomes 0.5, and changing back gives 4 / 0.5 = 8. A zero slot is
                    ' left as it is so nothing is divided by zero.
                    gfitCurrentFit.Parms((3 * I) + 2) = CSng(gfitCurrentFit.Parms((3 * I) + 1) / gfitCurrentFit.Parms((3 * I) + 2))

                End If

            Next I

            gfitCurrentFit.FitCompleted = False

        End If

        If ParmDiff <> CInt(gfitCurrentFit.Data.DeltaC) And gfitCurrentFit.DataLoaded Then

            CreateDataSet(True, True)
            gfitCurrentFit.FunctionComputed = False
            gfitCurrentFit.FitCompleted = False

        End If

        'Need to keep constraints in order
        If ParmDiff <> CInt(gfitCurrentFit.Data.DeltaC) And gfitCurrentFit.Data.DeltaC Then
            gfitCurrentFit.Parms(20) = 0
            gfitCurrentFit.ParmsFitted(20) = NLLSQClass.ParmStatusEnum.NotFitted
        End If

        ' Turning TIN on resets parameters 20 and 21 and their marks to the values DoFitSetup uses
        ' for a first TIN setup.
        If J <> CInt(gfitCurrentFit.DoTIN) And gfitCurrentFit.DoTIN Then
            gfitCurrentFit.Parms(20) = 0
            gfitCurrentFit.ParmsFitted(20) = NLLSQClass.ParmStatusEnum.NotFittable
            gfitCurrentFit.Parms(21) = 0
            gfitCurrentFit.ParmsFitted(21) = NLLSQClass.ParmStatusEnum.NotFitted
        End If

        If CInt(gfitCurrentFit.DoTIN) <> J Or CInt(gfitCurrentFit.DoRIN) <> K Then

            gfitCurrentFit.FitCompleted = False

            gfitCurrentFit.FunctionComputed = False

        End If

        ' J = 0 means TIN was off before, so the data set is rebuilt only when TIN is switched on.
        If gfitCurrentFit.DoTIN And J = 0 And gfitCurrentFit.DataLoaded Then

            CreateDataSet(True, True)

        End If

        ' The cell base mark matches DoFitSetup: -1 for FuncType 4 and -2 otherwise.
        If UBound(gfitCurrentFit.ParmsFitted) = 21 Then

            '** Modifications 7/19/99
            If gfitCurrentFit.FuncType = 4 Then

                gfitCurrentFit.ParmsFitted(19) = NLLSQClass.ParmStatusEnum.NotFitted

            Else

                gfitCurrentFit.ParmsFitted(19) = NLLSQClass.ParmStatusEnum.NotFittable

            End If

        End If

        gfitCurrentFit.SetParmsMap()

        gfrmCurrentfrmMain.Fit.ModelEstablished = True

    End Sub

    Friend Sub AverageMeniscus()

        '** Purpose : This routine looks for the local maxima in a
        '**           set of scans and then uses the average of the
        '**           local maxima to define the meniscus for use
        '**           in locating the meniscus in the calculations.
        '** Returns : Nothing
        '** Calls : GetRawSet
        '** Called by : frmBoundaryScans.mnuAverage_Click

        Dim C As Single
        Dim JSum, Tmp, M, SameM As Single
        Dim I, J, JMax As Integer
        Dim JLast, JMin, Pts As Integer
        Dim Sum, Xt() As Single
        Dim A As Integer
        Dim Counter As Integer

        ' The search window runs 0.02 either side of the current meniscus.
        M = CType(gscnCurrentScans.Meniscus - 0.02, Single)
        C = CType(M + 0.04, Single)

        '** Find the last calculated scan
        For I = gscnCurrentScans.MaxScans - 1 To 0 Step -1

            If gscnCurrentScans.ScansIncluded(I) Then Exit For

        Next I
        JLast = I

        gscnCurrentScans.GetRawSet(JLast, R, AU)
        Pts = gscnCurrentScans.SetPoints(JLast)

        For J = 0 To Pts - 1

            If R(J) >= gscnCurrentScans.Meniscus Then

                Exit For

            End If

        Next J

        JMax = J
        ' Each scan is searched from 20 points before the first point at or past the current
        ' meniscus, up to a third of its points.
        JMin = JMax - 20
        If JMin < 0 Then JMin = 0

        ReDim Xt(JLast + 1)
        Counter = 0

        For I = JLast To 0 Step -1

            If gscnCurrentScans.ScansIncluded(I) Then

                ' The last scan's data are already loaded, so only earlier scans are fetched here.
                If I < JLast Then

                    '** Scan(,0) is the meniscus.
                    gscnCurrentScans.GetRawSet(I, R, AU)
                    Pts = gscnCurrentScans.SetPoints(I)

                End If

                '** This logic insures that the meniscus data point is the highest
                '**  point in the set of data points that lie within 0.02 of the
                '**  original meniscus.
                JSum = -1.0E+38

                For J = JMin To CInt(Pts / 3)

                    If R(J) >= M Then

                        If AU(J) > JSum Then

                            JSum = CType(AU(J), Single)
                            JMax = J

                        End If

                        If R(J) > C Then

                            Exit For

                        End If

                    End If

                Next J

                '** Now do some decision making to determine whether the
                '**  meniscus we just selected is significantly different
                '**  from what was expected.
                If JMax > 1 Then

                    ' A peak counts only when it rises more than 0.2 above the mean of the points
                    ' two places either side.
                    If AU(JMax) - CType((AU(JMax - 2) + AU(JMax + 2)) / 2, Single) > 0.2 Then

                        Xt(Counter) = R(JMax)
                        Sum += R(JMax)
                        Counter += 1

                    End If

                Else

                    Xt(Counter) = R(JMax)
                    Sum += R(JMax)
                    Counter += 1

                End If

            End If

        Next I

        ' If no scan is accepted, Counter is 0 and the Single division gives NaN instead of an
        ' error. No candidate is then compared, and the message below is shown.
        SameM = CType(Sum / Counter, Single)
        For J = 0 To Counter - 1

            ' This applies the same 0.004 outlier rule as SetMeniscus.
            If Math.Abs(Xt(J) - SameM) < 0.004 Then

                Tmp += Xt(J)
                A += 1

            Else

            End If

        Next J

        '** Calculate the meniscus
        If A > 0 Then

            Dim AvgRes, m3 As Single

            '** With more than one distinct meniscus, just find the
            '**   average.
            m3 = Tmp / A
            AvgRes = m3
            gscnCurrentScans.Meniscus = Rounded(AvgRes, 5)

        Else

            '** If we couldn't find a meniscus, then we just hope
            '**  the initial estimate worked.
            MsgBox("Unable to locate meniscus peak, leaving position unchanged.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, TheProgram)

        End If

    End Sub

End Module
