Partial Class frmAnalMenu
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		IsInitializing = True
		InitializeComponent()
		IsInitializing = False
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents docPrintDoc As System.Drawing.Printing.PrintDocument
	Friend WithEvents dlgFileOpen As System.Windows.Forms.OpenFileDialog
	Friend WithEvents ToolbarImageList As System.Windows.Forms.ImageList
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDoFitRestore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDoFitSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDoFitSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyScanData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCopyFitData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyFitFunction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyResiduals As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopySpecies As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuWriteMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWriteScanData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuWriteFitData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWriteFitFunction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWriteResiduals As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWriteSpecies As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowToolbar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowNavPanel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDoMWCalc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPreferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowOverlay As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCloseAllWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCascade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArrangeIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCheckForUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWebSite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEmail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CloneToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CalculatorToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents NavigationPanel As System.Windows.Forms.Panel
    Friend WithEvents lblNavPanel As System.Windows.Forms.Label
    Friend WithEvents cmdHideTreeView As System.Windows.Forms.Button
    Friend WithEvents trvAnalTree As System.Windows.Forms.TreeView
    Friend WithEvents NavTreeContextMenuStrip As ContextMenuStrip
    Friend WithEvents mnuSaveNavTreeContextMenuItem As ToolStripMenuItem
    Friend WithEvents mnuCloseNavTreeContextMenuItem As ToolStripMenuItem
    Friend WithEvents mnuCloseAllButThisContextMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents mnuCollapseNavTreeContextMenuItem As ToolStripMenuItem
    Friend WithEvents mnuExpandAllBranchesContextMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents mnuChangeTreeFont As ToolStripMenuItem
    Friend WithEvents mnuCopyTIN As ToolStripMenuItem
    Friend WithEvents mnuWriteTIN As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents mnuCopyRIN As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents mnuWriteRIN As ToolStripMenuItem
    Friend WithEvents mnuFStatisticsCalculator As ToolStripMenuItem
    Friend WithEvents mnuLoadNewScanFiles As ToolStripMenuItem
    Friend WithEvents mnuSaveTIN As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents HelpProvider1 As HelpProvider

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnalMenu))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Comparisons")
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdHideTreeView = New System.Windows.Forms.Button()
        Me.docPrintDoc = New System.Drawing.Printing.PrintDocument()
        Me.dlgFileOpen = New System.Windows.Forms.OpenFileDialog()
        Me.ToolbarImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.NavigationPanel = New System.Windows.Forms.Panel()
        Me.lblNavPanel = New System.Windows.Forms.Label()
        Me.trvAnalTree = New System.Windows.Forms.TreeView()
        Me.NavTreeContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSaveNavTreeContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloseNavTreeContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloseAllButThisContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCollapseNavTreeContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExpandAllBranchesContextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuChangeTreeFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CloneToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CalculatorToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuFileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClone = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileCloseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDoFitRestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDoFitSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDoFitSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSaveTIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLoadNewScanFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyScanData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopyFitData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyFitFunction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyResiduals = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopySpecies = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopyTIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyRIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWriteMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWriteScanData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWriteFitData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWriteFitFunction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWriteResiduals = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWriteSpecies = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWriteTIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWriteRIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowToolbar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowNavPanel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDoMWCalc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFStatisticsCalculator = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPreferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowOverlay = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCloseAllWindows = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCascade = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArrangeIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCheckForUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWebSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.NavigationPanel.SuspendLayout()
        Me.NavTreeContextMenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdHideTreeView
        '
        Me.cmdHideTreeView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHideTreeView.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdHideTreeView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHideTreeView.Location = New System.Drawing.Point(169, 2)
        Me.cmdHideTreeView.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cmdHideTreeView.Name = "cmdHideTreeView"
        Me.cmdHideTreeView.Size = New System.Drawing.Size(14, 14)
        Me.cmdHideTreeView.TabIndex = 1
        Me.cmdHideTreeView.Text = "X"
        Me.ToolTip1.SetToolTip(Me.cmdHideTreeView, "Hide navigation panel")
        '
        'ToolbarImageList
        '
        Me.ToolbarImageList.ImageStream = CType(resources.GetObject("ToolbarImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ToolbarImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ToolbarImageList.Images.SetKeyName(0, "")
        Me.ToolbarImageList.Images.SetKeyName(1, "")
        Me.ToolbarImageList.Images.SetKeyName(2, "")
        Me.ToolbarImageList.Images.SetKeyName(3, "")
        Me.ToolbarImageList.Images.SetKeyName(4, "")
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\Users\Developer\Documents\Visual Studio Projects\SVEDBERG_NET2005\bin\SVEDBERG.chm"
        '
        'NavigationPanel
        '
        Me.NavigationPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NavigationPanel.Controls.Add(Me.lblNavPanel)
        Me.NavigationPanel.Controls.Add(Me.cmdHideTreeView)
        Me.NavigationPanel.Controls.Add(Me.trvAnalTree)
        Me.NavigationPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.HelpProvider1.SetHelpKeyword(Me.NavigationPanel, "hs40.html")
        Me.HelpProvider1.SetHelpNavigator(Me.NavigationPanel, System.Windows.Forms.HelpNavigator.Topic)
        Me.NavigationPanel.Location = New System.Drawing.Point(0, 52)
        Me.NavigationPanel.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.NavigationPanel.Name = "NavigationPanel"
        Me.HelpProvider1.SetShowHelp(Me.NavigationPanel, True)
        Me.NavigationPanel.Size = New System.Drawing.Size(186, 493)
        Me.NavigationPanel.TabIndex = 194
        '
        'lblNavPanel
        '
        Me.lblNavPanel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNavPanel.Location = New System.Drawing.Point(0, 0)
        Me.lblNavPanel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNavPanel.Name = "lblNavPanel"
        Me.lblNavPanel.Size = New System.Drawing.Size(98, 14)
        Me.lblNavPanel.TabIndex = 2
        Me.lblNavPanel.Text = "Navigation Tree"
        '
        'trvAnalTree
        '
        Me.trvAnalTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvAnalTree.ContextMenuStrip = Me.NavTreeContextMenuStrip
        Me.trvAnalTree.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.trvAnalTree, "hs40.html")
        Me.HelpProvider1.SetHelpNavigator(Me.trvAnalTree, System.Windows.Forms.HelpNavigator.Topic)
        Me.trvAnalTree.HideSelection = False
        Me.trvAnalTree.Location = New System.Drawing.Point(0, 16)
        Me.trvAnalTree.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.trvAnalTree.Name = "trvAnalTree"
        TreeNode1.Name = ""
        TreeNode1.Text = "Comparisons"
        Me.trvAnalTree.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.HelpProvider1.SetShowHelp(Me.trvAnalTree, True)
        Me.trvAnalTree.ShowRootLines = False
        Me.trvAnalTree.Size = New System.Drawing.Size(185, 478)
        Me.trvAnalTree.TabIndex = 0
        '
        'NavTreeContextMenuStrip
        '
        Me.NavTreeContextMenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.NavTreeContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveNavTreeContextMenuItem, Me.mnuCloseNavTreeContextMenuItem, Me.mnuCloseAllButThisContextMenuItem, Me.ToolStripSeparator17, Me.mnuCollapseNavTreeContextMenuItem, Me.mnuExpandAllBranchesContextMenuItem, Me.ToolStripSeparator18, Me.mnuChangeTreeFont})
        Me.NavTreeContextMenuStrip.Name = "NavTreeContextMenuStrip"
        Me.NavTreeContextMenuStrip.Size = New System.Drawing.Size(278, 148)
        '
        'mnuSaveNavTreeContextMenuItem
        '
        Me.mnuSaveNavTreeContextMenuItem.Enabled = False
        Me.mnuSaveNavTreeContextMenuItem.Name = "mnuSaveNavTreeContextMenuItem"
        Me.mnuSaveNavTreeContextMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.mnuSaveNavTreeContextMenuItem.Text = "&Save This Analysis"
        '
        'mnuCloseNavTreeContextMenuItem
        '
        Me.mnuCloseNavTreeContextMenuItem.Name = "mnuCloseNavTreeContextMenuItem"
        Me.mnuCloseNavTreeContextMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.mnuCloseNavTreeContextMenuItem.Text = "&Close This Analysis"
        '
        'mnuCloseAllButThisContextMenuItem
        '
        Me.mnuCloseAllButThisContextMenuItem.Name = "mnuCloseAllButThisContextMenuItem"
        Me.mnuCloseAllButThisContextMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.mnuCloseAllButThisContextMenuItem.Text = "Close &All But This One"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(274, 6)
        '
        'mnuCollapseNavTreeContextMenuItem
        '
        Me.mnuCollapseNavTreeContextMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuCollapseNavTreeContextMenuItem.Name = "mnuCollapseNavTreeContextMenuItem"
        Me.mnuCollapseNavTreeContextMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.mnuCollapseNavTreeContextMenuItem.Text = "Collapse All &Branches But This One"
        '
        'mnuExpandAllBranchesContextMenuItem
        '
        Me.mnuExpandAllBranchesContextMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuExpandAllBranchesContextMenuItem.Name = "mnuExpandAllBranchesContextMenuItem"
        Me.mnuExpandAllBranchesContextMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.mnuExpandAllBranchesContextMenuItem.Text = "&Expand All Branches"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(274, 6)
        '
        'mnuChangeTreeFont
        '
        Me.mnuChangeTreeFont.Name = "mnuChangeTreeFont"
        Me.mnuChangeTreeFont.Size = New System.Drawing.Size(277, 22)
        Me.mnuChangeTreeFont.Text = "Change Tree &Font Size"
        '
        'ToolStrip
        '
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.HelpProvider1.SetHelpKeyword(Me.ToolStrip, "hs30.html")
        Me.HelpProvider1.SetHelpNavigator(Me.ToolStrip, System.Windows.Forms.HelpNavigator.Topic)
        Me.ToolStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.CloneToolStripButton, Me.ToolStripSeparator1, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.ToolStripSeparator2, Me.CalculatorToolStripButton, Me.ToolStripSeparator3, Me.OptionsToolStripButton, Me.ToolStripSeparator4, Me.HelpToolStripButton})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 25)
        Me.ToolStrip.Name = "ToolStrip"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip, True)
        Me.ToolStrip.Size = New System.Drawing.Size(761, 27)
        Me.ToolStrip.TabIndex = 192
        Me.ToolStrip.Text = "ToolStrip"
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.NewToolStripButton.Text = "New"
        Me.NewToolStripButton.ToolTipText = "New analysis window"
        '
        'CloneToolStripButton
        '
        Me.CloneToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CloneToolStripButton.Image = CType(resources.GetObject("CloneToolStripButton.Image"), System.Drawing.Image)
        Me.CloneToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloneToolStripButton.Name = "CloneToolStripButton"
        Me.CloneToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.CloneToolStripButton.Text = "CloneToolStripButton"
        Me.CloneToolStripButton.ToolTipText = "Clone current analysis to new window"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.OpenToolStripButton.Text = "Open"
        Me.OpenToolStripButton.ToolTipText = "Open saved analysis"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.SaveToolStripButton.Text = "Save"
        Me.SaveToolStripButton.ToolTipText = "Save current analysis"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'CalculatorToolStripButton
        '
        Me.CalculatorToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CalculatorToolStripButton.Image = CType(resources.GetObject("CalculatorToolStripButton.Image"), System.Drawing.Image)
        Me.CalculatorToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CalculatorToolStripButton.Name = "CalculatorToolStripButton"
        Me.CalculatorToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.CalculatorToolStripButton.Text = "ToolStripButton1"
        Me.CalculatorToolStripButton.ToolTipText = "Open mass/diffusion calculator"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'OptionsToolStripButton
        '
        Me.OptionsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OptionsToolStripButton.Image = CType(resources.GetObject("OptionsToolStripButton.Image"), System.Drawing.Image)
        Me.OptionsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OptionsToolStripButton.Name = "OptionsToolStripButton"
        Me.OptionsToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.OptionsToolStripButton.ToolTipText = "Set program options"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 27)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(24, 24)
        Me.HelpToolStripButton.Text = "Help"
        '
        'MenuStrip
        '
        Me.MenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileMenu, Me.mnuEditMenu, Me.mnuViewMenu, Me.mnuToolsMenu, Me.mnuWindowsMenu, Me.mnuHelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.mnuWindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.MenuStrip.Size = New System.Drawing.Size(761, 25)
        Me.MenuStrip.TabIndex = 191
        Me.MenuStrip.Text = "MenuStrip"
        '
        'mnuFileMenu
        '
        Me.mnuFileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNew, Me.mnuClone, Me.mnuFileClose, Me.mnuFileCloseAll, Me.ToolStripSeparator14, Me.mnuDoFitRestore, Me.mnuDoFitSave, Me.mnuDoFitSaveAs, Me.ToolStripMenuItem3, Me.mnuSaveTIN, Me.ToolStripSeparator15, Me.mnuExit, Me.ToolStripSeparator16, Me.mnuLoadNewScanFiles})
        Me.mnuFileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.mnuFileMenu.Name = "mnuFileMenu"
        Me.mnuFileMenu.Size = New System.Drawing.Size(39, 21)
        Me.mnuFileMenu.Text = "&File"
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Image = CType(resources.GetObject("mnuFileNew.Image"), System.Drawing.Image)
        Me.mnuFileNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuFileNew.Name = "mnuFileNew"
        Me.mnuFileNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuFileNew.Size = New System.Drawing.Size(260, 26)
        Me.mnuFileNew.Text = "&New Analysis Window"
        '
        'mnuClone
        '
        Me.mnuClone.Image = CType(resources.GetObject("mnuClone.Image"), System.Drawing.Image)
        Me.mnuClone.Name = "mnuClone"
        Me.mnuClone.Size = New System.Drawing.Size(260, 26)
        Me.mnuClone.Text = "Cl&one Analysis to New Window"
        '
        'mnuFileClose
        '
        Me.mnuFileClose.Name = "mnuFileClose"
        Me.mnuFileClose.Size = New System.Drawing.Size(260, 26)
        Me.mnuFileClose.Text = "&Close Current Analysis"
        '
        'mnuFileCloseAll
        '
        Me.mnuFileCloseAll.Name = "mnuFileCloseAll"
        Me.mnuFileCloseAll.Size = New System.Drawing.Size(260, 26)
        Me.mnuFileCloseAll.Text = "C&lose All Windows"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(257, 6)
        '
        'mnuDoFitRestore
        '
        Me.mnuDoFitRestore.Image = CType(resources.GetObject("mnuDoFitRestore.Image"), System.Drawing.Image)
        Me.mnuDoFitRestore.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuDoFitRestore.Name = "mnuDoFitRestore"
        Me.mnuDoFitRestore.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuDoFitRestore.Size = New System.Drawing.Size(260, 26)
        Me.mnuDoFitRestore.Text = "&Open Saved Analysis"
        '
        'mnuDoFitSave
        '
        Me.mnuDoFitSave.Enabled = False
        Me.mnuDoFitSave.Image = CType(resources.GetObject("mnuDoFitSave.Image"), System.Drawing.Image)
        Me.mnuDoFitSave.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuDoFitSave.Name = "mnuDoFitSave"
        Me.mnuDoFitSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuDoFitSave.Size = New System.Drawing.Size(260, 26)
        Me.mnuDoFitSave.Text = "&Save Current Analysis"
        '
        'mnuDoFitSaveAs
        '
        Me.mnuDoFitSaveAs.Enabled = False
        Me.mnuDoFitSaveAs.Name = "mnuDoFitSaveAs"
        Me.mnuDoFitSaveAs.Size = New System.Drawing.Size(260, 26)
        Me.mnuDoFitSaveAs.Text = "Save Current Analysis &As"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(257, 6)
        '
        'mnuSaveTIN
        '
        Me.mnuSaveTIN.Enabled = False
        Me.mnuSaveTIN.Name = "mnuSaveTIN"
        Me.mnuSaveTIN.Size = New System.Drawing.Size(260, 26)
        Me.mnuSaveTIN.Text = "Save &TIN as Scan File"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(257, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(260, 26)
        Me.mnuExit.Text = "E&xit"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(257, 6)
        '
        'mnuLoadNewScanFiles
        '
        Me.mnuLoadNewScanFiles.Name = "mnuLoadNewScanFiles"
        Me.mnuLoadNewScanFiles.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuLoadNewScanFiles.Size = New System.Drawing.Size(260, 26)
        Me.mnuLoadNewScanFiles.Text = "Load new scan files"
        Me.mnuLoadNewScanFiles.Visible = False
        '
        'mnuEditMenu
        '
        Me.mnuEditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyMain, Me.ToolStripSeparator7, Me.mnuWriteMain})
        Me.mnuEditMenu.Name = "mnuEditMenu"
        Me.mnuEditMenu.Size = New System.Drawing.Size(42, 21)
        Me.mnuEditMenu.Text = "&Edit"
        '
        'mnuCopyMain
        '
        Me.mnuCopyMain.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyScanData, Me.ToolStripSeparator12, Me.mnuCopyFitData, Me.mnuCopyFitFunction, Me.mnuCopyResiduals, Me.mnuCopySpecies, Me.ToolStripMenuItem1, Me.mnuCopyTIN, Me.mnuCopyRIN})
        Me.mnuCopyMain.Image = CType(resources.GetObject("mnuCopyMain.Image"), System.Drawing.Image)
        Me.mnuCopyMain.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuCopyMain.Name = "mnuCopyMain"
        Me.mnuCopyMain.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopyMain.Size = New System.Drawing.Size(264, 26)
        Me.mnuCopyMain.Text = "&Copy Data to Clipboard"
        '
        'mnuCopyScanData
        '
        Me.mnuCopyScanData.Enabled = False
        Me.mnuCopyScanData.Name = "mnuCopyScanData"
        Me.mnuCopyScanData.Size = New System.Drawing.Size(246, 22)
        Me.mnuCopyScanData.Text = "Scan Data from Graph"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(243, 6)
        '
        'mnuCopyFitData
        '
        Me.mnuCopyFitData.Enabled = False
        Me.mnuCopyFitData.Name = "mnuCopyFitData"
        Me.mnuCopyFitData.Size = New System.Drawing.Size(246, 22)
        Me.mnuCopyFitData.Text = "Data Being Fitted"
        '
        'mnuCopyFitFunction
        '
        Me.mnuCopyFitFunction.Enabled = False
        Me.mnuCopyFitFunction.Name = "mnuCopyFitFunction"
        Me.mnuCopyFitFunction.Size = New System.Drawing.Size(246, 22)
        Me.mnuCopyFitFunction.Text = "Calculated Fitting Function"
        '
        'mnuCopyResiduals
        '
        Me.mnuCopyResiduals.Enabled = False
        Me.mnuCopyResiduals.Name = "mnuCopyResiduals"
        Me.mnuCopyResiduals.Size = New System.Drawing.Size(246, 22)
        Me.mnuCopyResiduals.Text = "Residuals"
        '
        'mnuCopySpecies
        '
        Me.mnuCopySpecies.Enabled = False
        Me.mnuCopySpecies.Name = "mnuCopySpecies"
        Me.mnuCopySpecies.Size = New System.Drawing.Size(246, 22)
        Me.mnuCopySpecies.Text = "Species Table"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(243, 6)
        '
        'mnuCopyTIN
        '
        Me.mnuCopyTIN.Enabled = False
        Me.mnuCopyTIN.Name = "mnuCopyTIN"
        Me.mnuCopyTIN.Size = New System.Drawing.Size(246, 22)
        Me.mnuCopyTIN.Text = "Time-Invariant Noise (TIN)"
        '
        'mnuCopyRIN
        '
        Me.mnuCopyRIN.Enabled = False
        Me.mnuCopyRIN.Name = "mnuCopyRIN"
        Me.mnuCopyRIN.Size = New System.Drawing.Size(246, 22)
        Me.mnuCopyRIN.Text = "Radially-Invariant Noise (RIN)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(261, 6)
        '
        'mnuWriteMain
        '
        Me.mnuWriteMain.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWriteScanData, Me.ToolStripSeparator13, Me.mnuWriteFitData, Me.mnuWriteFitFunction, Me.mnuWriteResiduals, Me.mnuWriteSpecies, Me.ToolStripMenuItem2, Me.mnuWriteTIN, Me.mnuWriteRIN})
        Me.mnuWriteMain.Image = CType(resources.GetObject("mnuWriteMain.Image"), System.Drawing.Image)
        Me.mnuWriteMain.Name = "mnuWriteMain"
        Me.mnuWriteMain.Size = New System.Drawing.Size(264, 26)
        Me.mnuWriteMain.Text = "&Write Data (as ASCII text) to File"
        '
        'mnuWriteScanData
        '
        Me.mnuWriteScanData.Enabled = False
        Me.mnuWriteScanData.Name = "mnuWriteScanData"
        Me.mnuWriteScanData.Size = New System.Drawing.Size(246, 22)
        Me.mnuWriteScanData.Text = "Scan Data from Graph"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(243, 6)
        '
        'mnuWriteFitData
        '
        Me.mnuWriteFitData.Enabled = False
        Me.mnuWriteFitData.Name = "mnuWriteFitData"
        Me.mnuWriteFitData.Size = New System.Drawing.Size(246, 22)
        Me.mnuWriteFitData.Text = "Data Being Fitted"
        '
        'mnuWriteFitFunction
        '
        Me.mnuWriteFitFunction.Enabled = False
        Me.mnuWriteFitFunction.Name = "mnuWriteFitFunction"
        Me.mnuWriteFitFunction.Size = New System.Drawing.Size(246, 22)
        Me.mnuWriteFitFunction.Text = "Calculated Fitting Function"
        '
        'mnuWriteResiduals
        '
        Me.mnuWriteResiduals.Enabled = False
        Me.mnuWriteResiduals.Name = "mnuWriteResiduals"
        Me.mnuWriteResiduals.Size = New System.Drawing.Size(246, 22)
        Me.mnuWriteResiduals.Text = "Residuals"
        '
        'mnuWriteSpecies
        '
        Me.mnuWriteSpecies.Enabled = False
        Me.mnuWriteSpecies.Name = "mnuWriteSpecies"
        Me.mnuWriteSpecies.Size = New System.Drawing.Size(246, 22)
        Me.mnuWriteSpecies.Text = "Species Table"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(243, 6)
        '
        'mnuWriteTIN
        '
        Me.mnuWriteTIN.Enabled = False
        Me.mnuWriteTIN.Name = "mnuWriteTIN"
        Me.mnuWriteTIN.Size = New System.Drawing.Size(246, 22)
        Me.mnuWriteTIN.Text = "Time-Invariant Noise (TIN)"
        '
        'mnuWriteRIN
        '
        Me.mnuWriteRIN.Enabled = False
        Me.mnuWriteRIN.Name = "mnuWriteRIN"
        Me.mnuWriteRIN.Size = New System.Drawing.Size(246, 22)
        Me.mnuWriteRIN.Text = "Radially-Invariant Noise (RIN)"
        '
        'mnuViewMenu
        '
        Me.mnuViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowToolbar, Me.mnuShowNavPanel})
        Me.mnuViewMenu.Name = "mnuViewMenu"
        Me.mnuViewMenu.Size = New System.Drawing.Size(47, 21)
        Me.mnuViewMenu.Text = "&View"
        '
        'mnuShowToolbar
        '
        Me.mnuShowToolbar.Checked = True
        Me.mnuShowToolbar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowToolbar.Name = "mnuShowToolbar"
        Me.mnuShowToolbar.Size = New System.Drawing.Size(168, 22)
        Me.mnuShowToolbar.Text = "&Toolbar"
        '
        'mnuShowNavPanel
        '
        Me.mnuShowNavPanel.Checked = True
        Me.mnuShowNavPanel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowNavPanel.Name = "mnuShowNavPanel"
        Me.mnuShowNavPanel.Size = New System.Drawing.Size(168, 22)
        Me.mnuShowNavPanel.Text = "&Navigation Tree"
        '
        'mnuToolsMenu
        '
        Me.mnuToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDoMWCalc, Me.mnuFStatisticsCalculator, Me.ToolStripMenuItem4, Me.mnuPreferences})
        Me.mnuToolsMenu.Name = "mnuToolsMenu"
        Me.mnuToolsMenu.Size = New System.Drawing.Size(51, 21)
        Me.mnuToolsMenu.Text = "&Tools"
        '
        'mnuDoMWCalc
        '
        Me.mnuDoMWCalc.Image = CType(resources.GetObject("mnuDoMWCalc.Image"), System.Drawing.Image)
        Me.mnuDoMWCalc.Name = "mnuDoMWCalc"
        Me.mnuDoMWCalc.Size = New System.Drawing.Size(229, 26)
        Me.mnuDoMWCalc.Text = "Mass/Diffusion Calculator"
        '
        'mnuFStatisticsCalculator
        '
        Me.mnuFStatisticsCalculator.Name = "mnuFStatisticsCalculator"
        Me.mnuFStatisticsCalculator.Size = New System.Drawing.Size(229, 26)
        Me.mnuFStatisticsCalculator.Text = "F Statistics Calculator"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(226, 6)
        '
        'mnuPreferences
        '
        Me.mnuPreferences.Image = CType(resources.GetObject("mnuPreferences.Image"), System.Drawing.Image)
        Me.mnuPreferences.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuPreferences.Name = "mnuPreferences"
        Me.mnuPreferences.Size = New System.Drawing.Size(229, 26)
        Me.mnuPreferences.Text = "&Options"
        '
        'mnuWindowsMenu
        '
        Me.mnuWindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWindowNew, Me.mnuShowOverlay, Me.mnuCloseAllWindows, Me.ToolStripSeparator10, Me.mnuCascade, Me.mnuArrangeIcons})
        Me.mnuWindowsMenu.Name = "mnuWindowsMenu"
        Me.mnuWindowsMenu.Size = New System.Drawing.Size(73, 21)
        Me.mnuWindowsMenu.Text = "&Windows"
        '
        'mnuWindowNew
        '
        Me.mnuWindowNew.Image = CType(resources.GetObject("mnuWindowNew.Image"), System.Drawing.Image)
        Me.mnuWindowNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuWindowNew.Name = "mnuWindowNew"
        Me.mnuWindowNew.Size = New System.Drawing.Size(207, 26)
        Me.mnuWindowNew.Text = "&New Analysis Window"
        '
        'mnuShowOverlay
        '
        Me.mnuShowOverlay.Name = "mnuShowOverlay"
        Me.mnuShowOverlay.Size = New System.Drawing.Size(204, 6)
        '
        'mnuCloseAllWindows
        '
        Me.mnuCloseAllWindows.Name = "mnuCloseAllWindows"
        Me.mnuCloseAllWindows.Size = New System.Drawing.Size(207, 26)
        Me.mnuCloseAllWindows.Text = "C&lose All"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(204, 6)
        '
        'mnuCascade
        '
        Me.mnuCascade.Image = CType(resources.GetObject("mnuCascade.Image"), System.Drawing.Image)
        Me.mnuCascade.Name = "mnuCascade"
        Me.mnuCascade.Size = New System.Drawing.Size(207, 26)
        Me.mnuCascade.Text = "&Cascade"
        '
        'mnuArrangeIcons
        '
        Me.mnuArrangeIcons.Name = "mnuArrangeIcons"
        Me.mnuArrangeIcons.Size = New System.Drawing.Size(207, 26)
        Me.mnuArrangeIcons.Text = "&Arrange Icons"
        '
        'mnuHelpMenu
        '
        Me.mnuHelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContents, Me.mnuHelpIndex, Me.mnuHelpSearch, Me.ToolStripSeparator8, Me.mnuHelpAbout, Me.ToolStripSeparator11, Me.mnuCheckForUpdates, Me.mnuWebSite, Me.mnuEmail})
        Me.mnuHelpMenu.Name = "mnuHelpMenu"
        Me.mnuHelpMenu.Size = New System.Drawing.Size(47, 21)
        Me.mnuHelpMenu.Text = "&Help"
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Image = CType(resources.GetObject("mnuHelpContents.Image"), System.Drawing.Image)
        Me.mnuHelpContents.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuHelpContents.Name = "mnuHelpContents"
        Me.mnuHelpContents.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.mnuHelpContents.Size = New System.Drawing.Size(194, 26)
        Me.mnuHelpContents.Text = "&Contents"
        '
        'mnuHelpIndex
        '
        Me.mnuHelpIndex.Image = CType(resources.GetObject("mnuHelpIndex.Image"), System.Drawing.Image)
        Me.mnuHelpIndex.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHelpIndex.Name = "mnuHelpIndex"
        Me.mnuHelpIndex.Size = New System.Drawing.Size(194, 26)
        Me.mnuHelpIndex.Text = "&Index"
        '
        'mnuHelpSearch
        '
        Me.mnuHelpSearch.Image = CType(resources.GetObject("mnuHelpSearch.Image"), System.Drawing.Image)
        Me.mnuHelpSearch.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHelpSearch.Name = "mnuHelpSearch"
        Me.mnuHelpSearch.Size = New System.Drawing.Size(194, 26)
        Me.mnuHelpSearch.Text = "&Search"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(191, 6)
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(194, 26)
        Me.mnuHelpAbout.Text = "&About SVEDBERG ..."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(191, 6)
        '
        'mnuCheckForUpdates
        '
        Me.mnuCheckForUpdates.Image = CType(resources.GetObject("mnuCheckForUpdates.Image"), System.Drawing.Image)
        Me.mnuCheckForUpdates.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuCheckForUpdates.Name = "mnuCheckForUpdates"
        Me.mnuCheckForUpdates.Size = New System.Drawing.Size(194, 26)
        Me.mnuCheckForUpdates.Text = "Check for Updates"
        '
        'mnuWebSite
        '
        Me.mnuWebSite.Image = CType(resources.GetObject("mnuWebSite.Image"), System.Drawing.Image)
        Me.mnuWebSite.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuWebSite.Name = "mnuWebSite"
        Me.mnuWebSite.Size = New System.Drawing.Size(194, 26)
        Me.mnuWebSite.Text = "Program Website"
        '
        'mnuEmail
        '
        Me.mnuEmail.Image = CType(resources.GetObject("mnuEmail.Image"), System.Drawing.Image)
        Me.mnuEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuEmail.Name = "mnuEmail"
        Me.mnuEmail.Size = New System.Drawing.Size(194, 26)
        Me.mnuEmail.Text = "E-mail author"
        '
        'Splitter1
        '
        Me.Splitter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Splitter1.Location = New System.Drawing.Point(186, 52)
        Me.Splitter1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(2, 493)
        Me.Splitter1.TabIndex = 193
        Me.Splitter1.TabStop = False
        '
        'frmAnalMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(761, 545)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.NavigationPanel)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "5mvbyz0.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Location = New System.Drawing.Point(3, 27)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Name = "frmAnalMenu"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "SVEDBERG"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.NavigationPanel.ResumeLayout(False)
        Me.NavTreeContextMenuStrip.ResumeLayout(False)
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
