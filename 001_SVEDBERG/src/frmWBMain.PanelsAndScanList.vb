' Keeps one analysis window's state in step with the main form: it enables menu items, picks the
' default data folder, switches panels, colours the analysis tree, clones the analysis, builds the
' window title and handles the scan list's context menu, check boxes and Notepad edits.
' SwitchContext points the global current-form, fit, scans and Claverie variables at this window
' and then calls UpdateTreeStatus, which ends in MoveTreeSelection, and then CheckMenuStatus.
' CheckMenuStatus reads gfitCurrentFit as well as this form's Fit, so it gives the right answer
' only after SwitchContext has run for this window. IsInitializing and mblnSettingButtons are
' checked at the top of event handlers so that setup code and programmatic changes to radio
' buttons do not re-run their side effects.
Option Strict Off
Option Explicit On

Imports System.Drawing.Text
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Printing

Partial Friend Class frmWBMain
#Region "Low-level fitting variables"
	Inherits System.Windows.Forms.Form


#End Region
#Region "Private Methods and Functions"
    ''' <summary>
    ''' Sets every save, copy and write menu item on the main form to True or False on each call, so
    ''' no item keeps a stale state from another analysis window. Save As needs loaded data and
    ''' unsaved changes, while Save also needs gfitCurrentFit.WasSaved, so a fit that was never
    ''' saved gets only Save As.
    ''' </summary>
    Public Sub CheckMenuStatus()
        '--------------------------------------------------
        'Mark the save menu items least as enabled or not
        'If they should not be enabled I let them go disabled by default.
        '--------------------------------------------------
        If Fit.DataLoaded Then
            If IsDirty Then
                gfrmMainForm.mnuDoFitSaveAs.Enabled = True
                If gfitCurrentFit.WasSaved Then
                    gfrmMainForm.mnuDoFitSave.Enabled = True
                Else
                    gfrmMainForm.mnuDoFitSave.Enabled = False
                End If
                gfrmMainForm.SaveToolStripButton.Enabled = True
            Else
                gfrmMainForm.mnuDoFitSaveAs.Enabled = False
                gfrmMainForm.mnuDoFitSave.Enabled = False
                gfrmMainForm.SaveToolStripButton.Enabled = False
            End If
        Else
            gfrmMainForm.mnuDoFitSaveAs.Enabled = False
            gfrmMainForm.mnuDoFitSave.Enabled = False
            gfrmMainForm.SaveToolStripButton.Enabled = False
        End If

        '--------------------------------------------------
        'Mark the copy/write menu items least as enabled or not
        'If they should not be enabled I let them go disabled by default.
        '--------------------------------------------------
        If Fit.FunctionComputed Then
            gfrmMainForm.mnuCopyFitData.Enabled = True
            gfrmMainForm.mnuCopyFitFunction.Enabled = True
            gfrmMainForm.mnuCopyResiduals.Enabled = True
            gfrmMainForm.mnuWriteFitData.Enabled = True
            gfrmMainForm.mnuWriteFitFunction.Enabled = True
            gfrmMainForm.mnuWriteResiduals.Enabled = True
            ' The species items need more than one species, so a NumSpecies of 1 disables both the
            ' copy and the write item.
            If gfitCurrentFit.NumSpecies > 1 Then
                gfrmMainForm.mnuCopySpecies.Enabled = True
            Else
                gfrmMainForm.mnuCopySpecies.Enabled = False
            End If
            If gfitCurrentFit.NumSpecies > 1 Then
                gfrmMainForm.mnuWriteSpecies.Enabled = True
            Else
                gfrmMainForm.mnuWriteSpecies.Enabled = False
            End If
            If Fit.DoTIN Then
                gfrmMainForm.mnuCopyTIN.Enabled = True
                gfrmMainForm.mnuWriteTIN.Enabled = True
                gfrmMainForm.mnuSaveTIN.Enabled = True
            Else
                gfrmMainForm.mnuCopyTIN.Enabled = False
                gfrmMainForm.mnuWriteTIN.Enabled = False
                gfrmMainForm.mnuSaveTIN.Enabled = False
            End If
            If Fit.DoRIN Then
                gfrmMainForm.mnuCopyRIN.Enabled = True
                gfrmMainForm.mnuWriteRIN.Enabled = True
            Else
                gfrmMainForm.mnuCopyRIN.Enabled = False
                gfrmMainForm.mnuWriteRIN.Enabled = False
            End If
        Else
            gfrmMainForm.mnuCopyFitData.Enabled = False
            gfrmMainForm.mnuCopyFitFunction.Enabled = False
            gfrmMainForm.mnuCopyResiduals.Enabled = False
            gfrmMainForm.mnuWriteFitData.Enabled = False
            gfrmMainForm.mnuWriteFitFunction.Enabled = False
            gfrmMainForm.mnuWriteResiduals.Enabled = False
            gfrmMainForm.mnuCopySpecies.Enabled = False
            gfrmMainForm.mnuWriteSpecies.Enabled = False
            gfrmMainForm.mnuCopyTIN.Enabled = False
            gfrmMainForm.mnuWriteTIN.Enabled = False
            gfrmMainForm.mnuCopyRIN.Enabled = False
            gfrmMainForm.mnuWriteRIN.Enabled = False
            gfrmMainForm.mnuSaveTIN.Enabled = False
        End If

        ' The scan-data items are offered only on step 1 and only when optMen3d is not checked.
        If CurrentStep = 1 And Not optMen3d.Checked Then
            gfrmMainForm.mnuCopyScanData.Enabled = True
            gfrmMainForm.mnuWriteScanData.Enabled = True
        Else
            gfrmMainForm.mnuCopyScanData.Enabled = False
            gfrmMainForm.mnuWriteScanData.Enabled = False
        End If
    End Sub
