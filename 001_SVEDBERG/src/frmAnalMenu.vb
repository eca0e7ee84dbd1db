' Main MDI parent window that hosts any number of analysis child windows, each shown as a
' top-level node in a navigation tree whose seven children are the analysis steps. New, restore,
' recent-file and clone actions all go through NewAnalysisTree. It puts the new node and window at
' position 0 and makes that window current (gfrmCurrentfrmMain). frmFormMainArray is kept in the
' same order as the tree's top-level nodes, and RemoveAnalysisTree undoes an insertion when a
' window goes away. Batch closing sets Friend flags for the child windows to read while they
' close, and display preferences go to My.Settings, which is saved when this form closes.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.IO

Friend Class frmAnalMenu
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Lazily created shared instance behind DefInstance; a disposed instance is replaced on the
	''' next read.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmAnalMenu
	''' <summary>
	''' True only while DefInstance is constructing a new form, so code running during construction
	''' can tell it is the default instance being built.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean

	''' <summary>
	''' One child window per analysis, kept in the same order as trvAnalTree's top-level nodes:
	''' element k belongs to Nodes(k). Only the first mintAnalCount entries are meaningful.
	''' </summary>
	Friend frmFormMainArray() As frmWBMain
	
	''' <summary>
	''' While True, tree selection events and NavTreeNodetoAnalIndex do nothing, so the program can
	''' change the selected node without switching windows or steps.
	''' </summary>
	Friend SettingTree As Boolean
	
	Friend LastDataType As Short
	
	'creating new analysis tree
	Friend NewAnalCount As Integer
	Friend mnodeCurrentAnalNode As TreeNode
	Dim mintCurrentAnalStep, mintCurrentHighestStep As Integer
	''' <summary>
	''' Number of live analyses held in frmFormMainArray. NewAnalysisTree raises it and
	''' RemoveAnalysisTree lowers it.
	''' </summary>
	Dim mintAnalCount As Integer
	
	'resizing of form elements
	Friend IsInitializing As Boolean
	
	'File menu
	Friend mnuRecentFile() As ToolStripMenuItem
	
	''' <summary>
	''' Shared closing state for batch closes: whether windows close without asking, whether they
	''' save, whether the group dialog has already asked, and whether a multi-window close is in
	''' progress. Cancel is only ever reset here; a loop stops when it has become True during a
	''' Close call.
	''' </summary>
	Friend CloseWithoutQuery As Boolean
	Friend CloseWithSave As Boolean
	Friend DidSaveCheck As Boolean
	Friend IsMultipleWindowClose As Boolean
	Friend Cancel As Boolean

	Public Shared Property DefInstance() As frmAnalMenu
		Get
			' A disposed form cannot be shown again, so a new one is built both when none exists
			' and when the old one was closed.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmAnalMenu()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmAnalMenu)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	Private Sub frmAnalMenu_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		'ALWAYS SAVE THE USER SETTINGS SO THAT THEY ARE AVAILABLE ON RESTART
		'save settings so that user's changes are retained
		My.Settings.Save()

	End Sub

    ''' <summary>
    ''' True when a navigation tree font size (6 to 14 points) was kept as a preference.
    ''' </summary>
    Private ReadOnly Property SimpleNewFontSizeEnabled() As Boolean
        Get
            ' Both bounds are checked, so a stored size outside 6 to 14 (or the unset default)
            ' leaves the designer font alone.
            Return My.Settings.NavTreeFontSize >= 6 And My.Settings.NavTreeFontSize <= 14
        End Get
    End Property

    ''' <summary>
    ''' Gives the navigation tree the font size kept by Change Tree Font.
    ''' </summary>
    Private Sub SimpleNewFontSize()
        ' Keeps the current family and uses regular style; only the size comes from the stored
        ' preference.
        Me.trvAnalTree.Font = New Drawing.Font(Me.trvAnalTree.Font.FontFamily, My.Settings.NavTreeFontSize, FontStyle.Regular)
    End Sub

    Private Sub frmAnalMenu_Load(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'resets control properties to maintain proper appearance at design time

        If SimpleNewFontSizeEnabled Then
            ' Done before InitTreeView so that the bold tree font built there is derived from the
            ' stored size rather than the design-time size.
            SimpleNewFontSize()
        End If

        ' From here on, a failing step is skipped and the rest of the start-up still runs.
        On Error Resume Next
        TheProgramVersion = 7.162
        LowestOkVersion = 0
        Me.Text = TheProgram
        ShowDirFlag = True

        ToolStrip.Visible = My.Settings.ShowToolBar
        If Not My.Settings.ShowNavigationTree Then
            NavigationPanel.Visible = False
            mnuShowNavPanel.Checked = False
        End If

        LastDataType = CShort(My.Settings.LastDataType)

        ' Menu state is taken from the current analysis window, so one must already exist when the
        ' form loads.
        gfrmCurrentfrmMain.CheckMenuStatus()

        InitRecentFiles()
        GetRecentFiles()

        LinkToHelp()

        ' Clears the tree and builds gfntTreeBoldFont; it runs last so that it sees the final tree
        ' font.
        InitTreeView()
    End Sub

    ''' <summary>
    ''' Opens a saved analysis into a freshly created window. If the restore is aborted, the empty
    ''' window is closed again.
    ''' </summary>
    Public Sub mnuDoFitRestore_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles mnuDoFitRestore.Click
	
		' Creates the window first so that the restored fit has a current window to land in;
		' gfrmCurrentfrmMain now refers to it.
		NewAnalysisTree()
		
		' The main form stays disabled during the restore so that menus cannot start another
		' action meanwhile; it is re-enabled at the end on both paths.
		Me.Enabled = False
		
		If gfitCurrentFit.DataFromDirectory = "" Then
			gfrmCurrentfrmMain.SetDefaultDir()
		End If
		gfrmCurrentfrmMain.Fit.WasAborted = False
		
		gfitCurrentFit.RestoreFit("sved")
		
		If gfrmCurrentfrmMain.Fit.WasAborted Then
			' IsDirty is cleared before closing so that the abandoned empty window is not treated
			' as holding unsaved work.
			gfrmCurrentfrmMain.IsDirty = False
			gfrmCurrentfrmMain.Close()
		Else
			
			gfrmCurrentfrmMain.CheckMenuStatus()
			
			' RestoreHighestState runs only when the restore completed; an aborted flag is then
			' cleared so that it does not affect later actions.
			If Not gfitCurrentFit.WasAborted Then gfrmCurrentfrmMain.RestoreHighestState()
			
			If gfitCurrentFit.WasAborted Then gfitCurrentFit.WasAborted = False
			
			gfrmCurrentfrmMain.LoadFileLists()
			gfrmCurrentfrmMain.Fit.Data.Scans.CountUsedScans()
			' The root node is relabelled from "AnalysisN" to the saved file name.
			gfrmCurrentfrmMain.TreeRoot.Text = gfitCurrentFit.SavedFileName
            gfrmCurrentfrmMain.SetWindowText()
			gfrmCurrentfrmMain.SetFileTypeButtons()
		End If
		
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Enabled = True
		Me.Activate()
		
	End Sub
	
	Public Sub mnuFileNew_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click
		' The counter only grows here, so it numbers the default names of later windows: after the
		' first New the window is "Analysis1", after the second "Analysis2".
		NewAnalCount = NewAnalCount + 1
		
		NewAnalysisTree()

        ' The user name is added to the log only when the platform reports an authenticated,
        ' non-empty user.
        If My.User.IsAuthenticated And My.User.Name <> "" Then
            gfrmCurrentfrmMain.AddtoLog("New analysis started by user " & My.User.Name & " using program version " & TheProgramVersion & "." & vbLf & vbCr)
        Else
            gfrmCurrentfrmMain.AddtoLog("New analysis started using program version " & TheProgramVersion & "." & vbLf & vbCr)
        End If

    End Sub

    ''' <summary>
    ''' Shared handler for the recent-file menu entries; each item's Tag holds its index in
    ''' mnuRecentFile, and the item text is the full path.
    ''' </summary>
    Friend Sub mnuRecentFile_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs)
		Dim Index As Short
		Dim FileName, OldAnalysisName, FoundFile As String
		Dim result As MsgBoxResult
        Dim C4 As Single
        Dim count As Integer

        'get the index of the menu item clicked, then get the file name from the menu item caption
        Index = CShort(Val(eventSender.tag))
        FileName = mnuRecentFile(Index).Text
        OldAnalysisName = gfrmCurrentfrmMain.AnalysisName

        'Check to see if asking to open previous version AND the version is already open
        If mintAnalCount > 0 Then
            For count = 0 To mintAnalCount - 1
                ' Empty slots, windows without a fit and unsaved fits are skipped, so the
                ' comparison never touches a missing object.
                If frmFormMainArray(count) Is Nothing Then GoTo nextcount
                If frmFormMainArray(count).Fit Is Nothing Then GoTo nextcount
                If frmFormMainArray(count).Fit.SavedFileName Is Nothing Then GoTo nextcount
                If FileName = frmFormMainArray(count).Fit.SavedFileName Then
                    result = MsgBox("Analysis " & FileName & " is currently open. Do you want to clone a copy into a new window?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, TheProgram)
                    If result = MsgBoxResult.Yes Then
                        gfrmCurrentfrmMain = frmFormMainArray(count)
                        mnuClone.PerformClick()
                    End If
                    Exit Sub
                End If
nextcount:
            Next
        End If
        'see if file is present (in case it has been deleted, moved or renamed)
        On Error Resume Next
        FoundFile = Dir(FileName)
        If Err.Number = 0 And FoundFile <> "" Then
            'create a new tree
            NewAnalysisTree()
            Me.Enabled = False
            gfrmCurrentfrmMain.Fit.WasAborted = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The fit is read directly from the chosen path, with no file dialog.
            gfitCurrentFit.RestoreFit1(FileName, 0, C4)

            If gfrmCurrentfrmMain.Fit.WasAborted Then
                gfrmCurrentfrmMain.IsDirty = False
                gfrmCurrentfrmMain.Close()
            Else

                ' Same follow-up as a normal restore: restore step state, relabel the root, reload
                ' the file lists and recount used scans.
                gfrmCurrentfrmMain.RestoreHighestState()
                gfrmCurrentfrmMain.TreeRoot.Text = gfitCurrentFit.SavedFileName
                gfrmCurrentfrmMain.LoadFileLists()
                gfrmCurrentfrmMain.Fit.Data.Scans.CountUsedScans()
                gfrmCurrentfrmMain.SetWindowText()
                gfrmCurrentfrmMain.SetFileTypeButtons()

            End If
            Me.Enabled = True
            System.Windows.Forms.Application.DoEvents()
        Else
            MsgBox("The saved analysis file " & FileName & " cannot be located. Perhaps it is now located in a different folder. Try locating and loading it using the 'File...Open Saved Analysis...' command.", MsgBoxStyle.Information, TheProgram)
            ' A missing file is dropped from the recent list so that the dead entry is not offered
            ' again.
            ClearFromRecentList(Index)
        End If

        Me.Activate()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        gfrmCurrentfrmMain.CheckMenuStatus()

    End Sub

    Private Sub frmMain_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
		' Closing the main window also closes the splash window.
		Splash.DefInstance.Close()
	End Sub
	
	
    ''' <summary>
    ''' Empties the tree and rebuilds the shared bold font from the tree's current font.
    ''' IsInitializing is raised around the clear so that handlers that check it ignore the changes.
    ''' </summary>
    Public Sub InitTreeView()

        'create a boldface font
        Dim NewFontStyle As FontStyle
        On Error Resume Next

        NewFontStyle = FontStyle.Bold
        gfntTreeBoldFont = New Drawing.Font(trvAnalTree.Font, NewFontStyle)

        'Init the tree displayed the "Analysis Tree"
        IsInitializing = True
        With trvAnalTree
            .BeginUpdate()
            .Nodes.Clear()
            .EndUpdate()
            .Refresh()
        End With
        IsInitializing = False

    End Sub

    ''' <summary>
    ''' Builds a root node with seven step children tagged 0 to 6 and inserts it at the top of the
    ''' tree. It creates a matching MDI child, shifts frmFormMainArray up one slot so the new window
    ''' sits at index 0, and makes that window current. With A at 0 and B at 1, the array grows to
    ''' three, B moves to 2 and A to 1, and the new window takes 0, matching Nodes.Insert(0).
    ''' </summary>
    Public Sub NewAnalysisTree()
        Dim TreeRoot As TreeNode
        Dim newFrmMain As frmWBMain
        Dim NewAnalysisName As String
        Dim i As Integer

        ' On failure a message is shown and the cursor restored; the array and counter may then
        ' not have been updated.
        On Error GoTo NewTreeErrHandler

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        'Clear out parts of any old tree
        TreeRoot = New TreeNode
        TreeRoot.Nodes.Clear()

        'child nodes to be added
        AddNode(TreeRoot, "Load raw scans", 0)
        AddNode(TreeRoot, "Set meniscus & data region", 1)
        TreeRoot.LastNode.ForeColor = Drawing.SystemColors.GrayText
        AddNode(TreeRoot, "Select fitting model", 2)
        TreeRoot.LastNode.ForeColor = Drawing.SystemColors.GrayText
        AddNode(TreeRoot, "Set/alter fitting parameters", 3)
        TreeRoot.LastNode.ForeColor = Drawing.SystemColors.GrayText
        AddNode(TreeRoot, "Perform least-squares fit", 4)
        TreeRoot.LastNode.ForeColor = Drawing.SystemColors.GrayText
        AddNode(TreeRoot, "Report fit results", 5)
        TreeRoot.LastNode.ForeColor = Drawing.SystemColors.GrayText
        AddNode(TreeRoot, "Graph fit results", 6)
        TreeRoot.LastNode.ForeColor = Drawing.SystemColors.GrayText

        ' Can be expanded by the user
        NewAnalysisName = "Analysis" & Format(NewAnalCount)
        TreeRoot.ExpandAll()
        TreeRoot.Text = NewAnalysisName
        'insert into head of tree
        If trvAnalTree.Nodes.Count = 0 Then
            trvAnalTree.Nodes.Add(TreeRoot)
        Else
            trvAnalTree.Nodes.Insert(0, TreeRoot)
        End If

        trvAnalTree.Nodes(0).EnsureVisible()

        Dim ii As Integer

        newFrmMain = New frmWBMain
        newFrmMain.MdiParent = Me
        newFrmMain.TreeRoot = TreeRoot
        newFrmMain.AnalysisName = NewAnalysisName
        newFrmMain.Text = NewAnalysisName
        ' While the main form is still hidden (during start-up), the child is created but not
        ' shown and its buttons are not set.
        If Me.Visible Then
            trvAnalTree.Refresh()
        End If

        If mintAnalCount = 0 Then
            ReDim frmFormMainArray(0)
        Else
            ' Grow by one, then copy from the top down so that no entry is overwritten before it
            ' has moved.
            ReDim Preserve frmFormMainArray(mintAnalCount)

            ii = mintAnalCount - 1
            For i = ii To 0 Step -1
                frmFormMainArray(i + 1) = frmFormMainArray(i)
            Next i
        End If

        'add form to array and use as current form
        frmFormMainArray(0) = newFrmMain
        mintAnalCount = mintAnalCount + 1
        If Me.Visible Then
            newFrmMain.Show()
            newFrmMain.SetButtons(0)
        End If
        gfrmCurrentfrmMain = newFrmMain

        Me.Cursor = System.Windows.Forms.Cursors.Default

        Exit Sub

NewTreeErrHandler:

        MsgBox("Error " & Err.Description & " during creation of new Analysis tree", MsgBoxStyle.Exclamation)
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' The step number is stored in the node's Tag as an Integer; AfterSelect uses that type and
    ''' value to tell step nodes from roots and to decide which step to open.
    ''' </summary>
    Private Sub AddNode(ByRef ParentNode As System.Windows.Forms.TreeNode, ByVal txt As String, ByVal stp As Integer)
        ParentNode.Nodes.Add((txt))
        ParentNode.LastNode.Tag = stp
    End Sub

    ''' <summary>
    ''' A root click activates that analysis's window. A step click activates the parent's window
    ''' and moves it to the clicked step, limited by how far the analysis has got. Afterwards the
    ''' selected analysis's root is drawn bold and every other root in the normal font.
    ''' </summary>
    Private Sub trvAnalTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvAnalTree.AfterSelect
        Dim oldBoldNodeAnalIndex, i As Integer

        'NOTE: IF NO EXISTING NODES, THEN THIS FUNCTION NOT EVEN CALLED

        'Special code is used to suppress selection of a node in the tree
        'by the program. This is used when the user uses the menu to change
        'the active window being displayed.

        'check to see if unloading windows
        If SettingTree OrElse Disposing Then Exit Sub

        ' Nothing is done when no node is selected or no window array exists yet.
        If trvAnalTree.SelectedNode Is Nothing Then Exit Sub

        If frmFormMainArray Is Nothing Then Exit Sub

        'If clicked on a parent node, just activate associated window
        'otherwise, enable associated window Fit button,

        If trvAnalTree.SelectedNode.Parent Is Nothing Then
            ' IsInitializing is held True on the child during Activate so that the child's
            ' activation code can tell this call was made by the tree.
            frmFormMainArray(trvAnalTree.SelectedNode.Index).IsInitializing = True
            frmFormMainArray(trvAnalTree.SelectedNode.Index).Activate()
            frmFormMainArray(trvAnalTree.SelectedNode.Index).IsInitializing = False
            If frmFormMainArray(trvAnalTree.SelectedNode.Index).LogPanel.Visible Then
                frmFormMainArray(trvAnalTree.SelectedNode.Index).cmdExitLog.PerformClick()
            End If
        ElseIf TypeOf trvAnalTree.SelectedNode.Tag Is Integer Then
            frmFormMainArray(trvAnalTree.SelectedNode.Parent.Index).IsInitializing = True
            frmFormMainArray(trvAnalTree.SelectedNode.Parent.Index).Activate()
            frmFormMainArray(trvAnalTree.SelectedNode.Parent.Index).IsInitializing = False
            If frmFormMainArray(trvAnalTree.SelectedNode.Parent.Index).LogPanel.Visible Then
                frmFormMainArray(trvAnalTree.SelectedNode.Parent.Index).cmdExitLog.PerformClick()
            End If
            ' The graph step opens whenever a fitted function exists, even past HighestStep.
            ' Otherwise a later step is limited to HighestStep: with HighestStep 3, clicking
            ' "Report fit results" (tag 5) opens step 3. A click on the step already current does
            ' nothing.
            If trvAnalTree.SelectedNode.Tag = 6S And frmFormMainArray(trvAnalTree.SelectedNode.Parent.Index).Fit.FunctionComputed Then
                frmFormMainArray(trvAnalTree.SelectedNode.Parent.Index).SetButtons(trvAnalTree.SelectedNode.Tag)
            ElseIf trvAnalTree.SelectedNode.Tag > frmFormMainArray(trvAnalTree.SelectedNode.Parent.Index).HighestStep Then
                frmFormMainArray(trvAnalTree.SelectedNode.Parent.Index).SetButtons(frmFormMainArray(trvAnalTree.SelectedNode.Parent.Index).HighestStep)
            ElseIf frmFormMainArray(trvAnalTree.SelectedNode.Parent.Index).CurrentStep <> trvAnalTree.SelectedNode.Tag Then
                frmFormMainArray(trvAnalTree.SelectedNode.Parent.Index).SetButtons(trvAnalTree.SelectedNode.Tag)
            End If
        End If

        'get old bold faced node
        oldBoldNodeAnalIndex = NavTreeNodetoAnalIndex()

        ' A deeper-level selection returns -1, and then no root is made bold.
        If Not oldBoldNodeAnalIndex = -1 Then
            frmFormMainArray(oldBoldNodeAnalIndex).TreeRoot.NodeFont = gfntTreeBoldFont
        End If

        'now change bold face for other unactivated nodes
        For i = 0 To UBound(gfrmMainForm.frmFormMainArray)
            If i <> oldBoldNodeAnalIndex Then
                frmFormMainArray(i).TreeRoot.NodeFont = trvAnalTree.Font
            End If
        Next i

        trvAnalTree.Refresh()

    End Sub

    Private Sub mnuWindowNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWindowNew.Click
        mnuFileNew.PerformClick()
    End Sub


    Private Sub mnuShrinkIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArrangeIcons.Click
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    ''' <summary>
    ''' Closes every analysis window. With more than two unsaved windows, one group dialog chooses
    ''' for all: save all, discard all, ask per window, or cancel. With two or fewer, each child
    ''' handles its own closing. All shared flags are reset at the end.
    ''' </summary>
    Private Sub mnuCloseAllWindows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseAllWindows.Click

        Dim i, DirtyCount As Integer

        On Error Resume Next
        Cancel = False
        DirtyCount = 0
        ' The count covers only the array entries, not other MDI children.
        For i = 0 To mintAnalCount - 1
            If frmFormMainArray(i).IsDirty Then
                DirtyCount = DirtyCount + 1
            End If
        Next
        CloseWithoutQuery = False
        DidSaveCheck = False
        CloseWithSave = False
        IsMultipleWindowClose = True

        If DirtyCount > 2 Then
            Dim MultipleSaveDialog As New ClosingDialog
            MultipleSaveDialog.DirtyCount = DirtyCount
            DidSaveCheck = True
            Select Case MultipleSaveDialog.ShowDialog()
                Case Windows.Forms.DialogResult.Yes
                    CloseWithoutQuery = True
                    CloseWithSave = True
                    ' Each pass closes element 0, so this relies on a closed window being removed
                    ' from the front of the array as RemoveAnalysisTree does. The loop bound is
                    ' fixed when the loop starts, so it still runs once per original window.
                    For i = 0 To mintAnalCount - 1
                        frmFormMainArray(0).Close()
                    Next
                Case Windows.Forms.DialogResult.No
                    ' Close without asking and without saving; CloseWithSave stays False from the
                    ' reset above.
                    CloseWithoutQuery = True
                    For i = 0 To mintAnalCount - 1
                        frmFormMainArray(0).Close()
                    Next
                    CloseWithoutQuery = False
                Case Windows.Forms.DialogResult.Ignore
                    ' Each window asks for itself; a cancelled prompt sets Cancel and ends the
                    ' loop with the remaining windows still open.
                    For i = 0 To mintAnalCount - 1
                        frmFormMainArray(0).Focus()
                        frmFormMainArray(0).Close()
                        If Cancel Then Exit For
                    Next
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
            MultipleSaveDialog.Dispose()
            ' Any MDI children still open after the array loop are closed here as well, unless a
            ' window's own prompt was cancelled.
            If Not Cancel Then
                For Each frm As Form In Me.MdiChildren
                    frm.Close()
                Next
            End If
        Else
            For Each frm As Form In Me.MdiChildren
                frm.Close()
                If Cancel Then Exit For
            Next
        End If
        CloseWithoutQuery = False
        DidSaveCheck = False
        CloseWithSave = False
        IsMultipleWindowClose = False
        Cancel = False

    End Sub

    ''' <summary>
    ''' Removes node i and the matching window entry, closing the gap so that the tree/array index
    ''' match still holds. With one analysis left, the single slot is set to Nothing rather than
    ''' shrunk, so the array keeps one element.
    ''' </summary>
    Public Sub RemoveAnalysisTree(ByVal i As Integer)
        Dim j As Integer

        trvAnalTree.Nodes(i).Remove()

        'reorder the forms in the array
        '            0       1       2        3  windows is last
        '            A       B       C       D    mintAnalCount = 4
        'if 0 removed,      B       C       D    mintAnalCount = 3
        'if 1 removed,  A           C       D    mintAnalCount = 3
        'if 2 removed,  A   B           D        mintAnalCount = 3
        'if 3 removed,  A   B   C                mintAnalCount = 3

        If i < mintAnalCount - 1 Then
            For j = i + 1 To mintAnalCount - 1
                frmFormMainArray(j - 1) = frmFormMainArray(j)
            Next j
        End If

        If mintAnalCount > 1 Then
            ReDim Preserve frmFormMainArray(mintAnalCount - 2)
        Else
            frmFormMainArray(0) = Nothing
        End If

        mintAnalCount = mintAnalCount - 1

    End Sub

    Private Sub mnuFileClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileClose.Click
        gfrmCurrentfrmMain.Close()
    End Sub

    ''' <summary>
    ''' The current window is captured before NewAnalysisTree replaces gfrmCurrentfrmMain. Its state
    ''' is then copied into the new window at index 0, and the buttons are set to the step the copy
    ''' carries.
    ''' </summary>
    Private Sub mnuClone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClone.Click
        Dim oldfrmMain As frmWBMain

        oldfrmMain = gfrmCurrentfrmMain
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Enabled = False
        NewAnalysisTree()
        oldfrmMain.Copy(frmFormMainArray(0))
        Me.Enabled = True

        'set menu's and buttons on active child
        frmFormMainArray(0).SetFileTypeButtons()
        frmFormMainArray(0).SetButtons(gfrmCurrentfrmMain.CurrentStep)

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' SaveFit asks for the target file; after it returns, the root node, window title, status line
    ''' and log all show the saved path.
    ''' </summary>
    Private Sub mnuDoFitSaveAs_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles mnuDoFitSaveAs.Click
        Me.Enabled = False

        gfitCurrentFit.SaveFit("sved")
        System.Windows.Forms.Application.DoEvents()

        gfrmCurrentfrmMain.TreeRoot.Text = gfitCurrentFit.SavedFileName
        gfrmCurrentfrmMain.SetWindowText()

        gfrmCurrentfrmMain.CheckMenuStatus()
        gfrmCurrentfrmMain.lblUserPrompt.Text = "Saved as " & Path.GetFileName(gfitCurrentFit.SavedFileName)
        gfrmCurrentfrmMain.AddtoLog("Analysis saved as " & gfitCurrentFit.SavedFileName)

        Me.Enabled = True

        Me.Activate()
    End Sub
    ''' <summary>
    ''' Returns the lowest CascadeIndex not used by any analysis child, for a new window's offset.
    ''' With children at 0, 1 and 3, tries 0 and 1 (taken) and returns 2. Fewer than two children
    ''' gives 0. The search stops at 50 even if 50 is taken.
    ''' </summary>
    Friend Function FindCascadePosition() As Integer
        Dim childForm As Form
        Dim CascadeCount As Integer

        'Is this the first form No need to cascade
        If MdiChildren.Length < 2 Then
            Return 0
        Else
            CascadeCount = -1
        End If
        Do
            Dim Done As Boolean = False
            'for each iteration of this loop, find all forms
            CascadeCount = CascadeCount + 1 ' that have the current cascadecount. If there are any forms,
            For Each childForm In MdiChildren 'that have the equal cascadecount then increment and try again. If there are
                'no forms with those CascadeCounts, then the CascadeCount is unused and we are done.
                Dim wbMain As frmWBMain
                If TypeOf childForm Is frmWBMain Then
                    wbMain = CType(childForm, frmWBMain)
                    ' Done here means "this index is taken"; the outer loop then tries the next
                    ' number.
                    If wbMain.CascadeIndex = CascadeCount Then
                        Done = True
                        Exit For
                    End If
                End If
            Next
            If Not Done Or CascadeCount = 50 Then Exit Do 'after 50 positions just reuse that index
        Loop
        Return CascadeCount
    End Function
    Private Sub cmdHideTreeView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHideTreeView.Click
        mnuShowNavPanel.PerformClick()
    End Sub

    ''' <summary>
    ''' The menu check mark records whether the panel is shown, and that state is stored as the
    ''' start-up preference.
    ''' </summary>
    Private Sub mnuShowNavPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowNavPanel.Click
        On Error Resume Next
        If Not mnuShowNavPanel.Checked Then
            NavigationPanel.Show()
            mnuShowNavPanel.Checked = True
        Else
            NavigationPanel.Hide()
            mnuShowNavPanel.Checked = False
        End If

        My.Settings.ShowNavigationTree = mnuShowNavPanel.Checked

    End Sub
    Private Sub mnuShowToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowToolbar.Click
        On Error Resume Next

        If Not mnuShowToolbar.Checked Then
            ToolStrip.Show()
            mnuShowToolbar.Checked = True
        Else
            ToolStrip.Hide()
            mnuShowToolbar.Checked = False
        End If

        My.Settings.ShowToolBar = mnuShowToolbar.Checked

    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim AboutDlg As AboutForm
        AboutDlg = New AboutForm
        AboutDlg.ShowDialog()
        AboutDlg.Dispose()
    End Sub

    ''' <summary>
    ''' Saves to the existing path without asking when the fit has been saved before; otherwise
    ''' falls through to Save As so a path can be chosen.
    ''' </summary>
    Private Sub mnuDoFitSave_Click(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles mnuDoFitSave.Click

        If gfitCurrentFit.WasSaved Then
            Me.Enabled = False

            gfitCurrentFit.SaveFit1(gfitCurrentFit.SavedFileName)
            System.Windows.Forms.Application.DoEvents()

            gfrmCurrentfrmMain.CheckMenuStatus()
            gfrmCurrentfrmMain.lblUserPrompt.Text = Path.GetFileName(gfitCurrentFit.SavedFileName) & " was saved."
            gfrmCurrentfrmMain.AddtoLog("Analysis saved as " & gfitCurrentFit.SavedFileName)

            Me.Enabled = True

            Me.Activate()
        Else
            mnuDoFitSaveAs.PerformClick()
        End If
    End Sub

    Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpContents.Click
        On Error Resume Next
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.TableOfContents)
    End Sub

    Private Sub LinkToHelp()

        ' The help file is expected in the program's start-up folder; the help menu items and F1
        ' use this namespace, so it must be set before they are used.
        HelpProvider1.HelpNamespace = Application.StartupPath & Path.DirectorySeparatorChar & "svedberg.chm"
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.TableOfContents)

    End Sub

    Private Sub mnuHelpIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpIndex.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.Index)
    End Sub

    Private Sub mnuHelpSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpSearch.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.Find, "")
    End Sub

    Private Sub mnuEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEmail.Click
        ' Opens the address with whatever program the system has registered for mail links.
        System.Diagnostics.Process.Start("mailto:support@analysis-software.example")
    End Sub

    Private Sub mnuWebSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWebSite.Click
        ' Opens the page in the system's default browser.
        System.Diagnostics.Process.Start("http://www.analysis-software.example/svedberg.htm")

    End Sub

    Private Sub mnuCheckforUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheckForUpdates.Click
        System.Diagnostics.Process.Start("http://www.analysis-software.example/download.htm")
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuShowCalculator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDoMWCalc.Click
        Dim MWCalculator As MWCalcForm
        MWCalculator = New MWCalcForm
        MWCalculator.ShowDialog()
        MWCalculator.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the splitter as a percentage of the form width so that it scales with window size.
    ''' SplitPosition 180 on a form 1000 wide stores 18. Changes made while IsInitializing is True
    ''' are not stored.
    ''' </summary>
    Private Sub Splitter1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved

        'these aren't stored when changes are made during the default form startup
        If IsInitializing Then Exit Sub

        On Error Resume Next
        My.Settings.NavTreeFraction = CShort((Splitter1.SplitPosition * 100) / Me.Width)

    End Sub

    Friend Sub SetSplitter()

        Dim SectionName As String = "svedberg"
        Dim KeyName As String = TheProgramExeName
        Dim Keydefault As String = "NavTreeFraction"
        Dim DefaultValue As String = "18"

        ' Reverses the stored percentage: a width of 1200 with 18 stored gives a split position of
        ' 216.
        Splitter1.SplitPosition = CInt((Me.Width * My.Settings.NavTreeFraction / 100))    'resize splitter

    End Sub

    Private Sub mnuCascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCascade.Click
        LayoutMdi(MdiLayout.Cascade)

    End Sub
    Private Sub NewToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click
        mnuFileNew.PerformClick()

    End Sub

    Private Sub OpenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click
        mnuDoFitRestore.PerformClick()

    End Sub

    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        ' Same choice as mnuDoFitSave itself, so both paths end at Save As when no file name
        ' exists yet.
        If gfitCurrentFit.WasSaved Then
            mnuDoFitSave.PerformClick()
        Else
            mnuDoFitSaveAs.PerformClick()
        End If

    End Sub

    Private Sub CalculatorToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculatorToolStripButton.Click
        'mass/diffusion calculator
        mnuDoMWCalc.PerformClick()

    End Sub


    Private Sub CloneToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloneToolStripButton.Click
        mnuClone.PerformClick()

    End Sub

    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        mnuHelpIndex.PerformClick()

    End Sub
    Private Sub mnuCopyScanData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyScanData.Click
        ' Each Copy/Write menu pair passes the same data code to CopyDataClip and differs only in
        ' the Boolean flag.
        CopyDataClip(8, False)

    End Sub

    Private Sub mnuWriteScanData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWriteScanData.Click
        CopyDataClip(8, True)

    End Sub

    Private Sub mnuCopyFitData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyFitData.Click
        CopyDataClip(3, False)

    End Sub

    Private Sub mnuWriteFitData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWriteFitData.Click
        CopyDataClip(3, True)

    End Sub

    Private Sub mnuCopyFitFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyFitFunction.Click
        CopyDataClip(4, False)

    End Sub

    Private Sub mnuWriteFitFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWriteFitFunction.Click
        CopyDataClip(4, True)

    End Sub

    Private Sub mnuCopyResiduals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyResiduals.Click
        CopyDataClip(5, False)

    End Sub

    Private Sub mnuWriteResiduals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWriteResiduals.Click
        CopyDataClip(5, True)

    End Sub

    Private Sub mnuCopySpecies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopySpecies.Click
        CopyDataClip(6, False)

    End Sub

    Private Sub mnuWriteSpecies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWriteSpecies.Click
        CopyDataClip(6, True)

    End Sub

    Private Sub mnuFileCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileCloseAll.Click
        mnuCloseAllWindows.PerformClick()

    End Sub

    ''' <summary>
    ''' Closes every analysis except the selected one. The windows after it are closed first, always
    ''' at index SelectedIndex + 1 as the later ones shift down, then those before it at index 0.
    ''' With four windows and the second selected, index 2 is closed twice and then index 0 once. A
    ''' cancelled prompt stops at once.
    ''' </summary>
    Private Sub mnuCloseAllButThisContextMenuItem_Click(
ByVal sender As System.Object,
ByVal e As System.EventArgs) Handles mnuCloseAllButThisContextMenuItem.Click

        Dim SelectedIndex, i As Integer

        Cancel = False
        CloseWithoutQuery = False
        DidSaveCheck = False
        CloseWithSave = False
        IsMultipleWindowClose = False

        SelectedIndex = NavTreeNodetoAnalIndex()
        ' Only more than two open analyses count as a multi-window close.
        If mintAnalCount > 2 Then
            IsMultipleWindowClose = True
        End If
        If mintAnalCount > (SelectedIndex + 1) Then
            For i = 0 To mintAnalCount - SelectedIndex - 2
                frmFormMainArray(SelectedIndex + 1).Close()
                If Cancel = True Then
                    IsMultipleWindowClose = False
                    Cancel = False
                    Exit Sub
                End If
            Next
        End If
        If SelectedIndex > 0 Then
            For i = 0 To SelectedIndex - 1
                frmFormMainArray(0).Close()
                If Cancel = True Then
                    IsMultipleWindowClose = False
                    Cancel = False
                    Exit Sub
                End If
            Next
        End If
        IsMultipleWindowClose = False
    End Sub

    Private Sub mnuCloseNavTreeContextMenuItem_Click(
ByVal sender As System.Object,
ByVal e As System.EventArgs) Handles mnuCloseNavTreeContextMenuItem.Click
        mnuFileClose.PerformClick()

    End Sub

    Private Sub mnuCollapseNavTreeContextMenuItem_Click(
      ByVal sender As System.Object,
      ByVal e As System.EventArgs) Handles mnuCollapseNavTreeContextMenuItem.Click

        Dim TopLevelNode As TreeNode
        Dim SelectedIndex As Integer


        SelectedIndex = NavTreeNodetoAnalIndex()

        ' Collapses every other analysis's branch and leaves the selected one as it is.
        For Each TopLevelNode In trvAnalTree.Nodes
            If TopLevelNode.Index <> SelectedIndex Then
                TopLevelNode.Collapse()
            End If
        Next

    End Sub

    Private Sub NavTreeContextMenuStrip_Opening(
      ByVal sender As System.Object,
      ByVal e As System.ComponentModel.CancelEventArgs) Handles NavTreeContextMenuStrip.Opening

        ' The menu opens only on step nodes; a root node or an empty selection cancels it.
        If trvAnalTree.SelectedNode Is Nothing OrElse trvAnalTree.SelectedNode.Level = 0 Then
            e.Cancel = True
            Exit Sub
        End If
        If mintAnalCount > 1 Then
            mnuCollapseNavTreeContextMenuItem.Enabled = True
            mnuCloseAllButThisContextMenuItem.Enabled = True
        Else
            mnuCollapseNavTreeContextMenuItem.Enabled = False
            mnuCloseAllButThisContextMenuItem.Enabled = False
        End If
        ' Save is offered only when the selected analysis has unsaved changes.
        If frmFormMainArray(NavTreeNodetoAnalIndex()).IsDirty Then
            mnuSaveNavTreeContextMenuItem.Enabled = True
        Else
            mnuSaveNavTreeContextMenuItem.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Maps the selected node to its analysis index: a root gives its own index, a step gives its
    ''' parent's, a third-level node gives its grandparent's, and anything deeper gives -1. While
    ''' SettingTree or Disposing is set no value is assigned, so the result is 0.
    ''' </summary>
    Friend Function NavTreeNodetoAnalIndex() As Integer
        'this routine assumes ONLY one, two, or three level trees
        'returns an error of "-1" of just zero to (in this case) 2

        If SettingTree OrElse Disposing Then
            'do nothing
        Else
            With trvAnalTree.SelectedNode
                If .Level = 0 Then
                    NavTreeNodetoAnalIndex = .Index
                ElseIf .Level = 1 Then
                    NavTreeNodetoAnalIndex = .Parent.Index
                ElseIf .Level = 2 Then
                    NavTreeNodetoAnalIndex = .Parent.Parent.Index
                Else
                    NavTreeNodetoAnalIndex = -1
                End If
            End With
        End If
    End Function

    Private Sub mnuExpandAllBranchesContextMenuItem_Click(
      ByVal sender As System.Object,
      ByVal e As System.EventArgs) Handles mnuExpandAllBranchesContextMenuItem.Click

        Me.trvAnalTree.ExpandAll()

    End Sub

    ''' <summary>
    ''' Asks for a tree font size between 6 and 14 points. It applies the size to the tree and its
    ''' root nodes, scales the row height in proportion, and stores the size as the start-up
    ''' preference.
    ''' </summary>
    Private Sub mnuChangeTreeFont_Click(
      ByVal sender As System.Object,
      ByVal e As System.EventArgs) Handles mnuChangeTreeFont.Click

        'change font size of treeview and bolded font size of treeview

        Dim OldSize, NewSize As Single
        Dim SelectedTreeItemBounds As Drawing.Rectangle
        Dim OldItemHeight As Integer
        Dim response As String
        Dim tn As TreeNode

        If IsInitializing Then Exit Sub
        OldSize = Me.trvAnalTree.Font.Size
        ' The selected node's row height is read before the font changes so that the new
        ' ItemHeight can be scaled from it.
        SelectedTreeItemBounds = Me.trvAnalTree.SelectedNode.Bounds
        OldItemHeight = SelectedTreeItemBounds.Height

        response = InputBox(
"Input a new size for the Navigation Tree font (valid values 6-14 points). " _
& "The current size is shown. The new size will also become the default when the program starts.",
"Set Permanent Preference",
Format(Me.trvAnalTree.Font.Size))
        If response = "" Then Exit Sub
        ' Text that does not parse becomes 0 and so falls into the out-of-range beep.
        If Not Single.TryParse(response, NewSize) Then NewSize = 0
        If NewSize < 6 Or NewSize > 14 Then
            Beep()
        Else
            Me.trvAnalTree.Font = New Drawing.Font(Me.trvAnalTree.Font.FontFamily, NewSize, FontStyle.Regular)
            gfntTreeBoldFont = New Drawing.Font(Me.trvAnalTree.Font, FontStyle.Bold)
            For Each tn In Me.trvAnalTree.Nodes
                ' Only top-level nodes are visited; a root keeps bold or regular according to its
                ' current font, so the selected analysis stays highlighted.
                If tn.NodeFont.Style = FontStyle.Bold Then
                    tn.NodeFont = gfntTreeBoldFont
                Else
                    tn.NodeFont = Me.trvAnalTree.Font
                End If
            Next
            ' Row height grows with the size ratio: a height of 16 at 8 points becomes 24 at 12
            ' points.
            trvAnalTree.ItemHeight = CInt(OldItemHeight * NewSize / OldSize)
            trvAnalTree.ExpandAll()
            trvAnalTree.SelectedNode.EnsureVisible()
            trvAnalTree.Refresh()
            My.Settings.NavTreeFontSize = NewSize
        End If

    End Sub

    Private Sub mnuSaveNavTreeContextMenuItem_Click(
      ByVal sender As System.Object,
      ByVal e As System.EventArgs) Handles mnuSaveNavTreeContextMenuItem.Click

        mnuDoFitSave.PerformClick()

    End Sub

    Private Sub mnuWriteTIN_Click(
      ByVal sender As System.Object,
      ByVal e As System.EventArgs) Handles mnuWriteTIN.Click
        CopyDataClip(98, True)

    End Sub

    Private Sub mnuCopyTIN_Click(
      ByVal sender As System.Object,
      ByVal e As System.EventArgs) Handles mnuCopyTIN.Click
        CopyDataClip(98, False)

    End Sub

    Private Sub mnuWriteRIN_Click(
     ByVal sender As System.Object,
     ByVal e As System.EventArgs) Handles mnuWriteRIN.Click
        CopyDataClip(97, True)

    End Sub

    Private Sub mnuCopyRIN_Click(
      ByVal sender As System.Object,
      ByVal e As System.EventArgs) Handles mnuCopyRIN.Click
        CopyDataClip(97, False)

    End Sub

    Private Sub mnuPreferences_Click(
      ByVal sender As System.Object,
      ByVal e As System.EventArgs) Handles mnuPreferences.Click
        Dim OptionsForm As Preferences
        OptionsForm = New Preferences()
        OptionsForm.ShowDialog()
        OptionsForm.Dispose()

    End Sub

    Private Sub OptionsToolStripButton_Click(
      ByVal sender As System.Object,
      ByVal e As System.EventArgs) Handles OptionsToolStripButton.Click
        mnuPreferences.PerformClick()
    End Sub

    Private Sub mnuFStatisticsCalculator_Click(
       ByVal sender As System.Object,
       ByVal e As System.EventArgs) Handles mnuFStatisticsCalculator.Click

        Dim FStatCalc As F_stat_calc_form

        FStatCalc = New F_stat_calc_form
        FStatCalc.ShowDialog()
        FStatCalc.Dispose()
    End Sub


    Private Sub mnuLoadNewScanFiles_Click(
      ByVal sender As System.Object,
      ByVal e As System.EventArgs) Handles mnuLoadNewScanFiles.Click

        ' Nothing is done without an analysis, with a hidden current window, or while a fit is
        ' running.
        If mintAnalCount = 0 Then Exit Sub
        If Not gfrmCurrentfrmMain.Visible Then Exit Sub
        If gfrmCurrentfrmMain.Fit.DoingFit Then Exit Sub

        'Reset current frmMain & data tables
        gfrmCurrentfrmMain.ActivatePanel(0)
        gfrmCurrentfrmMain.SetButtons(0)
        gfrmCurrentfrmMain.cmdLoad.PerformClick()

    End Sub

    Private Sub mnuSaveTIN_Click(
          ByVal sender As System.Object,
          ByVal e As System.EventArgs) Handles mnuSaveTIN.Click
        ' Writing is skipped while a fit is running.
        If gfrmCurrentfrmMain.Fit.DoingFit Then Exit Sub
        gfrmCurrentfrmMain.WriteTIN()
    End Sub
End Class
