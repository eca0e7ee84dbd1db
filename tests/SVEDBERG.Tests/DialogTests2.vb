Imports System.IO
Imports System.Runtime.CompilerServices
Imports SVEDBERG

''' <summary>
''' The bounds, s(20,w), mass/diffusion and Claverie dialogs, each driven as a user would (a timer
''' fills the open dialog and clicks its button) from the code that opens or reads it.
''' </summary>
Public Class DialogTests2

    Private Shared Function DataDir(<CallerFilePath> Optional Source As String = "") As String
        Return Path.Combine(Path.GetDirectoryName(Source), "Data")
    End Function

    ''' <summary>When a T opens, Act fills it and clicks; a dialog Act leaves open is closed.</summary>
    Private Shared Sub WhenShown(Of T As Form)(ByVal Act As Action(Of T))
        Dim Tmr As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler Tmr.Tick, Sub()
                                 Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                 If f Is Nothing Then Return
                                 Tmr.Stop()
                                 Try
                                     Act(f)
                                 Finally
                                     If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                 End Try
                             End Sub
        Tmr.Start()
    End Sub

    ''' <summary>A new analysis with the test scans loaded, taken to the page Steps Next clicks on.</summary>
    Private Shared Function NewAnalysis(ByVal Steps As Integer) As frmWBMain
        TheProgram = "SVEDBERG"
        gfrmMainForm = New frmAnalMenu
        gfrmMainForm.Show()
        gfrmMainForm.mnuFileNew_Click(Nothing, EventArgs.Empty)
        Dim frm As frmWBMain = gfrmCurrentfrmMain
        With gfitCurrentFit.Data.Scans
            For Each FileName As String In Directory.GetFiles(DataDir(), "scan*.RA1").OrderBy(Function(f) f)
                Dim Comment As String = "", RunTime, Revs, Code As Integer, W2t, Temper As Single
                .ReadRawData(FileName, .CurrentIndex, Comment, RunTime, W2t, Revs, Temper, Code, False, 0, False, False)
                .ScanList(.CurrentIndex) = Path.GetFileName(FileName)
                .ScanDirectories(.CurrentIndex) = DataDir()
                .ScansIncluded(.CurrentIndex) = True
                .CurrentIndex += 1S
                .HighestIndex = .CurrentIndex
            Next
            .SortScans()
            .ScansLoaded = True
            gfitCurrentFit.IsNewData = True
        End With
        frm.CheckSequenceStatus()
        ' Message boxes on the way (new guesses?) are answered Yes.
        Dim Yes As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler Yes.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(m) m.Modal AndAlso m.GetType().Assembly Is GetType(Form).Assembly).ToArray()
                                     f.DialogResult = DialogResult.Yes
                                 Next
                             End Sub
        Yes.Start()
        For i As Integer = 1 To Steps
            frm.cmdNext.PerformClick()
            If i = 1 Then gfitCurrentFit.Data.Scans.MeniscusSet = True : frm.CheckSequenceStatus()
        Next
        Yes.Stop()
        Return frm
    End Function

    <Fact>
    Public Sub LimitTypedInBoundsFormBecomesTheFitsBound()
        Dim frm As frmWBMain = NewAnalysis(3)
        Dim Before As Single = gfitCurrentFit.ParmBounds(0, 1)
        WhenShown(Of BoundsForm)(Sub(f)
                                     ' The upper box on the row labelled s(1).
                                     Dim lbl As Label = f.Panel1.Controls.OfType(Of Label)().First(Function(l) l.Text.StartsWith("s(1)"))
                                     Dim box As MyControls.FloatBox = f.Panel1.Controls.OfType(Of MyControls.FloatBox)().Where(Function(b) Math.Abs(b.Top - lbl.Top) < 10).OrderBy(Function(b) b.Left).Last()
                                     box.Text = "7.5"
                                     f.OkButton.PerformClick()
                                 End Sub)
        frm.cmdSetBounds.PerformClick()
        Assert.Equal(7.5!, gfitCurrentFit.ParmBounds(1, 1))
        Assert.Equal(Before, gfitCurrentFit.ParmBounds(0, 1))
        Assert.True(frm.IsDirty)
    End Sub

    <Fact>
    Public Sub S20wDialogValuesSetTheConversion()
        Dim frm As frmWBMain = NewAnalysis(2)
        ' Water's density at 20 °C, twice its viscosity: s(20,w) and D(20,w) are twice s and D.
        WhenShown(Of s20wForm)(Sub(f)
                                   f.txtTemp.Text = "20.0"
                                   f.txtDensity.Text = "0.998234"
                                   f.txtViscosity.Text = "2.004"
                                   f.txtVbar.Text = "0.73"
                                   f.chkCalcVbar20.Checked = False
                                   f.txtVbar20.Text = "0.73"
                                   f.OkButton.PerformClick()
                               End Sub)
        frm.chkConvertS20w.Checked = Not frm.chkConvertS20w.Checked
        Assert.True(gfitCurrentFit.Data.IsS20w)
        Assert.Equal(2.0, gfitCurrentFit.IntToExt(1.0!, 1), 4)
        Assert.Equal(2.0, gfitCurrentFit.Data.DRatio, 4)
    End Sub

    <Fact>
    Public Sub CalculatorGivesTheProgramsDiffusionAndMass()
        NewAnalysis(0)
        gfitCurrentFit.Data.Vbar(0) = 0.73!
        gscnCurrentScans.SampleTemp = 4
        Dim D, M As Single
        WhenShown(Of MWCalcForm)(Sub(f)
                                     f.txtS.Text = "4.5"
                                     f.txtFRatio.Text = "1"
                                     D = f.txtD.Value
                                     M = f.txtM.Value
                                     f.OkButton.PerformClick()
                                 End Sub)
        gfrmMainForm.mnuDoMWCalc.PerformClick()
        Assert.InRange(D / DfromS(4.5!), 0.999, 1.001)
        gfitCurrentFit.DoMW = True
        gfitCurrentFit.kDaUnits = WBFit.MWUnitsEnum.TrueM
        SetScaleTable()
        Assert.InRange(M / gfitCurrentFit.IntToExt(4.5! / DfromS(4.5!), 2), 0.999, 1.001)
    End Sub

    <Fact>
    Public Sub ClaverieOptionsChooseTheSimulatedScanType()
        NewAnalysis(0)
        Dim cform As New ClavForm
        WhenShown(Of ClavForm)(Sub(f)
                                   f.optInt.Checked = True
                                   f.OkButton.PerformClick()
                               End Sub)
        Assert.Equal(DialogResult.OK, cform.ShowDialog())
        ' Two radii (column 0) and two scans.
        Dim CData(,) As Single = {{6.0!, 1.0!, 0.5!}, {6.5!, 2.0!, 1.5!}}
        Dim etime() As Single = {1000, 2000}
        gclvCurrentClavParms.Noise = 0
        TransferClavData(CData, 50000, etime, 3.5!, 7.9!, cform)
        Assert.True(gscnCurrentScans.Interference)
        Assert.EndsWith(".ip0", gscnCurrentScans.ScanList(1))
        Assert.Equal(1.5!, gscnCurrentScans.RawY(1, 1))
    End Sub
End Class
