' Draws the current fit's residuals in two ways and releases fit arrays. The bitmap routine draws
' a contour-colour map with one row per scan, and the 3D routine draws the same values as a
' surface. Each plot routine recomputes residuals, fills in RMS if it is still zero, and lays
' every set out as MaxCount points in flat arrays. It clamps each residual just inside a symmetric
' scale, builds a 17-row colour legend and passes the arrays to the chart through PEvset. RMS and
' BitMapResidualScale are class state: whichever plot first sets them fixes the values later calls
' reuse, and the two clear routines drop the arrays the plots read.
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Math
Imports SVEDBERG.Math_routines
Imports SVEDBERG.Fitting_routines
Imports SVEDBERG.Graphing
Imports SVEDBERG.General_utilities
Imports SVEDBERG.Double_Arrays
Imports SVEDBERG.Single_Arrays
Imports SVEDBERG.Integer_Arrays
Imports SVEDBERG.String_Arrays
Imports Gigasoft.ProEssentials.Enums

Partial Public Class NLLSQClass

   ''' <summary>
   ''' Three-dimensional work array of the class; ClearArrays and ClearFitArrays both set it to
   ''' Nothing.
   ''' </summary>
   Friend DER(,,) As Double


   ''' <summary>
   ''' Fills a contour chart in which residuals are the colour value, scaled X runs across and each
   ''' scan is one row, with scan 1 at the top.
   ''' </summary>
   Public Sub ResidualPlotBitmap2(ByVal XLabel As String, ByVal Title As String, ByRef Pesgo1 As MyControls.MyPesgo)
      'makes a bitmap of the residuals; X axis is number of X data points
      'Y axis is set number

      On Error GoTo err_handler

      ' Called before any Resid value is read by the RMS sum or the fill loop below.
      CalcResiduals(False)

      Dim thisfit, nbr_sets As Integer
      Dim j, i, s, t As Integer
      Dim sumsquares, Xval, XMin, XMax, XValMin, XValMax As Single
      Dim fres As Single
      Dim dummy As System.Drawing.Rectangle
      Dim Xarray(), Yarray(), Zarray() As Single

      thisfit = 0                 'fit number in NLLSQ plot list

      ' RMS is only computed when still zero, over points whose X is not the -3.4E+38F marker; for
      ' two counted residuals of 3 and 4 it is Sqrt(25 / 2), about 3.54.
      If RMS = 0 Then
         j = 0
         For s = 0 To NSets - 1
            For i = 0 To SetCounts(s) - 1
               If Whole_boundary.gfitCurrentFit.X(i, s) <> -3.4E+38F Then
                  sumsquares = sumsquares + Resid(i, s) ^ 2
                  j = j + 1
               End If
            Next i
         Next s
         RMS = Sqrt(sumsquares / j)
      End If

      Call SetGraphDefaults(Pesgo1)
      ' Finds each set's X extremes, scales them by XScaleFactor and keeps running extremes that
      ' start at zero; when the loop ends s equals NSets, which the axis setup below relies on.
      For s = 0 To NSets - 1
         XMin = 1.0E+38
         XMax = -1.0E+38
         For i = 0 To SetCounts(s) - 1
            Xval = Whole_boundary.gfitCurrentFit.X(i, s)
            If Xval < XMin Then XMin = Xval
            If Xval > XMax Then XMax = Xval
         Next i
         XMin = XMin * XScaleFactor
         If XMin < XValMin Then XValMin = XMin
         XMax = XScaleFactor * XMax
         If XMax > XValMax Then XValMax = XMax
      Next s
      Pesgo1.PeString.XAxisLabel = XLabel
      Pesgo1.PeString.MainTitle = Title
      nbr_sets = NSets
      t = 1

      'set up for bitmap
      Pesgo1.PeData.Points = MaxCount
      Pesgo1.PeData.Subsets = nbr_sets
      ReDim Yarray(MaxCount * nbr_sets - 1)
      ReDim Zarray(MaxCount * nbr_sets - 1)
      ReDim Xarray(MaxCount * nbr_sets - 1)
      Pesgo1.PePlot.Method = SGraphPlottingMethod.ContourColors
      Pesgo1.PeLegend.ContourStyle = True
      Pesgo1.PeGrid.WorkingAxis = 0
      Pesgo1.PeFunction.PartialReinitializeResetImage()
      dummy = Pesgo1.PeFunction.GetRectAxis()

      'by default have the bitmap 92% size for 3D plot clearance
      Pesgo1.PeGrid.Option.AxisSizeY = 92
      ' The image is reset again after changing AxisSizeY so the new size applies before the axis
      ' rectangle is read.
      Pesgo1.PeFunction.PartialReinitializeResetImage()
      dummy = Pesgo1.PeFunction.GetRectAxis()
      ' Centres the shrunken plot vertically: with size 92 the offset is (100 - 92) / 2 = 4.
      Pesgo1.PeGrid.Option.AxisLocationY = (100 - Pesgo1.PeGrid.Option.AxisSizeY) / 2

      Pesgo1.PeLegend.Show = False                'remove bitmap legend
      Pesgo1.PeGrid.Configure.AutoMinMaxPadding = 0
      Pesgo1.PeColor.BitmapGradientMode = True    'boundary color between gradients
      Pesgo1.PePlot.Allow.ContourColors = True    'min 16 max 50 max
      Pesgo1.PePlot.Allow.ContourLines = True     'Note allow overrides everything
      Pesgo1.PePlot.Allow.Line = False            'be sure lines off
      Pesgo1.PePlot.Allow.Point = False           'be sure points off
      Pesgo1.PePlot.Allow.Bar = False             'be sure bars off
      Pesgo1.PePlot.Allow.Area = False            'be sure area off
      Pesgo1.PePlot.Allow.Spline = False          'spline off
      Pesgo1.PePlot.Allow.PointsPlusLine = False  'point plus line off
      Pesgo1.PePlot.Allow.PointsPlusSpline = False 'point plus spline off
      Pesgo1.PePlot.Allow.BestFitCurve = False
      Pesgo1.PePlot.Allow.BestFitLine = False
      Pesgo1.PePlot.Allow.Stick = False           'stick off

      Call SetContoursForResiduals(thisfit, Pesgo1)
      Pesgo1.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax

      ' A zero scale means none is set yet; once set it is kept, so later bitmaps and the 3D plot
      ' use the same range.
      If BitMapResidualScale = 0 Then

         'default-scale the residual bitmap
         If gfitCurrentFit.Data.Scans.Fluorescence Then
            'for FI scans autoscale the bitmap at 8 times residual RMS
            fres = Abs(RMS * YScaleFactor)
            ' For fluorescence scans the scale is 8 times the scaled RMS, e.g. RMS 0.02 with
            ' YScaleFactor 100 gives 2 and a scale of 16; if rounding yields 0 the unrounded
            ' product is assigned instead.
            BitMapResidualScale = CInt(8 * fres)
            If BitMapResidualScale = 0 Then BitMapResidualScale = 8 * fres
         Else
            'default scale for absorbance fits
            BitMapResidualScale = BitMapResidualFullScale
         End If
      End If
      ' The colour range is symmetric about zero and the step is scale / 8, giving 16 bands from
      ' -scale to +scale, e.g. 2 per band for a scale of 16.
      Pesgo1.PeGrid.Configure.ManualMaxZ = BitMapResidualScale
      Pesgo1.PeGrid.Configure.ManualMinZ = -BitMapResidualScale
      Pesgo1.PeGrid.Configure.ManualZAxisLine = 2 * BitMapResidualScale / 16

      'set up grid
      Pesgo1.PeGrid.Configure.GridLineMultiples = False
      ' Rows are placed at negative scan numbers, so with the inverted axis scan 1 (at -1) is
      ' drawn at the top.
      Pesgo1.PeGrid.Option.InvertedYAxis = True    'inverted Y axis

      Pesgo1.PeGrid.Configure.YAxisWholeNumbers = True 'whole numbers only
      Pesgo1.PeGrid.Option.ShowRYAxis = 5
      ' s is NSets here, so 25 scans give a range of -25 to -1 with grid lines every CInt(2.5) =
      ' 2, since CInt rounds halves to even.
      Pesgo1.PeGrid.Configure.ManualMaxY = -1
      Pesgo1.PeGrid.Configure.ManualMinY = -s
      Pesgo1.PeGrid.Configure.ManualYAxisLine = CInt(s / 10)
      Pesgo1.PeGrid.Configure.ManualYAxisTick = 1
      Pesgo1.PeGrid.Option.ShowYAxis = 1

      Pesgo1.PeString.YAxisLabel = "scan number"

      'place a scan number on the left margin
      Pesgo1.PeAnnotation.Line.YAxis(0) = Pesgo1.PeGrid.Configure.ManualMaxY
      ' Labels the first and last rows with scan numbers 1 and s in the left margin.
      Pesgo1.PeAnnotation.Line.YAxisText(0) = "|L1"
      Pesgo1.PeAnnotation.Line.YAxisType(0) = 15
      Pesgo1.PeAnnotation.Line.YAxis(1) = Pesgo1.PeGrid.Configure.ManualMinY
      Pesgo1.PeAnnotation.Line.YAxisText(1) = "|L" & Format(s, "")
      Pesgo1.PeAnnotation.Line.YAxisType(1) = 15
      Pesgo1.PeAnnotation.Line.YAxisShow = True
      Pesgo1.PeAnnotation.Line.LeftMargin = Format(s, "")
      Pesgo1.PeFont.LineAnnotationTextSize = 100

      Pesgo1.PeLegend.Location = LegendLocation.Right


      'set the bitmap coloring
      If GraphOptions.BitmapInColor = True Then
         ' ViewingStyle 0 gives the colour rendering and 1 the shaded one; the legend below picks
         ' SubsetColors or SubsetShades to match.
         Pesgo1.PeColor.ViewingStyle = 0
      Else
         Pesgo1.PeColor.ViewingStyle = 1
      End If

      ' XValMax and XValMin are reused here as the set index and the row's start offset. Yarray
      ' gets scaled X, Zarray the negative scan number and Xarray the residual.
      For j = 0 To s - 1
         XValMax = j
         XValMin = j * MaxCount
         For i = 0 To SetCounts(XValMax) - 1
            Yarray(i + XValMin) = XScaleFactor * Whole_boundary.gfitCurrentFit.X(i, XValMax)
            Zarray(i + XValMin) = -(j + 1)
            fres = Resid(i, XValMax)
            ' Residuals are held 0.0001 inside the colour range, so values beyond the scale take
            ' the end colour.
            If fres > Pesgo1.PeGrid.Configure.ManualMaxZ - 0.0001 Then
               fres = Pesgo1.PeGrid.Configure.ManualMaxZ - 0.0001
            End If
            If fres < Pesgo1.PeGrid.Configure.ManualMinZ + 0.0001 Then
               fres = Pesgo1.PeGrid.Configure.ManualMinZ + 0.0001
            End If
            Xarray(i + XValMin) = fres
         Next i
         ' Shorter sets are padded to MaxCount by repeating their last X with a zero residual, so
         ' every row has the same number of points.
         If SetCounts(XValMax) < MaxCount Then
            For i = SetCounts(XValMax) To MaxCount - 1
               Yarray(i + XValMin) = Yarray(SetCounts(XValMax) - 1 + XValMin)
               Zarray(i + XValMin) = -(j + 1)
               Xarray(i + XValMin) = 0
            Next i
         End If
      Next j

      'set up legend for bitmap
      Pesgo1.PeAnnotation.Table.Working = 0
      Pesgo1.PeAnnotation.Table.Columns = 2
      Pesgo1.PeAnnotation.Table.Rows = 17
      ' Builds 17 legend rows: row i takes colour 16 - i and the value ManualMaxZ - step * i, so a
      ' scale of 16 runs +16, +14, … -16.
      i = 0
      Do
         Pesgo1.PeAnnotation.Table.Type(i, 0) = 30
         If GraphOptions.BitmapInColor = True Then
            Pesgo1.PeAnnotation.Table.Color(i, 0) = Pesgo1.PeColor.SubsetColors(16 - i)
         Else
            Pesgo1.PeAnnotation.Table.Color(i, 0) = Pesgo1.PeColor.SubsetShades(16 - i)
         End If

         ' Scales above 1 are shown as whole numbers; smaller ones get three or four decimals.
         If Pesgo1.PeGrid.Configure.ManualMaxZ > 1 Then
            Pesgo1.PeAnnotation.Table.Text(i, 1) = Format(Pesgo1.PeGrid.Configure.ManualMaxZ - Pesgo1.PeGrid.Configure.ManualZAxisLine * i, "+###0;-###0; 0")
         Else
            Pesgo1.PeAnnotation.Table.Text(i, 1) = Format(Pesgo1.PeGrid.Configure.ManualMaxZ - Pesgo1.PeGrid.Configure.ManualZAxisLine * i, "+0.000#;-0.000#;  0.000#")
         End If
         Pesgo1.PeAnnotation.Table.HotSpot(i, 0) = True
         Pesgo1.PeAnnotation.Table.HotSpot(i, 1) = True
         i = i + 1
      Loop While i <= 16
      'turn on table
      Pesgo1.PeAnnotation.Table.Show = True
      Pesgo1.PeAnnotation.Table.Location = 6
      Pesgo1.PeAnnotation.Table.Border = TABorder.SingleLine

      ' Xarray holds the residuals and goes in as the Z (colour) values; Yarray holds X and Zarray
      ' the row positions.
      Gigasoft.ProEssentials.Api.PEvset(Pesgo1.PeSpecial.HObject, 2900, Xarray(0), MaxCount * nbr_sets) 'set residual values as Z values
      Gigasoft.ProEssentials.Api.PEvset(Pesgo1.PeSpecial.HObject, 2135, Yarray(0), MaxCount * nbr_sets) 'set X data
      Gigasoft.ProEssentials.Api.PEvset(Pesgo1.PeSpecial.HObject, 2140, Zarray(0), MaxCount * nbr_sets) 'set scan numbers as Y data

      ' The chart is reinitialized after the data is set so the X autoscale works from the new
      ' values, then the image is rebuilt.
      Pesgo1.PeFunction.Reinitialize()
      Call Graphing.AutoscaleXAxis(Pesgo1)

      Pesgo1.PeFunction.ReinitializeResetImage()
      Pesgo1.Refresh()                            'required for GetImage operation
      Array.Clear(Yarray, 0, Yarray.Length)
      Array.Clear(Zarray, 0, Zarray.Length)
      Exit Sub