#Region "Setting Defaults"
    ''' <summary>
    ''' Fills SaveToDir from the settings and Fit.DataFromDirectory from the remembered or current
    ''' folder. A fixed list of folders on InitialDrive and then on c:\ is searched only when that
    ''' folder is empty or does not exist. When nothing at all is found, the folder stays at
    ''' CurDir().
    ''' </summary>
    Friend Sub SetDefaultDir()
        '--------------------------------------------------
        'PURPOSE: Find the correct directory where our
        '  data is found for this analysis.
        '
        'Four possible locations, in order (assume c:\ for local drive)
        '  [the order is reversed since we search for
        'files for the most recent date]
        '
        '  1) c:\xlawin\xlidata\yymmdd
        '  2) c:\xlawin\xladata\yymmdd
        '  3) c:\xlawin\xlidata
        '  4) c:\xlawin\xladata
        '  5) c:\xlidata\yymmdd
        '  6) c:\xladata\yymmdd
        '  7) c:\xlidata
        '  8) c:\xladata
        '--------------------------------------------------
        Dim ThisDir As String
        Dim Disk As String
        Dim FindDataDirective As Short
        Dim strSearchString As String
        Dim strMostRecentYear As String
        Dim strMostRecentDir As String
        Dim strTemp As String

        '--------------------------------------------------
        'Automatically load the most recent data
        'directory that we can find (sequentially
        'search back to the first date available, check
        'drives, and finally walk through the list of
        'subdirectories to get to the most recent one
        '(or easiest to find?
        '--------------------------------------------------
        strMostRecentYear = ""
        strMostRecentDir = ""

        'Import the defaul save path when Sved starts up.
        On Error Resume Next


        ThisDir = My.Settings.SaveToDirectory

        Err.Clear()
        ' Len guards against an empty setting, and Dir with the Directory attribute returns a
        ' non-empty string only when the path exists.
        If (Len(ThisDir) > 0) And Dir(ThisDir, FileAttribute.Directory) <> "" Then
            If Err.Number Then
            Else
                SaveToDir = ThisDir
            End If
        End If


        ' RememberScanLocation picks the global default scan folder, and otherwise the current
        ' fit's own folder. In both cases an empty value falls back to the LastDataDirectory
        ' setting.
        If RememberScanLocation Then
            If gstrDefaultScanFolder <> "" Then
                ThisDir = gstrDefaultScanFolder
            Else
                ThisDir = My.Settings.LastDataDirectory
            End If
        Else

            If gfitCurrentFit.DataFromDirectory <> "" Then
                ThisDir = gfitCurrentFit.DataFromDirectory
            Else
                ThisDir = My.Settings.LastDataDirectory
            End If
        End If

        Err.Clear()
        If (Len(ThisDir) > 0) And Dir(ThisDir, FileAttribute.Directory) <> "" Then
            If Err.Number Then
            Else
                Fit.DataFromDirectory = ThisDir
                ' The trailing backslash is dropped so that the later "\" & subfolder joins do not
                ' double it; for example "C:\data\" becomes "C:\data".
                If Strings.Right(Fit.DataFromDirectory, 1) = "\" Then
                    Fit.DataFromDirectory = Strings.Left(Fit.DataFromDirectory, Len(Fit.DataFromDirectory) - 1)
                End If

                'Find most recent
                'First look in any 6 digit directory in this directory, and get the highest date
                strSearchString = Format((Year(Now) Mod 100), "00") & Format(Month(Now), "00") & Format(Microsoft.VisualBasic.DateAndTime.Day(Now), "00")
                Err.Clear()
                ' If today's subfolder is missing, the method exits at the Else below and keeps
                ' the base folder. If Dir raised here, control falls through to the fixed-location
                ' search instead.
                If (Dir(Fit.DataFromDirectory & "\" & strSearchString, FileAttribute.Directory) <> "") Then
                    If Err.Number Then
                    Else
                        'Found data for today, assign it and use it
                        Fit.DataFromDirectory = Fit.DataFromDirectory & "\" & strSearchString
                        ' Dir with the Directory attribute also returns plain files, so GetAttr
                        ' filters down to folders. Dir() with no arguments continues the same
                        ' listing until it returns "".
                        strTemp = Dir(Fit.DataFromDirectory & "\" & "*.*", FileAttribute.Directory)
                        Do While strTemp <> ""
                            If (GetAttr(Fit.DataFromDirectory & "\" & strTemp) And FileAttribute.Directory) = FileAttribute.Directory Then
                                If Len(strTemp) = 6 And IsNumeric(strTemp) Then
                                    ' Names are compared with Val, and an empty strMostRecentDir
                                    ' counts as 0, so the highest six-digit numeric folder name
                                    ' wins.
                                    If Val(strTemp) > Val(strMostRecentDir) Then
                                        strMostRecentDir = strTemp
                                    End If
                                End If
                            End If
                            strTemp = Dir()
                        Loop
                        If strMostRecentDir <> "" Then
                            Fit.DataFromDirectory = Fit.DataFromDirectory & "\" & strMostRecentDir
                        End If
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
        End If

        'LCases drive name
        Disk = LCase(GNLLSQ_Pre_Post.InitialDrive) & ":\"
        'Save current default directory
        Fit.DataFromDirectory = CurDir()
        'Use today's date
        Do
            strMostRecentYear = Format((Year(Now) Mod 100), "00") & Format(Month(Now), "00") & Format(Microsoft.VisualBasic.DateAndTime.Day(Now), "00")
            strMostRecentDir = Format((Year(Now) Mod 100), "00") & Format(Month(Now), "00") & Format(Microsoft.VisualBasic.DateAndTime.Day(Now), "00")
            'Four possible locations, in order (assume c:\ for local drive)
            '    1) c:\xlawin\xlidata\yymmdd
            '    2) c:\xlawin\xladata\yymmdd
            '    3) c:\xlawin\xlidata
            '    4) c:\xlawin\xladata
            '    5) c:\xlidata\yymmdd
            '    6) c:\xladata\yymmdd
            '    7) c:\xlidata
            '    8) c:\xladata
            ThisDir = Disk & "xlawin\xlidata\" & strMostRecentYear
            strTemp = Disk & "xlawin\xladata\" & strMostRecentYear
            Err.Clear()
            ' A dated folder is accepted only if it holds at least one normal file, while the
            ' undated xlidata and xladata folders only need to exist.
            If (Dir(ThisDir & "\*.*", FileAttribute.Normal) <> "") Then
                Fit.DataFromDirectory = ThisDir
                FindDataDirective = -1
            Else
                If (Dir(strTemp & "\*.*", FileAttribute.Normal) <> "") Then
                    'We found that directory
                    Fit.DataFromDirectory = strTemp
                    FindDataDirective = -1
                Else
                    'Try less specific
                    If Dir(Disk & "xlawin\xlidata", FileAttribute.Directory) <> "" Then
                        Fit.DataFromDirectory = Disk & "xlawin\xlidata"
                        FindDataDirective = -1
                    Else
                        If Dir(Disk & "xlawin\xladata", FileAttribute.Directory) <> "" Then
                            Fit.DataFromDirectory = Disk & "xlawin\xladata"
                            FindDataDirective = -1
                        End If
                    End If
                End If
            End If
            'Try XLIDATA if XLAWIN\XLIDATA failed
            If FindDataDirective = 0 Then
                ThisDir = Disk & "xlidata\" & strMostRecentYear
                strTemp = Disk & "xladata\" & strMostRecentYear
                Err.Clear()
                If (Dir(ThisDir & "\*.*", FileAttribute.Normal) <> "") Then
                    Fit.DataFromDirectory = ThisDir
                    FindDataDirective = -1
                Else
                    If (Dir(strTemp & "\*.*", FileAttribute.Normal) <> "") Then
                        'We found that directory
                        Fit.DataFromDirectory = strTemp
                        FindDataDirective = -1
                    Else
                        'Try less specific
                        If Dir(Disk & "xlidata", FileAttribute.Directory) <> "" Then
                            Fit.DataFromDirectory = Disk & "xlidata"
                            FindDataDirective = -1
                        Else
                            If Dir(Disk & "xladata", FileAttribute.Directory) <> "" Then
                                Fit.DataFromDirectory = Disk & "xladata"
                                FindDataDirective = -1
                            End If
                        End If
                    End If
                End If
            End If
            ' When nothing is found and the drive is already c:\, the method exits with CurDir()
            ' as the folder; otherwise the second pass repeats the search on c:\.
            If FindDataDirective = 0 Then
                If Disk <> "c:\" Then
                    Disk = "c:\"
                Else
                    Exit Sub
                End If
            Else
                GoTo nextdisk
            End If
        Loop


' ThisDir still holds the dated xlidata path of the last pass. If that folder has files it is
' chosen again; otherwise the folder found above stays.
nextdisk:
        'Use the CORRECT C: drive if we had to fallback to easy :)
        Err.Clear()
        If (Dir(ThisDir & "\*.*", FileAttribute.Normal) <> "") Then
            If Err.Number Then
            Else
                Fit.DataFromDirectory = ThisDir
            End If
        End If
    End Sub

#End Region
#End Region
#Region "Main-Program OCX Routines"
    '**************************************************
    'In a lot of cases I set all options in
    'all menues to disabled then selectively
    'set options to enabled based on the current
    'state of the program.  Other than being a
    'good habbit, I do this because the various
    'checked states are controled solely through
    'code.  The way I do it ensures that options
    'that are not appropriate are either unchecked
    'or disabled.  It takes more code, but it's
    'clean.
    '**************************************************
#End Region 'END MAIN PROGRAM SECTION

#Region "OCX control events"
    ''' <summary>
    ''' Removes this analysis's node from the main form's tree, found by the root node's index.
    ''' </summary>
    Private Sub frmWBMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        gfrmMainForm.RemoveAnalysisTree(TreeRoot.Index)
    End Sub
    'END OF OCX CONTROLS COMMON SECTION

    Private Sub optFluorescence_CheckedChanged(ByVal eventsender As System.Object, ByVal e As System.EventArgs) Handles optFluorescence.CheckedChanged
        ' IsInitializing skips the work during form setup. mblnSettingButtons is set while the
        ' radio buttons are changed from code, so the CheckedChanged events this raises return at
        ' once.
        If IsInitializing Then Exit Sub
        If eventsender.Checked Then
            If mblnSettingButtons Then Exit Sub
            If lstFileList.Items.Count Then
                ' On Cancel, the previous option is re-checked from the Interference flag, with
                ' absorbance whenever Interference is False, and no scan data changes.
                If MsgBox("Changing scan type will delete scans already loaded.", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, TheProgram) = MsgBoxResult.Cancel Then
                    mblnSettingButtons = True
                    If Fit.Data.Scans.Interference Then
                        optInterference.Checked = True
                    Else
                        optAbsorbance.Checked = True
                    End If
                    mblnSettingButtons = False
                    Exit Sub
                End If
                ' On OK, the loaded scans are thrown away and the tree and step sequence are
                ' refreshed before the scan type is switched.
                lstFileList.Items.Clear()
                Fit.Data.Scans.ScansLoaded = False
                UpdateTreeStatus()
                CheckSequenceStatus()
            End If
            Fit.Data.Scans.Interference = False
            Fit.Data.Scans.Fluorescence = True
            ' Fluorescence turns off despiking. The jitter and fringe controls are enabled only
            ' once the meniscus has been set; otherwise they keep their current state.
            chkDespike.Enabled = False
            txtSpikeThreshold.Enabled = False
            If Fit.Data.Scans.MeniscusSet Then
                fraJitter.Enabled = True
                chkJitterAuto.Enabled = True
                chkJitterManual.Enabled = True
                fraFringe.Enabled = True
                chkFringeAuto.Enabled = True
                chkFringeManual.Enabled = True
                cmbFringeMethod.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides every other visible panel and then shows, enables and raises the chosen one. index
    ''' must be within mctrlPanels, and InitPanelArray must already have filled the array.
    ''' </summary>
    Public Sub ActivatePanel(ByVal index As Integer)
        Dim i As Integer
        'Hide all other panels
        For i = 0 To UBound(mctrlPanels)
            If i <> index And mctrlPanels(i).Visible Then
                mctrlPanels(i).Hide()
            End If
        Next i
        'Show and activate the selected panel
        mctrlPanels(index).Show()
        mctrlPanels(index).Enabled = True
        mctrlPanels(index).BringToFront()
    End Sub

    ''' <summary>
    ''' Fills slots 0 to 6 of mctrlPanels with the seven designer panels, in order, so that
    ''' ActivatePanel can address them by index.
    ''' </summary>
    Private Sub InitPanelArray()
        mctrlPanels(0) = Panel0
        mctrlPanels(1) = Panel1
        mctrlPanels(2) = Panel2
        mctrlPanels(3) = Panel3
        mctrlPanels(4) = Panel4
        mctrlPanels(5) = Panel5
        mctrlPanels(6) = Panel6
    End Sub

#End Region
#Region "Top-Level Form Routines"


    ''' <summary>
    ''' Bolds this analysis's root node and resets every other window's root to the tree's own font.
    ''' Step nodes up to HighestStep get normal text and later ones are greyed; for example,
    ''' HighestStep 3 leaves nodes 1 to 3 normal and greys 4 to 6. It returns early when there is no
    ''' TreeRoot or the form is still initializing.
    ''' </summary>
    Public Sub UpdateTreeStatus()
        Dim i As Integer, t As Integer
        If TreeRoot Is Nothing Then Exit Sub
        If IsInitializing Then Exit Sub
        With TreeRoot
            '       Force the font to bolded for the current analysis only
            .NodeFont = gfntTreeBoldFont
            t = .Index
            For i = 0 To UBound(gfrmMainForm.frmFormMainArray)
                If gfrmMainForm.frmFormMainArray(i) IsNot Nothing Then
                    If gfrmMainForm.frmFormMainArray(i).TreeRoot IsNot Nothing Then
                        If gfrmMainForm.frmFormMainArray(i).TreeRoot.Index <> t Then
                            gfrmMainForm.frmFormMainArray(i).TreeRoot.NodeFont = gfrmMainForm.trvAnalTree.Font
                        End If
                    End If
                End If
            Next i
            .NodeFont = gfntTreeBoldFont

            If HighestStep >= 1 Then
                .Nodes(1).ForeColor = SystemColors.WindowText
            Else
                .Nodes(1).ForeColor = SystemColors.GrayText
            End If
            If HighestStep >= 2 Then
                .Nodes(2).ForeColor = SystemColors.WindowText
            Else
                .Nodes(2).ForeColor = SystemColors.GrayText
            End If
            If HighestStep >= 3 Then
                .Nodes(3).ForeColor = SystemColors.WindowText
            Else
                .Nodes(3).ForeColor = SystemColors.GrayText
            End If
            If HighestStep >= 4 Then
                .Nodes(4).ForeColor = SystemColors.WindowText
            Else
                .Nodes(4).ForeColor = SystemColors.GrayText
            End If
            If HighestStep >= 5 Then
                .Nodes(5).ForeColor = SystemColors.WindowText
            Else
                .Nodes(5).ForeColor = SystemColors.GrayText
            End If
            If HighestStep >= 6 Then
                .Nodes(6).ForeColor = SystemColors.WindowText
            Else
                .Nodes(6).ForeColor = SystemColors.GrayText
            End If
            ' This overrides the HighestStep test for node 6. Even at HighestStep 6, the node
            ' stays grey unless a fit has completed or a simulation function has been computed.
            If (Fit.FunctionComputed And Fit.IsSimulation) Or Fit.FitCompleted Then
                .Nodes(6).ForeColor = SystemColors.WindowText
            Else
                .Nodes(6).ForeColor = SystemColors.GrayText
            End If
            If Fit.IsSimulation Then
                .Nodes(6).Text = "Graph simulation results"
            Else
                .Nodes(6).Text = "Graph fit results"
            End If
        End With
        gfrmMainForm.trvAnalTree.Refresh()
        ' Ends by selecting the node for CurrentStep, so the tree always shows the step this
        ' window is on.
        MoveTreeSelection(CurrentStep)
    End Sub

    ''' <summary>
    ''' SettingTree is raised around the selection so that the main form's tree handlers can tell a
    ''' programmatic change from a user click. Because of Resume Next, an out-of-range tb leaves the
    ''' selection alone, and the flag is still cleared.
    ''' </summary>
    Public Sub MoveTreeSelection(ByVal tb As Integer)
        On Error Resume Next
        gfrmMainForm.SettingTree = True
        With TreeRoot
            .Nodes(0).EnsureVisible()
            gfrmMainForm.trvAnalTree.SelectedNode = .Nodes(tb)
        End With
        gfrmMainForm.SettingTree = False
    End Sub

    Private Sub frmWBMain_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        SwitchContext()
    End Sub

    ''' <summary>
    ''' While a graph interaction is pending, cancelling validation keeps focus from leaving the
    ''' marker.
    ''' </summary>
    Private Sub pbMeniscusMarker_Validating(sender As Object, e As CancelEventArgs)
        If mblnGraphInteractionIsPending Then e.Cancel = True
    End Sub

    Private Sub frmWBMain_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        SwitchContext()
    End Sub
    Private Sub frmWBMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Activate()
    End Sub

    ''' <summary>
    ''' The order matters: the global fit and scans are set before UpdateTreeStatus and
    ''' CheckMenuStatus, both of which read them. Both GotFocus and Enter call this, while Click and
    ''' MouseDown go through Activate.
    ''' </summary>
    Public Sub SwitchContext()
        gfrmCurrentfrmMain = Me
        gfitCurrentFit = Me.Fit
        gscnCurrentScans = Me.Fit.Data.Scans
        gclvCurrentClavParms = Me.ClaverieParms
        UpdateTreeStatus()
        CheckMenuStatus()
        ScrollControlIntoView(Me.cmdNext)
    End Sub



    Private Sub frmWBMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Activate()
    End Sub

    Private Sub Panel0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel0.Click, Panel1.Click, Panel2.Click, Panel3.Click, Panel4.Click, Panel5.Click, Panel6.Click
        Activate()
    End Sub

    Private Sub lblUserPrompt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUserPrompt.Click
        Activate()
    End Sub

    ''' <summary>
    ''' Copies this analysis into newfrm, which must already have a TreeRoot. CloneCount is raised
    ''' on the source first, so successive clones of "Run" are named "Run_1", "Run_2" and so on. The
    ''' clone note is logged here before the RTF is copied, so the new window's log ends with that
    ''' note.
    ''' </summary>
    Public Sub Copy(ByRef newfrm As frmWBMain)
        Me.Fit.Copy(newfrm.Fit)
        newfrm.IsInitializing = Me.IsInitializing
        Me.CloneCount += 1
        newfrm.AnalysisName = Me.AnalysisName & "_" & Me.CloneCount.ToString
        newfrm.SetWindowText()
        newfrm.HighestStep = Me.HighestStep
        newfrm.CurrentStep = Me.CurrentStep
        newfrm.ClaverieParms = Me.ClaverieParms
        newfrm.TotalClaverieConcentration = Me.TotalClaverieConcentration
        newfrm.ClaverieHasNoise = Me.ClaverieHasNoise
        newfrm.ClaverieSummed = Me.ClaverieSummed
        newfrm.LoadedSedfitParameters = Me.LoadedSedfitParameters
        newfrm.Fit.SavedFileName = newfrm.AnalysisName
        newfrm.TreeRoot.Text = newfrm.AnalysisName
        Me.AddtoLog("The analyis was cloned to this new window. The log from that cloned analysis has been copied to this log.")
        newfrm.rtbLog.AppendRTFCodes(Me.rtbLog.Rtf)
    End Sub

    ''' <summary>
    ''' A saved fit shows a shortened path. For example, "C:\a\b\c\f.fit" splits into five parts (ni
    ''' = 4) and gives "C:\...\b\c\f"; "C:\a\f.fit" (ni = 2) gives "C:\a\f"; and "C:\f.fit" (ni = 1)
    ''' gives "C:\f". An unsaved fit shows AnalysisName.
    ''' </summary>
    Public Sub SetWindowText()
        If Me.Fit.WasSaved Then
            Dim s As String() = Me.Fit.SavedFileName.Split(Path.DirectorySeparatorChar)
            Dim rt As String = Path.GetPathRoot(Me.Fit.SavedFileName)
            Dim ni As Integer = UBound(s)
            Dim bn As Boolean = (ni > 2)
            If bn Then
                Me.Text = rt & "..." & Path.DirectorySeparatorChar & s(UBound(s) - 2) & Path.DirectorySeparatorChar & s(UBound(s) - 1) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(Me.Fit.SavedFileName)
            Else
                bn = (ni = 2)
                If bn Then
                    Me.Text = rt & s(1) & Path.DirectorySeparatorChar & Path.GetFileNameWithoutExtension(Me.Fit.SavedFileName)
                Else
                    bn = (ni = 1)
                    If bn Then
                        Me.Text = rt & Path.GetFileNameWithoutExtension(Me.Fit.SavedFileName)
                    Else
                        bn = (ni = 0)
                        If bn Then
                            Me.Text = Path.GetFileNameWithoutExtension(Me.Fit.SavedFileName)
                        End If
                    End If
                End If
            End If
        Else
            Me.Text = Me.AnalysisName
        End If
        If Me.Fit.Data.Scans.ScansLoaded Then
            ' Adds the scan range: the first scan without its extension, and the entry at
            ' HighestIndex - 1 exactly as stored in ScanList.
            Me.Text = Me.Text & " [" & Path.GetFileNameWithoutExtension(Me.Fit.Data.Scans.ScanList(0)) & "..." & Me.Fit.Data.Scans.ScanList(Me.Fit.Data.Scans.HighestIndex - 1) & "]"
        End If
    End Sub

    ''' <summary>
    ''' Show Header and Edit Scan both act on the selected scan, so they are disabled when no row is
    ''' selected.
    ''' </summary>
    Private Sub mnuFileListContext_Popup(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuFileListContext.Opening
        If Me.lstFileList.SelectedIndex = -1 Then
            Me.mnuShowHeader.Enabled = False
            Me.mnuEditScan.Enabled = False
        Else
            Me.mnuShowHeader.Enabled = True
            Me.mnuEditScan.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A new InfoBox is made on each click and disposed once ShowInfo returns. Its position adds up
    ''' the form, panel and list offsets, the tree width and half the list width.
    ''' </summary>
    Private Sub mnuShowHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShowHeader.Click
        Dim i As Integer
        Dim TheBigBox As New InfoBox
        If Me.lstFileList.SelectedIndex >= 0 Then
            With Me.lstFileList
                i = .SelectedIndex
                ShowInfo(i, .TopIndex, Me.Left + lstFileList.Left + Panel0.Left + gfrmMainForm.trvAnalTree.Width + .Width \ 2, Me.Top + lstFileList.Top + Panel0.Top, TheBigBox)
            End With
        End If
        TheBigBox.Dispose()
    End Sub

    ''' <summary>
    ''' With no row selected, scanindex stays 0 and the first scan is opened. Notepad runs with
    ''' Shell's wait flag set, so the main form stays minimized and disabled until Notepad exits.
    ''' The file's write time is then compared with the time taken before editing to decide whether
    ''' to reload it.
    ''' </summary>
    Private Sub mnuEditScan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditScan.Click
        Dim scanindex As Integer
        Dim FileName As String
        Dim sTemp As String
        Dim dteScanWriteDate As Date
        Dim LastState As FormWindowState
        Dim eInfo As System.IO.FileInfo
        Dim fntNew As System.IO.FileInfo
        If Me.lstFileList.SelectedIndex >= 0 Then
            scanindex = Me.lstFileList.SelectedIndex
        End If
        FileName = Me.Fit.Data.Scans.ScanDirectories(scanindex) & Path.DirectorySeparatorChar & Me.Fit.Data.Scans.ScanList(scanindex)
        Try
            'Just a simple error trap to ensure file existence
            sTemp = Dir(FileName)
            eInfo = New System.IO.FileInfo(FileName)
            dteScanWriteDate = eInfo.LastWriteTime
            LastState = gfrmMainForm.WindowState
            gfrmMainForm.WindowState = FormWindowState.Minimized
            gfrmMainForm.Enabled = False
            Shell("Notepad.exe """ & FileName & """", AppWinStyle.NormalFocus, True)
        Catch ex As Exception
            MsgBox("Unable to locate scan " & FileName & "; aborting edit.", MsgBoxStyle.Exclamation, TheProgram)
            Exit Sub
        End Try
        gfrmMainForm.WindowState = LastState
        gfrmMainForm.Enabled = True
        fntNew = New System.IO.FileInfo(FileName)
        Dim nLenTheFileName As Short
        Dim kode As Integer
        Dim offs As Single
        Dim rpm As Integer
        Dim tempt As Single
        Dim wvl As Integer
        If fntNew.LastWriteTime = dteScanWriteDate Then
            MsgBox("Scan " & FileName & " was not modified so it will NOT be reloaded.", MsgBoxStyle.Information, TheProgram)
        Else
            sTemp = ""
            ' The channel count is set only when the text after the first dot in gstrTheFileName
            ' starts with "RI" in any case, such as "x.ri2". Otherwise it stays 0.
            If UCase(Mid(gstrTheFileName, InStr(gstrTheFileName, ".") + 1, 2)) = "RI" Then
                If gscnCurrentScans.PseudoAbsorbance Then nLenTheFileName = gscnCurrentScans.IntensityChannel + 1 Else nLenTheFileName = 0
            End If
            Me.Fit.Data.Scans.ReadRawData(FileName, scanindex, sTemp, kode, offs, rpm, tempt, wvl, gscnCurrentScans.PseudoAbsorbance, nLenTheFileName, False, False)
            ' After a reload the despike and DataLoaded flags are cleared and the window is marked
            ' dirty, so later steps process the edited scan again.
            Me.Fit.Data.Scans.DidDespike = False
            Me.Fit.DataLoaded = False
            IsDirty = True
            MsgBox("Modified scan " & FileName & " has been reloaded", MsgBoxStyle.Information, TheProgram)
        End If
        gfrmCurrentfrmMain.Focus()
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the state changes, so GetItemChecked returns the old state, and a
    ''' checked item being toggled is logged as removed from the fit. Any toggle invalidates the fit
    ''' data and clears the RMinFromS and RMaxFromS flags.
    ''' </summary>
    Private Sub lstFileList_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstFileList.ItemCheck

        If IsInitializing Then Exit Sub
        If mblnSettingButtons Then Exit Sub
        With Fit.Data.Scans
            .DidDespike = False
        End With
        Fit.IsNewData = True
        Fit.InvalidateFitData()
        Fit.Data.RMinFromS = False
        Fit.Data.RMaxFromS = False
        If lstFileList.GetItemChecked(e.Index) Then
            AddtoLog("Removed scan " & lstFileList.GetItemText(lstFileList.Items(e.Index)) & " from data to be fitted.")
        Else
            AddtoLog("Returned scan " & lstFileList.GetItemText(lstFileList.Items(e.Index)) & " to data to be fitted.")
        End If
    End Sub

    ''' <summary>
    ''' A right-click first selects the row under the cursor, so the context menu's Opening handler
    ''' sees that row. A click on empty space yields -1 and clears the selection, which disables
    ''' both menu items.
    ''' </summary>
    Private Sub lstFileList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstFileList.MouseDown
        Dim p As Point
        If e.Button = Windows.Forms.MouseButtons.Right Then
            p.X = e.X
            p.Y = e.Y
            lstFileList.SelectedIndex = lstFileList.IndexFromPoint(p)
            mnuFileListContext.Show(lstFileList, p)
        End If
    End Sub
#End Region
End Class
