Partial Class fmdiMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents tbMain_OpenDatabase As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Logon As System.Windows.Forms.ToolBarButton
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_OpenDatabase As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_Close As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_Save As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_SaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp_About As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents tbMain As System.Windows.Forms.ToolBar
    Friend WithEvents tbMain_OpenDB As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_New As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Sep0 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Open As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Close As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Save As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Print As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Sep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Run As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Stop As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Sep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Export As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Sep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMain_Search As System.Windows.Forms.ToolBarButton
    Friend WithEvents ilsToolBarButtons As System.Windows.Forms.ImageList
    Friend WithEvents mnuTools_RunQuery As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_Open As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_Export As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_Print As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools_StopQuery As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools_Find As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindow_TileVertical As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindow_TileHorizontal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindows_Windows As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools_Options As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWindow_Cascade As System.Windows.Forms.MenuItem
    Friend WithEvents staMain As System.Windows.Forms.StatusBar
    Friend WithEvents stapnlStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mnuFile_NewWin As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmdiMain))
        Me.mnuMain = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuFile_OpenDatabase = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuFile_NewWin = New System.Windows.Forms.MenuItem
        Me.mnuFile_Close = New System.Windows.Forms.MenuItem
        Me.mnuFile_Open = New System.Windows.Forms.MenuItem
        Me.mnuFile_Save = New System.Windows.Forms.MenuItem
        Me.mnuFile_SaveAs = New System.Windows.Forms.MenuItem
        Me.mnuFile_Export = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnuFile_Print = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mnuFile_Exit = New System.Windows.Forms.MenuItem
        Me.mnuTools = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.mnuTools_RunQuery = New System.Windows.Forms.MenuItem
        Me.mnuTools_StopQuery = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.mnuTools_Find = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.mnuTools_Options = New System.Windows.Forms.MenuItem
        Me.mnuWindow = New System.Windows.Forms.MenuItem
        Me.mnuWindow_TileVertical = New System.Windows.Forms.MenuItem
        Me.mnuWindow_TileHorizontal = New System.Windows.Forms.MenuItem
        Me.mnuWindow_Cascade = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuWindows_Windows = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.mnuHelp_About = New System.Windows.Forms.MenuItem
        Me.tbMain = New System.Windows.Forms.ToolBar
        Me.tbMain_Logon = New System.Windows.Forms.ToolBarButton
        Me.tbMain_New = New System.Windows.Forms.ToolBarButton
        Me.tbMain_Sep0 = New System.Windows.Forms.ToolBarButton
        Me.tbMain_Open = New System.Windows.Forms.ToolBarButton
        Me.tbMain_Close = New System.Windows.Forms.ToolBarButton
        Me.tbMain_Save = New System.Windows.Forms.ToolBarButton
        Me.tbMain_Print = New System.Windows.Forms.ToolBarButton
        Me.tbMain_Sep1 = New System.Windows.Forms.ToolBarButton
        Me.tbMain_Run = New System.Windows.Forms.ToolBarButton
        Me.tbMain_Stop = New System.Windows.Forms.ToolBarButton
        Me.tbMain_Sep2 = New System.Windows.Forms.ToolBarButton
        Me.tbMain_Export = New System.Windows.Forms.ToolBarButton
        Me.tbMain_Sep3 = New System.Windows.Forms.ToolBarButton
        Me.tbMain_Search = New System.Windows.Forms.ToolBarButton
        Me.tbMain_OpenDatabase = New System.Windows.Forms.ToolBarButton
        Me.ilsToolBarButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.staMain = New System.Windows.Forms.StatusBar
        Me.stapnlStatus = New System.Windows.Forms.StatusBarPanel
        CType(Me.stapnlStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New MenuItem() {Me.mnuFile, Me.mnuTools, Me.mnuWindow, Me.MenuItem28})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New MenuItem() {Me.mnuFile_OpenDatabase, Me.MenuItem3, Me.mnuFile_NewWin, Me.mnuFile_Close, Me.mnuFile_Open, Me.mnuFile_Save, Me.mnuFile_SaveAs, Me.mnuFile_Export, Me.MenuItem10, Me.mnuFile_Print, Me.MenuItem12, Me.MenuItem13, Me.MenuItem14, Me.mnuFile_Exit})
        Me.mnuFile.Text = "&File"
        '
        'mnuFile_OpenDatabase
        '
        Me.mnuFile_OpenDatabase.Index = 0
        Me.mnuFile_OpenDatabase.Text = "&Open Data Source"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'mnuFile_NewWin
        '
        Me.mnuFile_NewWin.Index = 2
        Me.mnuFile_NewWin.Text = "&New Window"
        '
        'mnuFile_Close
        '
        Me.mnuFile_Close.Index = 3
        Me.mnuFile_Close.Text = "&Close"
        '
        'mnuFile_Open
        '
        Me.mnuFile_Open.Index = 4
        Me.mnuFile_Open.Text = "&Open..."
        '
        'mnuFile_Save
        '
        Me.mnuFile_Save.Index = 5
        Me.mnuFile_Save.Text = "&Save"
        '
        'mnuFile_SaveAs
        '
        Me.mnuFile_SaveAs.Index = 6
        Me.mnuFile_SaveAs.Text = "Save &As..."
        '
        'mnuFile_Export
        '
        Me.mnuFile_Export.Index = 7
        Me.mnuFile_Export.Text = "Export..."
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 8
        Me.MenuItem10.Text = "-"
        '
        'mnuFile_Print
        '
        Me.mnuFile_Print.Index = 9
        Me.mnuFile_Print.Text = "&Print..."
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 10
        Me.MenuItem12.Text = "Print &Setup..."
        Me.MenuItem12.Visible = False
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 11
        Me.MenuItem13.Text = "Print S&napshot"
        Me.MenuItem13.Visible = False
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 12
        Me.MenuItem14.Text = "-"
        '
        'mnuFile_Exit
        '
        Me.mnuFile_Exit.Index = 13
        Me.mnuFile_Exit.Text = "E&xit"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 1
        Me.mnuTools.MenuItems.AddRange(New MenuItem() {Me.MenuItem17, Me.mnuTools_RunQuery, Me.mnuTools_StopQuery, Me.MenuItem20, Me.mnuTools_Find, Me.MenuItem22, Me.mnuTools_Options})
        Me.mnuTools.Text = "&Tools"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 0
        Me.MenuItem17.Text = "&Perameters..."
        Me.MenuItem17.Visible = False
        '
        'mnuTools_RunQuery
        '
        Me.mnuTools_RunQuery.Index = 1
        Me.mnuTools_RunQuery.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnuTools_RunQuery.Text = "&Run Query"
        '
        'mnuTools_StopQuery
        '
        Me.mnuTools_StopQuery.Index = 2
        Me.mnuTools_StopQuery.Text = "&Stop Query"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 3
        Me.MenuItem20.Text = "-"
        '
        'mnuTools_Find
        '
        Me.mnuTools_Find.Index = 4
        Me.mnuTools_Find.Text = "&Find..."
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 5
        Me.MenuItem22.Text = "-"
        '
        'mnuTools_Options
        '
        Me.mnuTools_Options.Index = 6
        Me.mnuTools_Options.Text = "&Options..."
        '
        'mnuWindow
        '
        Me.mnuWindow.Index = 2
        Me.mnuWindow.MenuItems.AddRange(New MenuItem() {Me.mnuWindow_TileVertical, Me.mnuWindow_TileHorizontal, Me.mnuWindow_Cascade, Me.MenuItem2, Me.mnuWindows_Windows})
        Me.mnuWindow.Text = "&Window"
        '
        'mnuWindow_TileVertical
        '
        Me.mnuWindow_TileVertical.Index = 0
        Me.mnuWindow_TileVertical.Text = "Tile &Vertically"
        '
        'mnuWindow_TileHorizontal
        '
        Me.mnuWindow_TileHorizontal.Index = 1
        Me.mnuWindow_TileHorizontal.Text = "Tile &Horizontally"
        '
        'mnuWindow_Cascade
        '
        Me.mnuWindow_Cascade.Index = 2
        Me.mnuWindow_Cascade.Text = "&Cascade"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "-"
        '
        'mnuWindows_Windows
        '
        Me.mnuWindows_Windows.Index = 4
        Me.mnuWindows_Windows.MdiList = True
        Me.mnuWindows_Windows.Text = "&Windows"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 3
        Me.MenuItem28.MenuItems.AddRange(New MenuItem() {Me.MenuItem29, Me.MenuItem30, Me.mnuHelp_About})
        Me.MenuItem28.Text = "&Help"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 0
        Me.MenuItem29.Text = "&Contents..."
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 1
        Me.MenuItem30.Text = "-"
        '
        'mnuHelp_About
        '
        Me.mnuHelp_About.Index = 2
        Me.mnuHelp_About.Text = "&About..."
        '
        'tbMain
        '
        Me.tbMain.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbMain_Logon, Me.tbMain_New, Me.tbMain_Sep0, Me.tbMain_Open, Me.tbMain_Close, Me.tbMain_Save, Me.tbMain_Print, Me.tbMain_Sep1, Me.tbMain_Run, Me.tbMain_Stop, Me.tbMain_Sep2, Me.tbMain_Export, Me.tbMain_Sep3, Me.tbMain_Search, Me.tbMain_OpenDatabase})
        Me.tbMain.DropDownArrows = True
        Me.tbMain.ImageList = Me.ilsToolBarButtons
        Me.tbMain.Location = New System.Drawing.Point(0, 0)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.ShowToolTips = True
        Me.tbMain.Size = New System.Drawing.Size(576, 42)
        Me.tbMain.TabIndex = 1
        '
        'tbMain_Logon
        '
        Me.tbMain_Logon.ImageIndex = 0
        Me.tbMain_Logon.Name = "tbMain_Logon"
        Me.tbMain_Logon.Text = "Open Database"
        '
        'tbMain_New
        '
        Me.tbMain_New.ImageIndex = 1
        Me.tbMain_New.Name = "tbMain_New"
        Me.tbMain_New.Text = "New"
        '
        'tbMain_Sep0
        '
        Me.tbMain_Sep0.Name = "tbMain_Sep0"
        Me.tbMain_Sep0.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbMain_Open
        '
        Me.tbMain_Open.ImageIndex = 2
        Me.tbMain_Open.Name = "tbMain_Open"
        Me.tbMain_Open.Text = "Open"
        '
        'tbMain_Close
        '
        Me.tbMain_Close.ImageIndex = 3
        Me.tbMain_Close.Name = "tbMain_Close"
        Me.tbMain_Close.Text = "Close"
        '
        'tbMain_Save
        '
        Me.tbMain_Save.ImageIndex = 4
        Me.tbMain_Save.Name = "tbMain_Save"
        Me.tbMain_Save.Text = "Save"
        '
        'tbMain_Print
        '
        Me.tbMain_Print.ImageIndex = 5
        Me.tbMain_Print.Name = "tbMain_Print"
        Me.tbMain_Print.Text = "Print"
        '
        'tbMain_Sep1
        '
        Me.tbMain_Sep1.Name = "tbMain_Sep1"
        Me.tbMain_Sep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbMain_Run
        '
        Me.tbMain_Run.ImageIndex = 6
        Me.tbMain_Run.Name = "tbMain_Run"
        Me.tbMain_Run.Text = "Run"
        '
        'tbMain_Stop
        '
        Me.tbMain_Stop.ImageIndex = 7
        Me.tbMain_Stop.Name = "tbMain_Stop"
        Me.tbMain_Stop.Text = "Stop"
        '
        'tbMain_Sep2
        '
        Me.tbMain_Sep2.Name = "tbMain_Sep2"
        Me.tbMain_Sep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbMain_Export
        '
        Me.tbMain_Export.ImageIndex = 8
        Me.tbMain_Export.Name = "tbMain_Export"
        Me.tbMain_Export.Text = "Export"
        '
        'tbMain_Sep3
        '
        Me.tbMain_Sep3.Name = "tbMain_Sep3"
        Me.tbMain_Sep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbMain_Search
        '
        Me.tbMain_Search.ImageIndex = 9
        Me.tbMain_Search.Name = "tbMain_Search"
        Me.tbMain_Search.Text = "Search"
        '
        'tbMain_OpenDatabase
        '
        Me.tbMain_OpenDatabase.ImageIndex = 0
        Me.tbMain_OpenDatabase.Name = "tbMain_OpenDatabase"
        Me.tbMain_OpenDatabase.Text = "Open By Type"
        '
        'ilsToolBarButtons
        '
        Me.ilsToolBarButtons.ImageStream = CType(resources.GetObject("ilsToolBarButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilsToolBarButtons.TransparentColor = System.Drawing.Color.Transparent
        Me.ilsToolBarButtons.Images.SetKeyName(0, "")
        Me.ilsToolBarButtons.Images.SetKeyName(1, "")
        Me.ilsToolBarButtons.Images.SetKeyName(2, "")
        Me.ilsToolBarButtons.Images.SetKeyName(3, "")
        Me.ilsToolBarButtons.Images.SetKeyName(4, "")
        Me.ilsToolBarButtons.Images.SetKeyName(5, "")
        Me.ilsToolBarButtons.Images.SetKeyName(6, "")
        Me.ilsToolBarButtons.Images.SetKeyName(7, "")
        Me.ilsToolBarButtons.Images.SetKeyName(8, "")
        Me.ilsToolBarButtons.Images.SetKeyName(9, "")
        '
        'staMain
        '
        Me.staMain.Location = New System.Drawing.Point(0, 336)
        Me.staMain.Name = "staMain"
        Me.staMain.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.stapnlStatus})
        Me.staMain.ShowPanels = True
        Me.staMain.Size = New System.Drawing.Size(576, 22)
        Me.staMain.TabIndex = 3
        '
        'stapnlStatus
        '
        Me.stapnlStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.stapnlStatus.MinWidth = 100
        Me.stapnlStatus.Name = "stapnlStatus"
        Me.stapnlStatus.Text = "Ready"
        Me.stapnlStatus.Width = 559
        '
        'fmdiMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(576, 358)
        Me.Controls.Add(Me.staMain)
        Me.Controls.Add(Me.tbMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Menu = Me.mnuMain
        Me.Name = "fmdiMain"
        Me.Text = "Quick Query II"
        CType(Me.stapnlStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