err_handler:
      ' Any failure above jumps here, skips the remaining setup and only shows a message.
      MsgBox("Error during ResidualPlotBitmap routine: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)

   End Sub

   ''' <summary>
   ''' Draws the same residuals as a 3D surface with scan number along X, the residual as height (Y)
   ''' and scaled X data on the Z axis.
   ''' </summary>
   Public Sub ResidualPlot3D(ByVal XLabel As String, ByVal Title As String, ByRef Pe3do1 As Gigasoft.ProEssentials.Pe3do)


      On Error GoTo err_handler
      CalcResiduals(False)

      Dim thisfit, nbr_sets As Integer
      Dim j, i, s, t As Integer
      Dim sumsquares, Xval, XMin, XMax, XValMin, XValMax As Single
      Dim fres As Single
      Dim Xarray(), Yarray(), Zarray() As Single


      thisfit = 0                 'fit number in NLLSQ plot list

      If RMS = 0 Then
         j = 0
         For s = 0 To NSets - 1
            For i = 0 To SetCounts(s) - 1
               If Whole_boundary.gfitCurrentFit.X(i, s) <> -3.4E+38F Then
                  sumsquares = sumsquares + Resid(i, s) ^ 2
                  j = j + 1
               End If
            Next i
         Next s
         RMS = Sqrt(sumsquares / j)
      End If

      Call SetGraphDefaults(Pe3do1)
      For s = 0 To NSets - 1
         XMin = 1.0E+38
         XMax = -1.0E+38
         For i = 0 To SetCounts(s) - 1
            Xval = Whole_boundary.gfitCurrentFit.X(i, s)
            If Xval < XMin Then XMin = Xval
            If Xval > XMax Then XMax = Xval
         Next i
         XMin = XMin * XScaleFactor
         If XMin < XValMin Then XValMin = XMin
         XMax = XScaleFactor * XMax
         If XMax > XValMax Then XValMax = XMax
      Next s
      Pe3do1.PeString.ZAxisLabel = XLabel
      Pe3do1.PeString.MainTitle = Title
      ' Comparing a numeric field with Nothing tests it against zero.
      If RMS = Nothing Then
         fres = 1
      Else
         fres = Abs(RMS * YScaleFactor)
      End If

      nbr_sets = NSets
      t = 1

      'set up for bitmap
      Pe3do1.PeData.Points = MaxCount
      Pe3do1.PeData.Subsets = nbr_sets
      ReDim Zarray(MaxCount * nbr_sets - 1)
      ReDim Yarray(MaxCount * nbr_sets - 1)
      ReDim Xarray(MaxCount * nbr_sets - 1)
      Pe3do1.PePlot.PolyMode = PolyMode.SurfacePolygons
      Pe3do1.PePlot.Method = ThreeDGraphPlottingMethod.Four
      Pe3do1.PePlot.Option.ShowContour = 3
      Pe3do1.PeLegend.Show = False

      Pe3do1.PeGrid.Configure.AutoMinMaxPadding = 2
      Pe3do1.PeColor.BitmapGradientMode = True
      Pe3do1.PePlot.Allow.Line = False            'be sure lines off
      Pe3do1.PePlot.Allow.Point = False           'be sure points off
      Pe3do1.PePlot.Allow.PointsPlusLine = False  'point plus line off

      Call SetContoursForResiduals(thisfit, Pe3do1)
      Pe3do1.PeGrid.Configure.ManualScaleControlY = 3
      ' With no scale set, the full-scale value is used and stored, so later calls reuse it; the
      ' contour step is scale / 8 either way, e.g. 0.005 for a scale of 0.04.
      If BitMapResidualScale = Nothing Then
         Pe3do1.PeGrid.Configure.ManualMaxY = BitMapResidualFullScale
         Pe3do1.PeGrid.Configure.ManualMinY = -BitMapResidualFullScale
         Pe3do1.PePlot.Option.ManualContourLine = BitMapResidualFullScale / 8
         BitMapResidualScale = BitMapResidualFullScale
      Else
         Pe3do1.PeGrid.Configure.ManualMaxY = BitMapResidualScale
         Pe3do1.PeGrid.Configure.ManualMinY = -BitMapResidualScale
         Pe3do1.PePlot.Option.ManualContourLine = 2 * BitMapResidualScale / 16
      End If

      Pe3do1.PeGrid.Configure.GridLineMultiples = False
      Pe3do1.PeGrid.Configure.ManualScaleControlX = 3
      Pe3do1.PeGrid.Configure.XAxisWholeNumbers = True
      ' s is NSets after the range loop, so the scan axis runs from 1 to the last scan.
      Pe3do1.PeGrid.Configure.ManualMinX = 1
      Pe3do1.PeGrid.Configure.ManualMaxX = s
      Pe3do1.PeGrid.Configure.ManualXAxisLine = CInt(s / 10)
      Pe3do1.PeGrid.Configure.ManualXAxisTick = 1

      Pe3do1.PeString.XAxisLabel = "scan number"
      Pe3do1.PeString.YAxisLabel = "residual"
      Pe3do1.PePlot.ViewingHeight = 4
      Pe3do1.PePlot.DegreeOfRotation = 258
      Pe3do1.PeLegend.Location = LegendLocation.Right
      If GraphOptions.BitmapInColor = True Then
         Pe3do1.PeColor.ViewingStyle = 0
      Else
         Pe3do1.PeColor.ViewingStyle = 1
      End If
      ' Same flat layout as the bitmap, but scan numbers are positive (j + 1) and residuals are
      ' clamped against the Y range.
      For j = 0 To s - 1
         XValMax = j
         XValMin = j * MaxCount
         For i = 0 To SetCounts(XValMax) - 1
            Xarray(i + XValMin) = XScaleFactor * Whole_boundary.gfitCurrentFit.X(i, XValMax)
            Zarray(i + XValMin) = j + 1
            fres = Resid(i, XValMax)
            If fres > Pe3do1.PeGrid.Configure.ManualMaxY - 0.0001 Then
               fres = Pe3do1.PeGrid.Configure.ManualMaxY - 0.0001
            End If
            If fres < Pe3do1.PeGrid.Configure.ManualMinY + 0.0001 Then
               fres = Pe3do1.PeGrid.Configure.ManualMinY + 0.0001
            End If
            Yarray(i + XValMin) = fres
         Next i
         ' Padding repeats the last X of a short set with zero residual, keeping MaxCount points
         ' per scan.
         If SetCounts(XValMax) < MaxCount Then
            For i = SetCounts(XValMax) To MaxCount - 1
               Xarray(i + XValMin) = Xarray(SetCounts(XValMax) - 1 + XValMin)
               Zarray(i + XValMin) = j + 1
               Yarray(i + XValMin) = 0
            Next i
         End If
      Next j
      'set up legend for bitmap
      Pe3do1.PeAnnotation.Table.Working = 0
      Pe3do1.PeAnnotation.Table.Columns = 2
      Pe3do1.PeAnnotation.Table.Rows = 17
      i = 0
      Do
         Pe3do1.PeAnnotation.Table.Type(i, 0) = 30
         If GraphOptions.BitmapInColor = True Then
            Pe3do1.PeAnnotation.Table.Color(i, 0) = Pe3do1.PeColor.SubsetColors(16 - i)
         Else
            Pe3do1.PeAnnotation.Table.Color(i, 0) = Pe3do1.PeColor.SubsetShades(16 - i)
         End If
         ' The legend here always uses three or four decimals and steps by ManualContourLine from
         ' ManualMaxY down.
         Pe3do1.PeAnnotation.Table.Text(i, 1) = Format(Pe3do1.PeGrid.Configure.ManualMaxY - Pe3do1.PePlot.Option.ManualContourLine * i, "+0.000#;-0.000#;  0.000#")
         Pe3do1.PeAnnotation.Table.HotSpot(i, 0) = True
         Pe3do1.PeAnnotation.Table.HotSpot(i, 1) = True
         i = i + 1
      Loop While i <= 16
      'turn on table
      Pe3do1.PeAnnotation.Table.Show = True
      Pe3do1.PeAnnotation.Table.Location = 6
      Pe3do1.PeAnnotation.Table.Border = TABorder.SingleLine

      Gigasoft.ProEssentials.Api.PEvset(Pe3do1.PeSpecial.HObject, 2900, Xarray(0), MaxCount * nbr_sets) 'set Z values for points
      ' Zarray holds scan numbers and is sent as the X data, and Yarray's residuals are sent as Y.
      Gigasoft.ProEssentials.Api.PEvset(Pe3do1.PeSpecial.HObject, 2135, Zarray(0), MaxCount * nbr_sets) 'set X data
      Gigasoft.ProEssentials.Api.PEvset(Pe3do1.PeSpecial.HObject, 2140, Yarray(0), MaxCount * nbr_sets) 'set residual values

      Pe3do1.PeFunction.Reinitialize()
      Pe3do1.PeFunction.ReinitializeResetImage()
      Pe3do1.Refresh()                            'required for GetImage operation
      Array.Clear(Zarray, 0, Zarray.Length)
      Array.Clear(Yarray, 0, Yarray.Length)
      Exit Sub

err_handler:
      MsgBox("Error during ResidualPlot3D routine: " & Err.Description, MsgBoxStyle.Exclamation, TheProgram)

   End Sub

   ''' <summary>
   ''' Drops the labels, the data, the parameters and their bounds, and every work array, including
   ''' all those ClearFitArrays clears; each must be allocated again before a routine indexes it.
   ''' </summary>
   Public Sub ClearArrays() 'free memory and clears arrays containing fit results

      SetLabels = Nothing
      ParmLabels = Nothing
      ParmUnits = Nothing
      ParmFormats = Nothing
      ParmsMap = Nothing
      ParmsFitted = Nothing
      X = Nothing
      Y = Nothing
      YFit = Nothing
      Resid = Nothing
      Weights = Nothing
      Parms = Nothing
      OldParms = Nothing
      StartParms = Nothing
      ScaleTable = Nothing
      ConfidenceIntervals = Nothing
      ParmBounds = Nothing
      ParameterSets = Nothing
      SigmaPlus = Nothing
      SigmaMinus = Nothing
      PPt = Nothing
      PY = Nothing
      CC = Nothing
      EP = Nothing
      DER = Nothing
   End Sub

   ''' <summary>
   ''' Releases only the four fit work arrays and keeps data and parameters. The size test is done
   ''' in Long so the product cannot overflow Integer; 1000 points, 20 sets and 10 parameters give
   ''' 200000 and force a collection.
   ''' </summary>
   Public Overridable Sub ClearFitArrays()
      PPt = Nothing
      PY = Nothing
      YFit = Nothing
      DER = Nothing
      If CLng(MaxCount) * NSets * NParms > 100000 Then GC.Collect()
   End Sub

End Class
