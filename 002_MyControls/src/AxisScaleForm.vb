''' <summary>
''' Lets the user edit one axis of a MyPesgo graph: its limits, its major and minor spacing, and
''' whether minor ticks show. CallingAxis picks the axis. Both public fields must be set before the
''' form loads, because Load at once reads that axis's settings into the Old fields and the input
''' controls. ApplyValues, run by OK and by Apply, writes the controls back to the graph and
''' refreshes it, and OK then closes the form. When the graph is zoomed, the limits are read from
''' and written to the zoom limits instead of the manual ones. Cancel writes back the Old values
''' from load time, so it undoes the limits and major spacing from any number of earlier Applies.
''' </summary>
Public Class AxisScaleForm
    ''' <summary>
    ''' Must be assigned before the form loads, since Load reads from it straight away.
    ''' </summary>
    Public CallingGraph As MyPesgo   ' the graph we are customizing
    ''' <summary>
    ''' Any other value matches no Case. Load then leaves the Old fields at zero and the controls
    ''' show zeros, while ApplyValues and Cancel change nothing but still redraw.
    ''' </summary>
    Public CallingAxis As Integer    '  0=X, 1=TX, 2=LY, 3=RY
    ''' <summary>
    ''' Snapshot taken only in Load, in axis units rather than exponents, of the limits and
    ''' spacings. Cancel writes it back, and Apply never updates it, so Cancel returns to the values
    ''' seen when the form opened.
    ''' </summary>
    Private OldMin As Single
    Private OldMax As Single
    Private OldMajor As Single
    Private OldMinor As Single
    Private OldShowMinor As Boolean
    ''' <summary>
    ''' The values are applied before closing, so the graph has already been redrawn when the form
    ''' goes away.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' The user wants to commit to the change they made
        ApplyValues()
        Me.Close()
    End Sub

    Private Sub AxisScaleForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load initial values and save them
        If CallingGraph.PeGrid.Zoom.Mode = True Then
            Select Case CallingAxis
                Case 0
                    ' When the scale control equals 2, the zoom limits are held as base-10
                    ' exponents and are raised to a power here. For example, Zoom.MaxX of 3 gives
                    ' OldMax 1000. ApplyValues and Cancel take Log10 to convert back.
                    If CallingGraph.PeGrid.Configure.XAxisScaleControl = 2 Then
                        OldMax = CSng(10 ^ CallingGraph.PeGrid.Zoom.MaxX)
                        OldMin = CSng(10 ^ CallingGraph.PeGrid.Zoom.MinX)
                    Else
                        OldMax = CSng(CallingGraph.PeGrid.Zoom.MaxX)
                        OldMin = CSng(CallingGraph.PeGrid.Zoom.MinX)
                    End If
                    OldMajor = CSng(CallingGraph.PeGrid.Configure.ManualXAxisLine)
                    OldMinor = CSng(CallingGraph.PeGrid.Configure.ManualXAxisTick)
                    ' Any tick setting other than 2 counts as showing minor ticks. ApplyValues
                    ' writes back only 0 or 2, so any other earlier value becomes 0 once applied
                    ' with the box checked.
                    If CallingGraph.PeGrid.Option.ShowTickMarkX <> 2 Then
                        chkShowMinor.Checked = True
                    Else
                        chkShowMinor.Checked = False
                    End If
                ' Cases 1 to 3 repeat the X logic for the TX, Y and RY members, each with its own
                ' scale control, zoom limits, manual spacings and tick option.
                Case 1
                    If CallingGraph.PeGrid.Configure.TXAxisScaleControl = 2 Then
                        OldMax = CSng(10 ^ CallingGraph.PeGrid.Zoom.MaxTX)
                        OldMin = CSng(10 ^ CallingGraph.PeGrid.Zoom.MinTX)
                    Else
                        OldMax = CSng(CallingGraph.PeGrid.Zoom.MaxTX)
                        OldMin = CSng(CallingGraph.PeGrid.Zoom.MinTX)
                    End If
                    OldMajor = CSng(CallingGraph.PeGrid.Configure.ManualTXAxisLine)
                    OldMinor = CSng(CallingGraph.PeGrid.Configure.ManualTXAxisTick)
                    If CallingGraph.PeGrid.Option.ShowTickMarkTX <> 2 Then
                        chkShowMinor.Checked = True
                    Else
                        chkShowMinor.Checked = False
                    End If
                Case 2
                    If CallingGraph.PeGrid.Configure.YAxisScaleControl = 2 Then
                        OldMax = CSng(10 ^ CallingGraph.PeGrid.Zoom.MaxY)
                        OldMin = CSng(10 ^ CallingGraph.PeGrid.Zoom.MinY)
                    Else
                        OldMax = CSng(CallingGraph.PeGrid.Zoom.MaxY)
                        OldMin = CSng(CallingGraph.PeGrid.Zoom.MinY)
                    End If
                    OldMajor = CSng(CallingGraph.PeGrid.Configure.ManualYAxisLine)
                    OldMinor = CSng(CallingGraph.PeGrid.Configure.ManualYAxisTick)
                    If CallingGraph.PeGrid.Option.ShowTickMarkY <> 2 Then
                        chkShowMinor.Checked = True
                    Else
                        chkShowMinor.Checked = False
                    End If
                Case 3
                    If CallingGraph.PeGrid.Configure.RYAxisScaleControl = 2 Then
                        OldMax = CSng(10 ^ CallingGraph.PeGrid.Zoom.MaxRY)
                        OldMin = CSng(10 ^ CallingGraph.PeGrid.Zoom.MinRY)
                    Else
                        OldMax = CSng(CallingGraph.PeGrid.Zoom.MaxRY)
                        OldMin = CSng(CallingGraph.PeGrid.Zoom.MinRY)
                    End If
                    OldMajor = CSng(CallingGraph.PeGrid.Configure.ManualRYAxisLine)
                    OldMinor = CSng(CallingGraph.PeGrid.Configure.ManualRYAxisTick)
                    If CallingGraph.PeGrid.Option.ShowTickMarkRY <> 2 Then
                        chkShowMinor.Checked = True
                    Else
                        chkShowMinor.Checked = False
                    End If
            End Select
        Else
            ' Not in zoom, so the manual values in Configure are valid
            Select Case CallingAxis
                ' Manual limits are stored in axis units, so no exponent conversion is done here,
                ' whatever the scale control says.
                Case 0
                    OldMax = CSng(CallingGraph.PeGrid.Configure.ManualMaxX)
                    OldMin = CSng(CallingGraph.PeGrid.Configure.ManualMinX)
                    OldMajor = CSng(CallingGraph.PeGrid.Configure.ManualXAxisLine)
                    OldMinor = CSng(CallingGraph.PeGrid.Configure.ManualXAxisTick)
                    If CallingGraph.PeGrid.Option.ShowTickMarkX <> 2 Then
                        chkShowMinor.Checked = True
                    Else
                        chkShowMinor.Checked = False
                    End If
                Case 1
                    OldMax = CSng(CallingGraph.PeGrid.Configure.ManualMaxTX)
                    OldMin = CSng(CallingGraph.PeGrid.Configure.ManualMinTX)
                    OldMajor = CSng(CallingGraph.PeGrid.Configure.ManualTXAxisLine)
                    OldMinor = CSng(CallingGraph.PeGrid.Configure.ManualTXAxisTick)
                    If CallingGraph.PeGrid.Option.ShowTickMarkTX <> 2 Then
                        chkShowMinor.Checked = True
                    Else
                        chkShowMinor.Checked = False
                    End If
                Case 2
                    OldMax = CSng(CallingGraph.PeGrid.Configure.ManualMaxY)
                    OldMin = CSng(CallingGraph.PeGrid.Configure.ManualMinY)
                    OldMajor = CSng(CallingGraph.PeGrid.Configure.ManualYAxisLine)
                    OldMinor = CSng(CallingGraph.PeGrid.Configure.ManualYAxisTick)
                    If CallingGraph.PeGrid.Option.ShowTickMarkY <> 2 Then
                        chkShowMinor.Checked = True
                    Else
                        chkShowMinor.Checked = False
                    End If
                Case 3
                    OldMax = CSng(CallingGraph.PeGrid.Configure.ManualMaxRY)
                    OldMin = CSng(CallingGraph.PeGrid.Configure.ManualMinRY)
                    OldMajor = CSng(CallingGraph.PeGrid.Configure.ManualRYAxisLine)
                    OldMinor = CSng(CallingGraph.PeGrid.Configure.ManualRYAxisTick)
                    If CallingGraph.PeGrid.Option.ShowTickMarkRY <> 2 Then
                        chkShowMinor.Checked = True
                    Else
                        chkShowMinor.Checked = False
                    End If
            End Select
        End If
        ' The shown limits undo the small margins that ApplyValues adds: max is divided by
        ' 1.000001 and min by 0.999999. For example, a stored max of 100.0001 shows as 100, and
        ' applying 100 stores 100.0001 again, so an untouched form round-trips.
        txtMaximum.Value = OldMax / 1.000001
        txtMinimum.Value = OldMin / 0.999999
        txtMajor.Value = OldMajor
        txtMinor.Value = OldMinor
        OldShowMinor = chkShowMinor.Checked
    End Sub

    ''' <summary>
    ''' Each call widens the entered range a little before storing it, multiplying max by 1.000001
    ''' and min by 0.999999. For example, an entered max of 50 is stored as 50.00005. When zoomed
    ''' with a scale control of 2, the widened values go through Log10, so a limit of zero or less
    ''' gives a non-finite result.
    ''' </summary>
    Public Sub ApplyValues()
        ' Process the new values and redraw everything
        Select Case CallingAxis
            Case 0
                ' Zoom.Mode is read at apply time, not taken from load time, to choose whether the
                ' zoom limits or the manual limits receive the values.
                If CallingGraph.PeGrid.Zoom.Mode Then
                    If CallingGraph.PeGrid.Configure.XAxisScaleControl = 2 Then
                        CallingGraph.PeGrid.Zoom.MaxX = Math.Log10(CDbl(txtMaximum.Value * 1.000001))
                        CallingGraph.PeGrid.Zoom.MinX = Math.Log10(CDbl(txtMinimum.Value * 0.999999))
                    Else
                        CallingGraph.PeGrid.Zoom.MaxX = CDbl(txtMaximum.Value * 1.000001)
                        CallingGraph.PeGrid.Zoom.MinX = CDbl(txtMinimum.Value * 0.999999)
                    End If
                Else
                    CallingGraph.PeGrid.Configure.ManualMaxX = CDbl(txtMaximum.Value * 1.000001)
                    CallingGraph.PeGrid.Configure.ManualMinX = CDbl(txtMinimum.Value * 0.999999)
                End If
                ' The spacings always go to Configure, zoomed or not, unlike the limits.
                CallingGraph.PeGrid.Configure.ManualXAxisLine = CDbl(txtMajor.Value)
                CallingGraph.PeGrid.Configure.ManualXAxisTick = CDbl(txtMinor.Value)
                ' Checked writes 0 and unchecked writes 2, the value Load tests when deciding to
                ' clear the box.
                If chkShowMinor.Checked = True Then
                    CallingGraph.PeGrid.Option.ShowTickMarkX = 0
                Else
                    CallingGraph.PeGrid.Option.ShowTickMarkX = 2
                End If
            Case 1
                If CallingGraph.PeGrid.Zoom.Mode Then
                    If CallingGraph.PeGrid.Configure.TXAxisScaleControl = 2 Then
                        CallingGraph.PeGrid.Zoom.MaxTX = Math.Log10(CDbl(txtMaximum.Value * 1.000001))
                        CallingGraph.PeGrid.Zoom.MinTX = Math.Log10(CDbl(txtMinimum.Value * 0.999999))
                    Else
                        CallingGraph.PeGrid.Zoom.MaxTX = CDbl(txtMaximum.Value * 1.000001)
                        CallingGraph.PeGrid.Zoom.MinTX = CDbl(txtMinimum.Value * 0.999999)
                    End If
                Else
                    CallingGraph.PeGrid.Configure.ManualMaxTX = CDbl(txtMaximum.Value * 1.000001)
                    CallingGraph.PeGrid.Configure.ManualMinTX = CDbl(txtMinimum.Value * 0.999999)
                End If
                CallingGraph.PeGrid.Configure.ManualTXAxisLine = CDbl(txtMajor.Value)
                CallingGraph.PeGrid.Configure.ManualTXAxisTick = CDbl(txtMinor.Value)
                If chkShowMinor.Checked = True Then
                    CallingGraph.PeGrid.Option.ShowTickMarkTX = 0
                Else
                    CallingGraph.PeGrid.Option.ShowTickMarkTX = 2
                End If
            Case 2

                If CallingGraph.PeGrid.Zoom.Mode Then
                    If CallingGraph.PeGrid.Configure.YAxisScaleControl = 2 Then
                        CallingGraph.PeGrid.Zoom.MaxY = Math.Log10(CDbl(txtMaximum.Value * 1.000001))
                        CallingGraph.PeGrid.Zoom.MinY = Math.Log10(CDbl(txtMinimum.Value * 0.999999))
                    Else
                        CallingGraph.PeGrid.Zoom.MaxY = CDbl(txtMaximum.Value * 1.000001)
                        CallingGraph.PeGrid.Zoom.MinY = CDbl(txtMinimum.Value * 0.999999)
                    End If
                Else
                    CallingGraph.PeGrid.Configure.ManualMaxY = CDbl(txtMaximum.Value * 1.000001)
                    CallingGraph.PeGrid.Configure.ManualMinY = CDbl(txtMinimum.Value * 0.999999)
                End If
                CallingGraph.PeGrid.Configure.ManualYAxisLine = CDbl(txtMajor.Value)
                CallingGraph.PeGrid.Configure.ManualYAxisTick = CDbl(txtMinor.Value)
                If chkShowMinor.Checked = True Then
                    CallingGraph.PeGrid.Option.ShowTickMarkY = 0
                Else
                    CallingGraph.PeGrid.Option.ShowTickMarkY = 2
                End If
            Case 3
                If CallingGraph.PeGrid.Zoom.Mode Then
                    If CallingGraph.PeGrid.Configure.RYAxisScaleControl = 2 Then
                        CallingGraph.PeGrid.Zoom.MaxRY = Math.Log10(CDbl(txtMaximum.Value * 1.000001))
                        CallingGraph.PeGrid.Zoom.MinRY = Math.Log10(CDbl(txtMinimum.Value * 0.999999))
                    Else
                        CallingGraph.PeGrid.Zoom.MaxRY = CDbl(txtMaximum.Value * 1.000001)
                        CallingGraph.PeGrid.Zoom.MinRY = CDbl(txtMinimum.Value * 0.999999)
                    End If
                Else
                    CallingGraph.PeGrid.Configure.ManualMaxRY = CDbl(txtMaximum.Value * 1.000001)
                    CallingGraph.PeGrid.Configure.ManualMinRY = CDbl(txtMinimum.Value * 0.999999)
                End If
                CallingGraph.PeGrid.Configure.ManualRYAxisLine = CDbl(txtMajor.Value)
                CallingGraph.PeGrid.Configure.ManualRYAxisTick = CDbl(txtMinor.Value)
                If chkShowMinor.Checked = True Then
                    CallingGraph.PeGrid.Option.ShowTickMarkRY = 0
                Else
                    CallingGraph.PeGrid.Option.ShowTickMarkRY = 2
                End If
        End Select
        ' One redraw after the selected axis has been updated. For an unmatched CallingAxis this
        ' is the only effect.
        CallingGraph.Refresh()
    End Sub

    ''' <summary>
    ''' Commits without closing, so the user can try values and still Cancel back to what Load read.
    ''' </summary>
    Private Sub ApplyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        ' Process the new values and redraw everything
        ApplyValues()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' The user has cancelled the changes so restore old min, max, interval values
        Select Case CallingAxis
            ' Only max, min and major spacing are written back here. The limits go back where Load
            ' read them, the zoom limits when zoomed; the minor spacing and tick visibility keep
            ' whatever was last applied.
            Case 0
                ' The Old limits are the unwidened values that Load read, so they are written back
                ' unscaled. When the scale control equals 2, as read now, Log10 undoes the power
                ' taken in Load; for example, OldMax 1000 becomes a zoom max of 3.
                If CallingGraph.PeGrid.Zoom.Mode Then
                    CallingGraph.PeGrid.Zoom.MaxX = If(CallingGraph.PeGrid.Configure.XAxisScaleControl = 2, Math.Log10(OldMax), CDbl(OldMax))
                    CallingGraph.PeGrid.Zoom.MinX = If(CallingGraph.PeGrid.Configure.XAxisScaleControl = 2, Math.Log10(OldMin), CDbl(OldMin))
                Else
                    CallingGraph.PeGrid.Configure.ManualMaxX = CDbl(OldMax)
                    CallingGraph.PeGrid.Configure.ManualMinX = CDbl(OldMin)
                End If
                CallingGraph.PeGrid.Configure.ManualXAxisLine = CDbl(OldMajor)
                'we don't save interval
            Case 1
                If CallingGraph.PeGrid.Zoom.Mode Then
                    CallingGraph.PeGrid.Zoom.MaxTX = If(CallingGraph.PeGrid.Configure.TXAxisScaleControl = 2, Math.Log10(OldMax), CDbl(OldMax))
                    CallingGraph.PeGrid.Zoom.MinTX = If(CallingGraph.PeGrid.Configure.TXAxisScaleControl = 2, Math.Log10(OldMin), CDbl(OldMin))
                Else
                    CallingGraph.PeGrid.Configure.ManualMaxTX = CDbl(OldMax)
                    CallingGraph.PeGrid.Configure.ManualMinTX = CDbl(OldMin)
                End If
                CallingGraph.PeGrid.Configure.ManualTXAxisLine = CDbl(OldMajor)
            Case 2
                If CallingGraph.PeGrid.Zoom.Mode Then
                    CallingGraph.PeGrid.Zoom.MaxY = If(CallingGraph.PeGrid.Configure.YAxisScaleControl = 2, Math.Log10(OldMax), CDbl(OldMax))
                    CallingGraph.PeGrid.Zoom.MinY = If(CallingGraph.PeGrid.Configure.YAxisScaleControl = 2, Math.Log10(OldMin), CDbl(OldMin))
                Else
                    CallingGraph.PeGrid.Configure.ManualMaxY = CDbl(OldMax)
                    CallingGraph.PeGrid.Configure.ManualMinY = CDbl(OldMin)
                End If
                CallingGraph.PeGrid.Configure.ManualYAxisLine = CDbl(OldMajor)
            Case 3
                If CallingGraph.PeGrid.Zoom.Mode Then
                    CallingGraph.PeGrid.Zoom.MaxRY = If(CallingGraph.PeGrid.Configure.RYAxisScaleControl = 2, Math.Log10(OldMax), CDbl(OldMax))
                    CallingGraph.PeGrid.Zoom.MinRY = If(CallingGraph.PeGrid.Configure.RYAxisScaleControl = 2, Math.Log10(OldMin), CDbl(OldMin))
                Else
                    CallingGraph.PeGrid.Configure.ManualMaxRY = CDbl(OldMax)
                    CallingGraph.PeGrid.Configure.ManualMinRY = CDbl(OldMin)
                End If
                CallingGraph.PeGrid.Configure.ManualRYAxisLine = CDbl(OldMajor)
        End Select
        ' Redraws so the restored limits and major spacing show at once.
        CallingGraph.Refresh()
    End Sub

End Class
