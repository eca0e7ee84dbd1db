Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmWBMain
	Inherits System.Windows.Forms.Form
	
	'holds sedfit and sedanal parameters if they're loaded in

    Private mblnNoFewPointsWarning As Boolean
    Private mLastWindowState As System.Windows.Forms.FormWindowState

    ''' <summary>
    ''' Callers read FilesAdded, WasFileList and Fit.WasAborted after this returns. WasAborted is
    ''' True when nothing was loaded.
    ''' </summary>
    Public Sub LoadFileGroup(ByRef flag As Boolean, ByRef FilesAdded() As String, ByRef WasFileList As Boolean, ByVal IsReplacement As Boolean)
        'flag is whether or not we need to erase the current selected scans/preprocessing, like for a file list
        'filesadded contains the file names added in this file load
        'WasFileList is true if a file list was loaded in this call
        'IsReplacement means the user has thrown out the loaded scans and is completely replacing them; 
        'different from when they just add more "unlike" scans.

        Dim I As Integer
        Dim lngNumFiles As Short
        Dim strFiles(0) As String
        Dim Count As Integer
        Dim EveryN As Integer
        Dim NoPreviousScanFiles As Boolean
        Dim Is2DRIScans As Boolean
        Dim IntensityOption As Short
        Dim dblRawFileUV As Single
        Dim dblRawFileIntensity As Single
        Dim SolnNum, SegNum As Integer
        Dim SortOption As Boolean
        Dim Msg As String
        Dim intNumberOfScans As Integer

        Msg = "" 'for comments

        ' Initialize file open dialog box settings
        InitFileOpen()

        ' Cleared first so that an abort from an earlier call is not reported for this one.
        Fit.WasAborted = False

        'allow user to select multiple files
        dlgFileOpen.Title = "Select Multiple Scan Files"

        Try
            If dlgFileOpen.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' The main form stays disabled for the whole load so the user cannot start another
                ' action.
                gfrmMainForm.Enabled = False
                Cursor = System.Windows.Forms.Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()

                'remove list and data if flag is set
                If flag = True Then
                    ' Replacing the data shrinks the scan arrays back to 10 slots before the new
                    ' names are parsed.
                    With Fit.Data.Scans
                        .ReDimSetArrays((10), True)
                    End With
                    'make sure the New Data File button is disabled
                    Fit.DataFromDirectory = ""

                End If

                'read names, extract directory
                ParseFileNames(dlgFileOpen.FileNames, strFiles, lngNumFiles, Fit.DataFromDirectory, WasFileList)

                ' Each early exit must restore the cursor and re-enable the main form itself,
                ' because Exit Sub skips the reset after the inner Try.
                If lngNumFiles = 0 Then
                    Fit.WasAborted = True
                    'exit if no files selected
                    Cursor = System.Windows.Forms.Cursors.Default
                    gfrmMainForm.Enabled = True
                    Exit Sub
                End If

                If Not flag Then
                    'this is on Load More
                    If WasFileList Then
                        MsgBox("Sorry, SEDFIT file lists cannot be used to add additional scans. Try again, and this time select one or more scan file names you want to add to this analysis.", MsgBoxStyle.Information, TheProgram)
                        Fit.WasAborted = True
                        Cursor = System.Windows.Forms.Cursors.Default
                        gfrmMainForm.Enabled = True
                        Exit Sub
                    End If
                    'check for dups - indicates they tried loading more the wrong way
                    Fit.Data.Scans.RemoveDuplicatesfromList(strFiles, lngNumFiles, Fit.DataFromDirectory)

                    ' Removing duplicates can leave no files, and that is treated as an abort.
                    If lngNumFiles = 0 Then
                        Fit.WasAborted = True
                        'exit if no files selected
                        Cursor = System.Windows.Forms.Cursors.Default
                        gfrmMainForm.Enabled = True
                        Exit Sub
                    End If
                    'if there were already scans (1-2), we are appending new scans, so there is no 
                    'previous data file (so InvalidateData will not require it to be reloaded)
                    With Fit.Data.Scans
                        ' Starting at HighestIndex makes the new scans append after the ones
                        ' already loaded instead of overwriting them.
                        .CurrentIndex = .HighestIndex
                    End With
                End If

                'redim the added list to copy the filenames into
                ReDim FilesAdded(lngNumFiles - 1)

                'display the last file being read?
                gstrTheFileName = strFiles(lngNumFiles - 1)
                gstrFullFileName = Fit.DataFromDirectory & "\" & gstrTheFileName

                'no longer disabled after clicking the New Data File button
                SetFileTypeButtons()

                ' Takes the two characters after the first "." in the name. For example,
                ' "scan.ri1" gives "RI". If the name has no ".", InStr returns 0 and the first two
                ' characters of the name are tested instead.
                Is2DRIScans = UCase(Mid(gstrTheFileName, InStr(gstrTheFileName, ".") + 1, 2)) = "RI"
                'look for 2DRI first scan

                If Is2DRIScans Then
                    'load 2DRI first scan form
                    Dim RIForm As New frmIntensity
                    RIForm.ShowDialog()
                    ' SortOption is True only for RI scans. It is passed to ReadRawData and also
                    ' gates the renaming further down.
                    SortOption = True
                    If Not gscnCurrentScans.PseudoAbsorbance Then
                        IntensityOption = 0
                    Else
                        ' Channel numbers are shifted up by one so that 0 can mean no intensity
                        ' channel. For example, channel 0 is passed as 1.
                        IntensityOption = gscnCurrentScans.IntensityChannel + 1
                    End If
                End If

                'clear array if new file (not adding scan to existing file)
                If flag Then
                    Fit.Data.Scans.CurrentIndex = 0
                    Fit.Data.Scans.HighestIndex = 0
                    lstFileList.Items.Clear()
                    ' Clears the whole ScanList, not only the slots up to HighestIndex.
                    Array.Clear(Fit.Data.Scans.ScanList, 0, UBound(Fit.Data.Scans.ScanList) + 1)
                End If

                'determine if every scan should be loaded, or just every nth scan
                If chkLoadEveryN.CheckState Then
                    EveryN = CInt(spnLoadEveryN.Value)
                Else
                    EveryN = 1
                End If

                lblUserPrompt.Text = "Loading scans..."
                lblUserPrompt.Update()
                'implemented every nth scan capability in this loop by changing counter increments

                Try
                    ' Step EveryN loads only every nth selected file. For example, 10 files with
                    ' EveryN = 3 read indices 0, 3, 6 and 9.
                    For I = 0 To lngNumFiles - 1 Step EveryN
                        gstrTheFileName = strFiles(I)
                        gstrFullFileName = Fit.DataFromDirectory & "\" & gstrTheFileName
                        With Fit.Data.Scans
                            .ReadRawData(gstrFullFileName, .CurrentIndex, Msg, intNumberOfScans, dblRawFileUV, SegNum, dblRawFileIntensity, SolnNum, SortOption, IntensityOption, gscnCurrentScans.WriteIntensity, mblnNoFewPointsWarning)
                        End With
                        ' SolnNum is the status returned by ReadRawData. Codes 1, 2, 4 and any
                        ' unknown code skip the file, so it takes no scan index and is not listed
                        ' in FilesAdded. Code 3 keeps the file but warns about it.
                        Select Case SolnNum
                            Case 0 'no error
                            Case 1, 2
                                Continue For 'bad files, skip this one
                            Case 3 'too few datapoints, handled below
                            Case 4 'couldn't find the file listed on the SedFit file list
                                ' NoPreviousScanFiles makes this question appear only once per
                                ' load. After the user answers No, later missing list entries are
                                ' skipped without asking.
                                If WasFileList And Not NoPreviousScanFiles Then
                                    If MsgBox("The previous scan specified in the SedFit list file was not found. Should the rest of the list be aborted?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, TheProgram) = MsgBoxResult.Yes Then
                                        Exit For
                                    End If
                                    NoPreviousScanFiles = True
                                End If
                                Continue For
                            Case Else
                                Continue For
                        End Select

                        ' Asked for each short scan until the user answers Yes. The field belongs
                        ' to the form, so the answer also holds for later loads in this window.
                        If SolnNum = 3 Then
                            'too few datapoints
                            If MsgBox("Do you wish to turn off the warning about scans with less than 50 data points for this analysis window?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, TheProgram) = MsgBoxResult.Yes Then
                                mblnNoFewPointsWarning = True
                            End If
                        End If
                        'increment filesadded counter and add filename to list
                        FilesAdded(Count) = strFiles(I)
                        Count += 1
                        'after successfully reading the data, change the name back in the file name
                        If SortOption And gscnCurrentScans.WriteIntensity Then
                            ' Overwrites the second-to-last character of the name with "A".
                            ' FilesAdded has already recorded the unchanged name, so only ScanList
                            ' (set below) holds the renamed file.
                            Mid(strFiles(I), Len(strFiles(I)) - 1, 1) = "A"
                        End If

                        'the data file has been loaded into a string array but not saved

                        Fit.IsNewData = True 'tells the program to look for new parameters in gstrCurDataLocation + gstrCurDataFile + "sedfit.ctl"
                        Fit.Data.Scans.IsClaverie = False
                        'the following two lines invalidate the true status of both button sets to make sure the entire data
                        'file group gets loaded
                        Fit.DataLoaded = False
                        Fit.Data.Scans.DidDespike = False
                        Fit.Data.Scans.ScanList(Fit.Data.Scans.CurrentIndex) = strFiles(I)
                        'all data is loaded except matrix, matrix will be loaded in first AnalyzeData call
                        'added to keep track of directory each file is retrieved from
                        Fit.Data.Scans.ScanDirectories(Fit.Data.Scans.CurrentIndex) = Fit.DataFromDirectory
                        Fit.Data.Scans.ScansIncluded(Fit.Data.Scans.CurrentIndex) = True
                        Fit.Data.Scans.CurrentIndex += 1
                        'increment highest index counter
                        If Fit.Data.Scans.CurrentIndex > Fit.Data.Scans.HighestIndex Then
                            Fit.Data.Scans.HighestIndex = Fit.Data.Scans.CurrentIndex
                        End If
                        'redim arrays if closing in on maxscans
                        If Fit.Data.Scans.CurrentIndex >= Fit.Data.Scans.MaxScans - 1 Then
                            Fit.Data.Scans.ReDimSetArrays((Fit.Data.Scans.MaxScans + 10), False)
                        End If
                        ' For example, I = 50 of 200 files gives 25. The bar never reaches 100
                        ' inside the loop and is reset to 0 afterwards.
                        ProgressBar1.Value = CInt(I * (100.0F / lngNumFiles))
                        'increment progress bar
                        ProgressBar1.Update()
                    Next I

                    'copy comments to comments box 
                    txtComment.Text = Msg
                    With Fit.Data.Scans
                        .SortScans()

                        ' When adding scans, every scan up to HighestIndex is marked included
                        ' again after sorting, so earlier exclusions are not kept.
                        If Not flag Then 'just added, haven't clicked the include/exclude scan buttons' changes don't show up
                            For I = 0 To .HighestIndex - 1
                                .ScansIncluded(I) = True
                            Next

                        End If
                    End With

                    ' Trims FilesAdded to the files actually read. If every file was skipped,
                    ' Count is 0 and the array becomes empty, so the log reports 0 scans.
                    ReDim Preserve FilesAdded(Count - 1)
                    LoadFileLists()
                    System.Windows.Forms.Application.DoEvents()
                    SolnNum = 0 'no error
                    Fit.Data.Scans.ScansLoaded = True
                    grpBaseline.Enabled = True
                    If EveryN > 1 Then
                        Fit.Data.Scans.LoadEveryN = True
                        Fit.Data.Scans.LastLoadInterval = CShort(EveryN)
                    End If

                    If RememberScanLocation Then
                        gstrDefaultScanFolder = Fit.DataFromDirectory
                    End If

                    SaveLastScanFolder()
                    SaveLastDataType()

                    ProgressBar1.Value = 0
                    lblUserPrompt.Text = ""
                    If IsReplacement Then
                        Msg = "Deleted all loaded scans and replaced with "
                    Else
                        If flag Then Msg = "Loaded " Else Msg = "Added "
                    End If
                    ' Counts the files actually read, not the number selected.
                    Msg = Msg & Format(UBound(FilesAdded) + 1, "") ' # of files loaded
                    If flag Then Msg = Msg & " new " Else Msg = Msg & " additional "
                    Msg = Msg & "scans from folder " & Fit.DataFromDirectory & ":"

                    AddtoLog(Msg)

                    'echo all filenames in this batch from 1st to last
                    Msg = ""
                    ' Indents the file names under the header line. The indent is set back to 0 so
                    ' later log text is not indented.
                    rtbLog.SelectionIndent = gintReportIndent
                    For I = 0 To UBound(FilesAdded)
                        If I > 0 Then Msg = Msg & ", "
                        Msg = Msg & FilesAdded(I)
                    Next
                    rtbLog.AppendTextLine(Msg)
                    rtbLog.SelectionIndent = 0

                    LoadedSedfitParameters = False

                Catch ex As Exception
                    ' Errors while reading are caught here, so the code after this Try still
                    ' re-enables the form and clears the progress bar.
                    MsgBox("Error - '" & Err.Description & "' during scan loading. Aborting...", MsgBoxStyle.Exclamation, TheProgram)
                    Cursor = System.Windows.Forms.Cursors.Default
                    ReDim Preserve FilesAdded(Count - 1)
                    If Count = 0 Then Fit.WasAborted = True
                End Try
            Else
                Fit.WasAborted = True
            End If
            ProgressBar1.Value = 0
            gfrmMainForm.Enabled = True
            Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception

            ' Error number 5 is reported as too many selected file names. Any other error shows
            ' its own description.
            If Err.Number = 5 Then
                MsgBox("Error - too many file names. Sorry, this limit (usually between 600-700 scans) is set by Microsoft. Select fewer scan files, then use the 'Add more scans for this sample' button to add more to your analysis. Aborting...", MsgBoxStyle.Critical, TheProgram)
            Else
                MsgBox("Error - " & Err.Description & " Aborting...", MsgBoxStyle.Exclamation, TheProgram)
            End If
            lblUserPrompt.Text = ""
            ProgressBar1.Value = 0
            Cursor = System.Windows.Forms.Cursors.Default
            gfrmMainForm.Enabled = True
            Fit.WasAborted = True
        End Try
    End Sub


    ''' <summary>
    ''' Sets up the fringe and jitter controls for the loaded scans. Once MeniscusSet is True, later
    ''' calls do nothing.
    ''' </summary>
    Public Sub CheckYMatchStatus()
        'plot the Y matching display after all scans have been loaded or after 
        'data has been reloaded loaded
        'FIRST set up the pre-processing buttons and boxes
        If Fit.Data.Scans.MeniscusSet Then Exit Sub
        ' Fringe and jitter matching need interference or pseudo-absorbance data, so otherwise the
        ' controls are disabled.
        If Not Fit.Data.Scans.Interference And Not Fit.Data.Scans.PseudoAbsorbance Then
            'if not, disable the fringe matching button and the chkJitter button
            fraFringe.Enabled = False
            chkFringeAuto.Enabled = False
            chkFringeManual.Enabled = False
            cmbFringeMethod.Enabled = False
            fraJitter.Enabled = False
            chkJitterAuto.Enabled = False
            chkJitterManual.Enabled = False

            'need to refresh here because the set meniscus display 
            '  was drawn before we loaded data
            graSetMeniscus.Refresh()
        Else
            'see if we have already done a best fit
            If Fit.Data.Scans.DoMatch <> 0 Then

                'use this to prevent the jitterauto button from highlighting 
                'place we first enable this
                mblnSettingButtons = True
                'uncheck jitter auto, set fit jitter pars to 0
                chkJitterAuto.CheckState = System.Windows.Forms.CheckState.Unchecked
                chkJitterManual.CheckState = System.Windows.Forms.CheckState.Unchecked
                'see if manual or auto match
                If Fit.Data.Scans.MatchMethod = ScanClass.MatchMethods.matcManual Then
                    'turn on manual match
                    chkJitterManual.CheckState = System.Windows.Forms.CheckState.Checked
                Else
                    chkJitterAuto.CheckState = System.Windows.Forms.CheckState.Checked
                End If

                chkFringeAuto.Checked = True

                mblnSettingButtons = False
            Else 'no previous matches exist
                'otherwise, enable the fringe match/jitter area of the panel
                If Fit.Data.Scans.Interference Then
                    fraFringe.Enabled = True
                    chkFringeAuto.Enabled = True
                    chkFringeManual.Enabled = True
                    cmbFringeMethod.Enabled = True
                End If
                fraJitter.Enabled = True
                chkJitterAuto.Enabled = True
                chkJitterManual.Enabled = True
                If Fit.Data.Scans.DoMatch <> 0 Then Exit Sub
                ' Set before building the map, so later calls return at the first line.
                Fit.Data.Scans.MeniscusSet = True
                Fit.Data.MakeSetMap(False)
                'need to calculate the inverse here too
                MakeSetInverse()

                'enable automatch and refresh auto button
                chkJitterAuto.CheckState = System.Windows.Forms.CheckState.Checked

                'use this to call the set meniscus display after the scans have all been loaded
                If Not chkShifted.Checked Then
                    chkShifted.Checked = True
                Else
                    graSetMeniscus.Refresh()
                End If

            End If 'do match <> 0

        End If 'scans set

    End Sub
    ''' <summary>
    ''' Resets matching and fit state for new data. Clearing MeniscusSet lets CheckYMatchStatus run
    ''' again.
    ''' </summary>
    Public Sub RestoreNewDataState(ByRef flag As Boolean)
        'flag is if scans are unloaded too, as well as the unplotted data

        'need to restore state to no loaded file, no saved to global location either
        'don't clear directory name
        'try to prevent zooming out
        mblnSettingButtons = True
        'don't change folder name, only change if we have a successful read
        Fit.Data.Scans.MeniscusSet = False
        Fit.Data.Scans.MatchLeft = 0
        Fit.Data.Scans.MatchRight = 0
        Fit.Data.Scans.DoMatch = 0
        Fit.Data.Scans.FringeShiftPosition = 0
        Fit.Data.BuildupSet = False

        Fit.Data.RMinFromS = False
        Fit.Data.RMaxFromS = False 'don't conserve st=constant upon restoring new data
        Fit.InvalidateFitResults()
        Fit.ConfidenceIntervalsComputed = False
        chkShifted.Checked = False
        'enable open files
        opt2D.Enabled = True
        'uncheck and enable the fringe button
        chkFringeManual.Checked = False
        chkFringeAuto.Enabled = True
        'uncheck jitter button and disable
        chkJitterManual.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkJitterAuto.Enabled = True
        chkMenShowEvery.Checked = False
        spnMenN.Value = 2 'reset
        'change the file list checkbox and the button to reflect the group or select all scans options
        If flag Then
            lstFileList.Items.Clear()

            Fit.Data.Scans.ReDimSetArrays((10), True)

            ' Cleared before SetButtons so the button updates are handled as user-level changes.
            mblnSettingButtons = False
            SetButtons((False))
        End If
        ' Also clears the guard when flag is False and the branch above was skipped.
        mblnSettingButtons = False
    End Sub

End Class
