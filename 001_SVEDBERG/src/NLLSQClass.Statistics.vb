' Computes fit-quality statistics for the nonlinear least-squares class and draws residual
' graphics for it. Residuals from CalcResiduals feed three consumers: the colour-band residual
' plot, the runs test in CalcZ and the histogram test in CalcH. CalcH also needs a nonzero RMS
' first, for example from CalcRMS, because its expected counts are scaled by it. SetParmsFitted
' and SetParmsMap turn the ParmsFitted flags into consecutive indices and a reverse map. The
' NParms count that SetParmsMap leaves is what GetNDF and CalcDesiredF use.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Math
Partial Public Class NLLSQClass
	
	Dim crlf As String = ControlChars.CrLf
	
	
	Public NoStartParms As Boolean = True
	
	Public BootstrapRounds As Integer = 200
	Public MonteCarloRounds As Integer = 200
	
	''' <summary>
	''' XScaleFactor multiplies every X value placed on the residual bitmap, and YScaleFactor
	''' multiplies RMS when that plot's half range is worked out.
	''' </summary>
	Public XScaleFactor As Single = 1
	Public YScaleFactor As Single = 1
	
	Public HighCorrelation As Single = 0.97!
	Public VeryHighCorrelation As Single = 0.99!
	
	
	''' <summary>
	''' Default colour full scale for the residual bitmap; BitMapResidualScale starts from it and
	''' can be changed per instance.
	''' </summary>
	Private Const BitMapResidualFullScale As Single = 0.032
	Public BitMapResidualScale As Single = BitMapResidualFullScale
	
	
	''' <summary>
	''' Sets matching symmetric left and right Y ranges for a residual graph from the current fit's
	''' RMS, which here divides by NPts - NParms rather than by NPts as CalcRMS does; any runtime
	''' error is skipped over.
	''' </summary>
	Private Sub SetResidualYScale(ByRef Pesgo1 As MyControls.MyPesgo)
		
		On Error Resume Next
		
		Dim exp As Integer
		Dim mant As Integer
		Dim label As Single
		Dim fit1 As WBFit
		
		fit1 = gfitCurrentFit
		
		If (fit1.IsWeighted) Then
			fit1.RMS = Sqrt(fit1.SSQUnWeighted / (fit1.NPts - fit1.NParms))
		Else
			fit1.RMS = Sqrt(fit1.SSQ / (fit1.NPts - fit1.NParms))
		End If
		
		'force rms to tenth
		
		If fit1.RMS = 0 Then fit1.RMS = 0.1
		' A NaN RMS, as from 0/0 when NPts equals NParms, becomes 1, so the logarithm below always
		' gets a positive argument.
		If Double.IsNaN(fit1.RMS) Then fit1.RMS = 1
		
		
		'calculate range for graph from rms
		
		label = Abs(fit1.RMS * fit1.YScaleFactor)
		' Int floors, so exp is the power of ten at or below label: for label 0.0347, Log10 is
		' -1.46, exp is -2 and mant is 3.47 rounded to the Integer 3.
		exp = VB.Int(Log(label) / Log(10.0#))
		mant = label / 10 ^ exp
		
		
		'scale the window so that grid lines appear at these intervals
		Pesgo1.PeGrid.Configure.ManualScaleControlY = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
		Pesgo1.PeGrid.Configure.ManualScaleControlRY = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
		
		Pesgo1.PeGrid.Configure.ManualYAxisTicknLine = True
		Pesgo1.PeGrid.Configure.ManualRYAxisTicknLine = True
		
		
		
		' Continuing the example, the Y range becomes ±0.3 with ticks every 0.06, roughly ten
		' times the RMS rounded to one digit.
		Pesgo1.PeGrid.Configure.ManualMaxY = mant * 10 ^ (exp + 1)
		Pesgo1.PeGrid.Configure.ManualMinY = -Pesgo1.PeGrid.Configure.ManualMaxY
		
		
		Pesgo1.PeGrid.Configure.ManualYAxisLine = Pesgo1.PeGrid.Configure.ManualMaxY
		Pesgo1.PeGrid.Configure.ManualYAxisTick = Pesgo1.PeGrid.Configure.ManualMaxY / 5
		
		Pesgo1.PeGrid.Configure.ManualMaxRY = Pesgo1.PeGrid.Configure.ManualMaxY
		Pesgo1.PeGrid.Configure.ManualMinRY = Pesgo1.PeGrid.Configure.ManualMinY
		Pesgo1.PeGrid.Configure.ManualRYAxisLine = Pesgo1.PeGrid.Configure.ManualYAxisLine
		Pesgo1.PeGrid.Configure.ManualRYAxisTick = Pesgo1.PeGrid.Configure.ManualYAxisTick
		
		fit1 = Nothing
		
	End Sub
	
	''' <summary>
	''' Graph option defaults must be in place before any plotting routine reads GraphOptions.
	''' </summary>
	Public Sub New()
		SetGraphOptionDefaults()
	End Sub
	
	''' <summary>
	''' Paints a 17-step colour key running through blue, green, white and yellow to red, in steps
	''' of 64 per channel.
	''' </summary>
	Public Sub ResidualBitmapLegend(ByRef pict As PictureBox)
		
		Dim i As Integer
		Dim back As Integer
		Dim col As System.Drawing.Color
		
		Dim bitBrash(16) As SolidBrush
		
		Dim dx As Integer
		Dim width As Integer
		
		col = System.Drawing.Color.Black
		
		
		bitBrash(0) = New SolidBrush(System.Drawing.Color.FromArgb(0, 0, 255))
		For i = 1 To 3
			bitBrash(i) = New SolidBrush(System.Drawing.Color.FromArgb(0, 64 * i, 255 - 64 * i))
		Next 
		
		bitBrash(4) = New SolidBrush(System.Drawing.Color.FromArgb(0, 255, 0))
		For i = 1 To 3
			bitBrash(i + 4) = New SolidBrush(System.Drawing.Color.FromArgb(64 * i, 255, 64 * i))
		Next 
		
		bitBrash(8) = New SolidBrush(System.Drawing.Color.FromArgb(255, 255, 255))
		For i = 1 To 3
			bitBrash(i + 8) = New SolidBrush(System.Drawing.Color.FromArgb(255, 255, 255 - 64 * i))
		Next 
		
		bitBrash(12) = New SolidBrush(System.Drawing.Color.FromArgb(255, 255, 0))
		For i = 1 To 3
			bitBrash(i + 12) = New SolidBrush(System.Drawing.Color.FromArgb(255, 255 - 64 * i, 0))
		Next 
		
		bitBrash(16) = New SolidBrush(System.Drawing.Color.FromArgb(255, 0, 0))
		
		
		
		' For a 180-pixel box, width is 10, dx 15 and back 5, so the boxes sit at y = 5, 15, …
		' 165, each 15 wide and 10 tall.
		width = pict.Height / 18
		dx = 1.5 * width
		back = width / 2
		
		Dim g As Graphics
		g = pict.CreateGraphics
		
		' Drawing in reverse puts red (index 16) at the top; each brush is disposed right after
		' its box is filled.
		For i = 0 To 16
			g.FillRectangle(bitBrash(16 - i), back, back + width * i, dx, width)
			bitBrash(16 - i).Dispose()
		Next 
	End Sub
	
	
	
	
	''' <summary>
	''' Plots every data set as one horizontal row of colour cells whose colour is that point's
	''' residual, with a 17-row colour table beside it; FullScale zero selects a default range of
	''' ±0.048.
	''' </summary>
	Public Sub ResidualPlotBitmap(ByVal FullScale As Single, ByVal XLabel As String, ByVal Title As String, ByRef Pesgo1 As MyControls.MyPesgo)
		
		On Error GoTo bandsError
		
		CalcResiduals(False)
		
		
		'these should all be single
		Dim residual As Single
		Dim xVal As Single
		Dim lowerLimit As Single
		Dim upperLimit As Single
		Dim yMax As Single
		Dim XMin As Single
		Dim HalfRange As Single
		
		Dim i As Integer
		Dim j As Integer
		Dim t As Integer
		Dim tSet As Integer
		Dim GrafPt As Integer
		
		Dim GrafXval() As Single
		Dim GrafYval() As Single
		Dim GrafZval() As Single
		
		
		'calculate RMS
		
		If RMS = 0 Then
			Dim sumResid As Single
			
			GrafPt = 0
			For j = 0 To NSets - 1
				For i = 0 To SetCounts(j) - 1
					' Points whose X equals -3.4E+38 are left out of the sum and of the count.
					If gfitCurrentFit.X(i, j) <> -3.4E+38! Then
						sumResid = sumResid + Resid(i, j) ^ 2
						GrafPt = GrafPt + 1
					End If
				Next 
			Next 
			
			' This fallback RMS divides by the number of points counted, with no
			' degrees-of-freedom correction.
			RMS = Sqrt(sumResid / GrafPt)
		End If
		
		'set as many defaults as you can
		
		SetGraphDefaults(Pesgo1)
		
		
		'find the XMax
		
		For j = 0 To NSets - 1
			
			' XMin starts at zero and only moves down, so the tracked range always includes zero.
			lowerLimit = 1.0E+38
			upperLimit = -1.0E+38
			For i = 0 To SetCounts(j) - 1
				xVal = gfitCurrentFit.X(i, j)
				If xVal < lowerLimit Then lowerLimit = xVal
				If xVal > upperLimit Then upperLimit = xVal
				
			Next 
			
			lowerLimit = XScaleFactor * lowerLimit
			If lowerLimit < XMin Then XMin = lowerLimit
			upperLimit = XScaleFactor * upperLimit
			If upperLimit > yMax Then yMax = upperLimit
			
			
		Next 
		
		
		'title the x-axis
		
		With Pesgo1
			.PeString.XAxisLabel = XLabel
			.PeString.MainTitle = Title
			
			'calculate the range of the graph
			If RMS = 0 Then
				HalfRange = 1
			Else
				HalfRange = Abs(RMS * YScaleFactor)
			End If
		End With
		
		t = CShort(NSets)
		tSet = 1
		
		
		'this is the maximum number of points for ANY subset
		
		Pesgo1.PeData.Points = MaxCount
		Pesgo1.PeData.Subsets = t
		
		ReDim GrafZval(MaxCount * t - 1)
		ReDim GrafXval(MaxCount * t - 1)
		ReDim GrafYval(MaxCount * t - 1)
		
		With Pesgo1
			
			.PePlot.Method = Gigasoft.ProEssentials.Enums.SGraphPlottingMethod.ContourColors
			
			.PeLegend.ContourStyle = True
			
			.PeLegend.Location = Gigasoft.ProEssentials.Enums.LegendLocation.Left
			
			'plot the bitmap starting at the top of the graph
			.PeGrid.WorkingAxis = 0
			
			.PeFunction.PartialReinitializeResetImage()
			
			Dim rect As System.Drawing.Rectangle
			Dim nFit As Integer
			
			rect = .PeFunction.GetRectAxis()
			
			' With 5 sets and a 300-pixel axis, nFit is Fix(8) + 1 = 9 and AxisSizeY is 4500 / 300
			' = 15; an axis shorter than the set count keeps its size.
			If rect.Height < NSets Then
			ElseIf NSets < 40 Then
				nFit = Fix(40 / NSets) + 1
				
				If nFit > 1 Then
					.PeGrid.Option.AxisSizeY = (100 * nFit * NSets) / rect.Height
				End If
			Else
				.PeGrid.Option.AxisSizeY = (100 * NSets) / rect.Height
			End If
			
			.PeFunction.PartialReinitializeResetImage()
			rect = .PeFunction.GetRectAxis()
			' Centres the resized axis vertically, e.g. (100 - 15) / 2 = 42.5.
			.PeGrid.Option.AxisLocationY = (100 - .PeGrid.Option.AxisSizeY) / 2
			
			
			.PeLegend.Show = False
			.PeGrid.Configure.AutoMinMaxPadding = 0
			.PeColor.BitmapGradientMode = True
			
			
			.PePlot.Allow.ContourColors = True
			.PePlot.Allow.ContourLines = False
			.PePlot.Allow.Line = False
			.PePlot.Allow.Point = False
			.PePlot.Allow.Bar = False
			.PePlot.Allow.Area = False
			.PePlot.Allow.Spline = False
			.PePlot.Allow.PointsPlusLine = False
			.PePlot.Allow.PointsPlusSpline = False
			.PePlot.Allow.BestFitCurve = False
			.PePlot.Allow.BestFitLine = False
			.PePlot.Allow.Stick = False
			
			
		End With
		
		SetContoursForResiduals(0, Pesgo1)
		
		'ordinary grid lines get drawn by properly
		'setting AxisLine.  If AxisLine is 0, there will be
		'no grid lines.
		
		Const colorGrad As Double = 0.048
		
		
		With Pesgo1
			.PeGrid.Configure.ManualScaleControlZ = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
			' Both branches give 16 grid steps: 0.048/8 = 0.006 spans ±0.048, and FullScale 0.032
			' gives steps of 0.004.
			If FullScale = 0 Then
				.PeGrid.Configure.ManualMaxZ = colorGrad
				.PeGrid.Configure.ManualMinZ = -colorGrad
				.PeGrid.Configure.ManualZAxisLine = colorGrad / 8
			Else
				.PeGrid.Configure.ManualMaxZ = FullScale
				.PeGrid.Configure.ManualMinZ = -FullScale
				.PeGrid.Configure.ManualZAxisLine = 2 * FullScale / 16
			End If
			'Fix problem with gridline breaks at
			'Z=0.
			'
			.PeGrid.Configure.GridLineMultiples = False
			
			.PeGrid.Option.InvertedYAxis = True
			.PeGrid.Configure.YAxisWholeNumbers = True
			.PeGrid.Option.ShowRYAxis = Gigasoft.ProEssentials.Enums.ShowAxis.ShowAxisNumbering
			
			' Set j sits at Y = -(j + 1), so with the inverted axis set 1 is on top and set t at
			' the bottom.
			.PeGrid.Configure.ManualMaxY = -1
			.PeGrid.Configure.ManualMinY = -t
			.PeGrid.Configure.ManualYAxisLine = CInt(t / 10)
			.PeGrid.Configure.ManualYAxisTick = 1
			
			.PeColor.YAxis = .PeColor.GraphBackGround
			
			.PeGrid.Option.ShowYAxis = Gigasoft.ProEssentials.Enums.ShowAxis.ShowAxisNumbering
		End With
		
		
		For j = 0 To t - 1
			Pesgo1.PeLegend.Location = Gigasoft.ProEssentials.Enums.LegendLocation.Right
			
			If CBool(GraphOptions.ColorsVaried) Then
				Pesgo1.PeColor.ViewingStyle = Gigasoft.ProEssentials.Enums.ViewingStyle.Color
			Else
				Pesgo1.PeColor.ViewingStyle = Gigasoft.ProEssentials.Enums.ViewingStyle.Monochrome
			End If
			
			tSet = j
			
			' Data are laid out flat, each set owning MaxCount slots starting at j * MaxCount.
			GrafPt = j * MaxCount
			
			For i = 0 To SetCounts(tSet) - 1
				
				GrafXval(i + GrafPt) = XScaleFactor * gfitCurrentFit.X(i, tSet)
				
				
				GrafYval(i + GrafPt) = -(j + 1)
				residual = Resid(i, tSet)
				' Clamping just inside the Z limits makes out-of-range residuals take the end
				' colour instead of falling off the scale.
				If residual > Pesgo1.PeGrid.Configure.ManualMaxZ - 0.0001 Then
					residual = Pesgo1.PeGrid.Configure.ManualMaxZ - 0.0001
				End If
				If residual < Pesgo1.PeGrid.Configure.ManualMinZ + 0.0001 Then
					residual = Pesgo1.PeGrid.Configure.ManualMinZ + 0.0001
				End If
				GrafZval(i + GrafPt) = residual
			Next 
			
			'Not necessary, if max set counts = max count
			If Not (SetCounts(tSet) >= MaxCount) Then
				' Shorter sets are padded to MaxCount with their last X and a zero residual so the
				' flat arrays stay rectangular.
				For i = SetCounts(tSet) To MaxCount - 1
					GrafXval(i + GrafPt) = GrafXval(SetCounts(tSet) - 1 + GrafPt)
					GrafYval(i + GrafPt) = -(j + 1)
					GrafZval(i + GrafPt) = 0
				Next 
			End If
		Next 
		
		With Pesgo1.PeAnnotation.Table
			.Working = 0
			.Columns = 2
			.Rows = 17
			
			For i = 0 To 16
				.Type(i, 0) = Gigasoft.ProEssentials.Enums.LegendAnnotationType.ContourColorBox
				If CBool(GraphOptions.ColorsVaried) Then
					.Color(i, 0) = Pesgo1.PeColor.SubsetColors(16 - i)
				Else
					.Color(i, 0) = Pesgo1.PeColor.SubsetShades(16 - i)
				End If
				' Labels count down from ManualMaxZ by one grid step per row, so 17 rows span the
				' whole Z range, e.g. 0.032, 0.028, … -0.032.
				.Text(i, 1) = Format(Pesgo1.PeGrid.Configure.ManualMaxZ - Pesgo1.PeGrid.Configure.ManualZAxisLine * i, "0.000")
				.HotSpot(i, 0) = True
			Next 
			
			.Show = True
			Pesgo1.PeAnnotation.Table.Location = Gigasoft.ProEssentials.Enums.SGraphTALocation.LeftBottomExtern
			.Border = Gigasoft.ProEssentials.Enums.TABorder.SingleLine
		End With
		
		' Each array is passed by its first element together with the total count MaxCount * t, so
		' all three must already be fully filled.
		Gigasoft.ProEssentials.Api.PEvset(Pesgo1.PeSpecial.HObject, 2900, GrafZval(0), MaxCount * t)
		Gigasoft.ProEssentials.Api.PEvset(Pesgo1.PeSpecial.HObject, 2135, GrafXval(0), MaxCount * t)
		Gigasoft.ProEssentials.Api.PEvset(Pesgo1.PeSpecial.HObject, 2140, GrafYval(0), MaxCount * t)
		
		Pesgo1.PeFunction.Reinitialize()
		
		
		AutoscaleXAxis(Pesgo1)
		
		Pesgo1.PeFunction.ReinitializeResetImage()
		
		Pesgo1.Refresh()
		
		System.Array.Clear(GrafXval, 0, GrafXval.Length)
		System.Array.Clear(GrafYval, 0, GrafYval.Length)
		
		Exit Sub
		
bandsError: 
		
		MsgBox("Error during ResidualPlotBitmap routine: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)
		
		
	End Sub
	
	
	''' <summary>
	''' Renumbers the non-negative ParmsFitted entries as 0, 1, 2 … in order and leaves negative
	''' ones alone: {0, -1, 5, 2} becomes {0, -1, 1, 2}.
	''' </summary>
	Public Sub SetParmsFitted()
		
		Dim UBoundParms As Short
		Dim j As Short
		Dim jParms As Short
		
		UBoundParms = MaxParms - 1
		
		jParms = 0
		For j = 0 To UBoundParms
			If ParmsFitted(j) >= 0 Then
				ParmsFitted(j) = jParms
				jParms = jParms + 1
			End If
		Next 
		
	End Sub
	
	''' <summary>
	''' Builds the reverse of ParmsFitted, where ParmsMap(k) is the index of the k-th fitted
	''' parameter, and counts them: {0, -1, 1, 2} gives ParmsMap {0, 2, 3} and NParms 3.
	''' </summary>
	Public Sub SetParmsMap()
		
		Dim UBoundParmsFitted As Integer
		Dim j As Integer
		
		ReDim ParmsMap(TrueMaxParms - 1)
		
		UBoundParmsFitted = UBound(ParmsFitted)
		NParms = 0
		For j = 0 To UBoundParmsFitted
			If ParmsFitted(j) >= 0 Then
				ParmsMap(NParms) = j
				NParms = NParms + 1
			End If
		Next 
		
	End Sub
	
	''' <summary>
	''' Degrees of freedom; zero or negative when there are at least as many parameters as points.
	''' </summary>
	Public Function GetNDF() As Integer
		GetNDF = NPts - NParms
	End Function
	
	
	Public Sub CalcDesiredF()
		
		Dim desF As Single
		Dim prob As Single
		prob = 1 - ConfidenceLevel
		desF = FDISTRIB.CriticalF(prob, NParms, GetNDF())
		
		' If CriticalF returns 3.49 for 2 parameters and 20 degrees of freedom, DesiredF is 1 +
		' 3.49 * 2 / 20 = 1.349.
		DesiredF = 1 + desF * NParms / GetNDF()
		
	End Sub
	
	''' <summary>
	''' Recomputes SSQ first when FunctionComputed is false; a weighted fit uses the unweighted sum
	''' so RMS stays in data units.
	''' </summary>
	Public Sub CalcRMS()
		
		If Not FunctionComputed Then CalcSSQ()
		
		If CBool(IsWeighted) Then
			RMS = Sqrt(SSQUnWeighted / NPts)
		Else
			RMS = Sqrt(SSQ / NPts)
		End If
		
	End Sub
	
	''' <summary>
	''' A residual of exactly zero counts as positive, since only Sign = -1 counts as negative.
	''' </summary>
	Public Sub CalcZ()
		
		Dim P As Long
		Dim M As Long
		Dim R As Long
		
		Dim i As Integer
		Dim j As Integer
		
		Dim Expectation As Single
		Dim Variance As Single
		
		
		'   Calculate Expectation (Mean) by calculating P, M, and r
		'   Total # of positive residuals = P; total # of negative = m;
		'   number of runs R.  All calcs must be carried out for each
		'   set of points.
		
		If Resid Is Nothing Then CalcResiduals(False)
		
		
		
		For j = 0 To NSets - 1
			For i = 0 To SetCounts(j) - 1
				
				'Start with spt = 0.  Don't want to mix
				'points from one set with another
				If i = 0 Then
					R = R + 1
					If Sign(Resid(i, j)) <> -1 Then
						P = P + 1
					Else
						M = M + 1
					End If
				Else
					' R counts runs: the first point of each set starts one, and each sign change
					' between neighbours in the same set starts another. The last point of one set
					' is never compared with the first point of the next.
					If Sign(Resid(i, j)) <> -1 And Sign(Resid(i - 1, j)) <> -1 Then
						P = P + 1
						
					ElseIf Sign(Resid(i, j)) <> -1 And Sign(Resid(i - 1, j)) = -1 Then
						P = P + 1
						R = R + 1
					ElseIf Sign(Resid(i, j)) = -1 And Sign(Resid(i - 1, j)) <> -1 Then
						R = R + 1
						M = M + 1
					Else
						M = M + 1
					End If
				End If
			Next 
		Next 
		
		
		' Signs + + - + in one set give P = 3, M = 1 and R = 3, so Expectation = 2.5, Variance =
		' 12 / 48 = 0.25 and ZScore = |3 - 2.5| / 0.5 = 1.
		Expectation = (2! * P * M / (P + M)) + 1
		Variance = 2! * P * M * (2! * P * M - P - M) / ((P + M) ^ 2 * (P + M - 1))
		
		ZScore = Abs((R - Expectation) / Sqrt(Variance))
		
	End Sub
	
	''' <summary>
	''' Bins the residuals into a histogram, builds normal-curve counts from RMS and sets HScore;
	''' Bars returns the count of bins used.
	''' </summary>
	Public Sub CalcH(ByRef Bars As Integer)
		
		Dim i As Integer
		Dim j As Integer
		Dim n As Integer
		Dim rMax As Single
		Dim MaxFreq As Integer
		Dim MaxBar As Integer
		Dim Width As Single
		
		Dim ExpectedExpectedResidualFrequency As Double '25-Aug-2009
		Dim ExpectedExpectedSquared As Double


		Dim OptimizeBarSize As Boolean = True
		
		
		If Bars > 9 Then
			' This gives Bars rounded down to an even count and turns off the bin-size search, so a
			' caller asking for 10 or more bars gets that many.
			MaxFreq = 2 * (Bars \ 2)
			OptimizeBarSize = False
			
		Else
			MaxFreq = 200
		End If
		
		
		If Resid Is Nothing Then CalcResiduals(False)
		
		For j = 0 To NSets - 1
			For i = 0 To SetCounts(j) - 1
				If Abs(Resid(i, j)) > rMax Then
					rMax = Abs(Resid(i, j))
				End If
			Next 
		Next 
		
		' rMax is the largest absolute residual, so bins span -rMax to +rMax.
		ResidualHistogramScale = rMax
		
		' Starting from 200 bins, the loop shrinks the count by a factor of 1.5 (down to 10 bins,
		' the least count) or doubles it until the tallest bar holds 400 to 1200 residuals. For
		' example, 200 becomes 132, then 88: the count stays even, as the mirrored expected
		' counts below need.
		Do 
			
			ReDim ResidualFrequencies(MaxFreq - 1)
			Width = 2 * rMax / MaxFreq
			
			For j = 0 To NSets - 1
				For i = 0 To SetCounts(j) - 1
					
					' With rMax 1 and 200 bins, Width is 0.01; a residual of exactly +1 gives n =
					' 200, clamped into the last bin.
					n = CInt(Fix((Resid(i, j) + rMax) / Width))
					If n > MaxFreq - 1 Then
						n = MaxFreq - 1
					ElseIf n < 0 Then 
						n = 0
					End If
					ResidualFrequencies(n) = ResidualFrequencies(n) + 1
					
				Next 
			Next 
			
			If Not OptimizeBarSize Then Exit Do
			
			MaxBar = 0
			For i = 0 To MaxFreq - 1
				If ResidualFrequencies(i) > MaxBar Then MaxBar = ResidualFrequencies(i)
			Next 
			
			If MaxBar < 400 AndAlso MaxFreq > 10 Then
				MaxFreq = 2 * (MaxFreq \ 3)
			ElseIf MaxBar > 1200 Then 
				MaxFreq = 2 * MaxFreq
			Else
				Exit Do
			End If
		Loop 
		
		Bars = MaxFreq
		
		ReDim ExpectedResidualFrequencies(MaxFreq - 1)
		For i = 0 To MaxFreq / 2 - 1
			' Bin i above the centre gets NPts times the normal probability between i and i + 1
			' bin widths in RMS units, and the bin mirrored below the centre gets the same value.
			ExpectedResidualFrequencies(i + MaxFreq / 2) = NPts * NormalProbability(i * Width / RMS, (i + 1) * Width / RMS)
			ExpectedResidualFrequencies(MaxFreq / 2 - i - 1) = ExpectedResidualFrequencies(i + MaxFreq / 2)
		Next 
		
		
		For i = 0 To MaxFreq - 1
			
			ExpectedExpectedResidualFrequency = ExpectedExpectedResidualFrequency + (ResidualFrequencies(i) - ExpectedResidualFrequencies(i)) ^ 2

            '25-Aug-2009
            'recalc HScore correctly
            ExpectedExpectedSquared = ExpectedExpectedSquared + ExpectedResidualFrequencies(i) ^ 2


        Next i
		
        ' HScore is the sum of squared observed-minus-expected differences over the sum of squared
        ' expected counts, so 0 means an exact match.
        HScore = ExpectedExpectedResidualFrequency / ExpectedExpectedSquared
		
	End Sub
	
	''' <summary>
	''' Integrates the standard normal density from sigma1 to sigma2 by the trapezoid rule over 20
	''' equal steps; 0 to 1 gives about 0.341.
	''' </summary>
	Public Function NormalProbability(ByVal sigma1 As Single, ByVal sigma2 As Single) As Single
		
		'numerical probability of a particular range of
		'residuals in a normal (gaussian) distribution
		
		Dim numSub As Integer
		Dim normalInt As Single
		Dim i As Integer
		Dim P As Single
		
		Dim numSq2PI As Double = Sqrt(2 * PI)
		
		numSub = 20
		P = (sigma2 - sigma1) / numSub
		
		For i = 0 To numSub
			normalInt = sigma1 + i * P
			If i = 0 Or i = numSub Then
				' End points carry half weight and inner points full weight, as the trapezoid rule
				' needs.
				NormalProbability = NormalProbability + 0.5 * Exp(-normalInt * normalInt / 2)
			Else
				NormalProbability = NormalProbability + Exp(-normalInt * normalInt / 2)
			End If
		Next 
		
		'add 1/2 y0 and 1/2 yn
		NormalProbability = NormalProbability * P / numSq2PI
		
		
	End Function
End Class
