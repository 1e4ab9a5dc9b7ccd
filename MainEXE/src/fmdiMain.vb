' Main MDI frame that hosts the query windows. It restores its bounds from per-user registry
' values under Kernel.RegistryPath when it loads and writes them back when it closes. The File and
' Tools commands act on the active child only when that child is an fQueryWindow, and do nothing
' otherwise. Toolbar buttons call PerformClick on the matching menu item, so each command's logic
' lives only in the menu handler. The Options dialog's Changed event makes every child reload its
' own registry settings.
Imports System.Resources

Public Class fmdiMain

    Dim _LocRM As New ResourceManager("MainEXE.fmdiMain", GetType(fmdiMain).Assembly)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' GetRegInfo runs before ResetControlStates, and both run in Load, before the window is first
    ''' shown, so the restored bounds and the disabled commands are in place when it appears.
    ''' </summary>
    Private Sub fmdiMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetRegInfo()

        'Toolbar
        ResetControlStates()

        ' The suffix is added to the designer title once per load and only when the application is
        ' unlicensed.
        If Kernel.AppLicensed = False Then
            Me.Text = Me.Text & " (Unregistered)"
        End If

    End Sub

    ''' <summary>
    ''' Bounds are saved every time the form closes. This handler never cancels the close.
    ''' </summary>
    Private Sub fmdiMain_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        SaveRegInfo()
    End Sub

    Private Sub SaveRegInfo()
        ' A minimized window is restored first, so the bounds saved are the ones it opens with.
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        ' Each bound is stored as a separate named value prefixed with "fmdiMain.". These names
        ' must match the ones GetRegInfo reads, or the saved values are never restored.
        WelmeRo.Tools.Registry.SetUserRegValue(Kernel.RegistryPath, "fmdiMain.Top", Me.Top)
        WelmeRo.Tools.Registry.SetUserRegValue(Kernel.RegistryPath, "fmdiMain.Left", Me.Left)
        WelmeRo.Tools.Registry.SetUserRegValue(Kernel.RegistryPath, "fmdiMain.Width", Me.Width)
        WelmeRo.Tools.Registry.SetUserRegValue(Kernel.RegistryPath, "fmdiMain.Height", Me.Height)
    End Sub

    ''' <summary>
    ''' Each read supplies a default for a missing value, so a first run opens at Top 50, Left 50,
    ''' 800 by 600. CInt converts the stored value back, and the result is applied without checking
    ''' it against the current screen.
    ''' </summary>
    Private Sub GetRegInfo()
        Me.Top = CInt(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fmdiMain.Top", 50))
        Me.Left = CInt(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fmdiMain.Left", 50))
        Me.Width = CInt(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fmdiMain.Width", 800))
        Me.Height = CInt(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fmdiMain.Height", 600))
        Dim ShowAssistant As Boolean = CBool(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "ShowAssistantAtStartup", True))
    End Sub

    ''' <summary>
    ''' When the application is unlicensed, the notice is shown before the connection dialog, and
    ''' the user cannot skip it.
    ''' </summary>
    Private Sub mnuFile_OpenDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_OpenDatabase.Click
        Dim Login As New fOpenDB

        If Kernel.AppLicensed = False Then
            MessageBox.Show("This product is not registered. Therefore any resultsets that are returned will be up to 10 records and you will not able to export anything.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Login.ShowDialog(Me)
    End Sub

    Private Sub mnuFile_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Exit.Click
        Me.Close()
    End Sub

    Private Sub mnuFile_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Close.Click
        ' With no child open, the command returns quietly instead of failing on a null reference.
        If Me.ActiveMdiChild Is Nothing Then Return
        Me.ActiveMdiChild.Close()
    End Sub

    ''' <summary>
    ''' The same type test guards each forwarding command. A child that is not an fQueryWindow, or
    ''' no child at all, makes the command a no-op.
    ''' </summary>
    Private Sub mnuFile_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Open.Click
        If TypeOf Me.ActiveMdiChild Is fQueryWindow Then
            DirectCast(Me.ActiveMdiChild, fQueryWindow).OpenSQLFile()
        End If
    End Sub

    Private Sub mnuFile_SaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_SaveAs.Click
        If TypeOf Me.ActiveMdiChild Is fQueryWindow Then
            DirectCast(Me.ActiveMdiChild, fQueryWindow).SaveSQLFile()
        End If
    End Sub

    Private Sub mnuFile_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Save.Click
        If TypeOf Me.ActiveMdiChild Is fQueryWindow Then
            Dim Source As fQueryWindow = DirectCast(Me.ActiveMdiChild, fQueryWindow)
            ' A Nothing path means the query was never opened from or saved to a file. Save then
            ' goes through the Save As menu item, so both commands share the file-choosing path.
            If Source.CurrentFilePath Is Nothing Then
                Me.mnuFile_SaveAs.PerformClick()
            Else
                Source.SaveSQLFile()
            End If
        End If
    End Sub

    Private Sub mnuFile_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Export.Click
        If TypeOf Me.ActiveMdiChild Is fQueryWindow Then
            DirectCast(Me.ActiveMdiChild, fQueryWindow).ExportData()
        End If
    End Sub

    Private Sub mnuFile_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Print.Click
        If TypeOf Me.ActiveMdiChild Is fQueryWindow Then
            DirectCast(Me.ActiveMdiChild, fQueryWindow).Print(Me)
        End If
    End Sub

    ''' <summary>
    ''' The new window reuses the active window's DSO and connection name, so it opens on the same
    ''' connection without another login.
    ''' </summary>
    Private Sub mnuFile_NewWin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_NewWin.Click
        If TypeOf Me.ActiveMdiChild Is fQueryWindow Then
            Dim Sibling As fQueryWindow = DirectCast(Me.ActiveMdiChild, fQueryWindow)
            Dim Window As New fQueryWindow(Sibling.DSOThread.DSO, Sibling.DSOThread.ConnectionName)
            ' The query text is copied so the new window starts from the same text.
            Window.QueryText = Sibling.QueryText
            ' MdiParent is set before Show so the window opens inside this frame rather than as a
            ' separate top-level window.
            Window.MdiParent = Me
            Window.Show()
        End If
    End Sub

    Private Sub mnuTools_RunQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_RunQuery.Click
        If TypeOf Me.ActiveMdiChild Is fQueryWindow Then
            DirectCast(Me.ActiveMdiChild, fQueryWindow).ExecuteCurrentQuery()
        End If
    End Sub

    Private Sub mnuTools_StopQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_StopQuery.Click
        If TypeOf Me.ActiveMdiChild Is fQueryWindow Then
            DirectCast(Me.ActiveMdiChild, fQueryWindow).StopCurrentQuery()
        End If
    End Sub

    Private Sub mnuTools_Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_Find.Click
        ' A new modeless Find window is created on each click and owned by this form, so it stays
        ' above the frame.
        Dim fFind As New fFind
        fFind.Show(Me)
    End Sub

    Private Sub mnuTools_Options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_Options.Click
        Dim fOptions As New fOptions(Kernel.RegistryPath)
        ' The handler is attached only while the modal dialog is open. After the dialog closes,
        ' the handler is detached and the dialog disposed, so the frame keeps no link to it.
        AddHandler fOptions.Changed, AddressOf Options_Changed
        fOptions.ShowDialog(Me)
        RemoveHandler fOptions.Changed, AddressOf Options_Changed
        fOptions.Dispose()
    End Sub

    Private Sub mnuHelp_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp_About.Click
        Dim fAbout As New fAbout
        fAbout.ShowDialog(Me)
    End Sub

    Private Sub mnuWindow_TileVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWindow_TileVertical.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub mnuWindow_TileHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWindow_TileHorizontal.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub mnuWindow_Cascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWindow_Cascade.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub tbMain_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbMain.ButtonClick
        ' The cases are positions in tbMain.Buttons, so they follow the order given to AddRange in
        ' the designer. Separators sit at 2, 7, 10 and 12 and match no case. Reordering buttons
        ' means updating this list.
        Select Case tbMain.Buttons.IndexOf(e.Button)
            Case 0  'Open Database
                Me.mnuFile_OpenDatabase.PerformClick()
            Case 1  'New
                Me.mnuFile_NewWin.PerformClick()
            Case 3
                Me.mnuFile_Open.PerformClick()
            Case 4
                Me.mnuFile_Close.PerformClick()
            Case 5
                Me.mnuFile_Save.PerformClick()
            Case 6
                Me.mnuFile_Print.PerformClick()
            Case 8
                Me.mnuTools_RunQuery.PerformClick()
            Case 9
                Me.mnuTools_StopQuery.PerformClick()
            Case 11
                Me.mnuFile_Export.PerformClick()
            Case 13
                Me.mnuTools_Find.PerformClick()
            ' This button opens fOpenDatabase directly. It has no menu item here and does not show
            ' the unregistered notice that the Open Database menu path shows. For example, the
            ' button at index 5 instead goes through mnuFile_Save, which can then fall through to
            ' Save As.
            Case 14 'Open Database by type
                Dim OpenDatabase As New fOpenDatabase
                OpenDatabase.ShowDialog(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Runs when the Options dialog raises Changed. Each MDI child is taken as an fQueryWindow and
    ''' rereads its settings through its own GetRegInfo.
    ''' </summary>
    Private Sub Options_Changed()
        Dim Child As fQueryWindow
        For Each Child In Me.MdiChildren
            Child.GetRegInfo()
        Next
    End Sub

    ''' <summary>
    ''' Disables each command along with its toolbar button. Open Data Source, Options and Exit stay
    ''' enabled so a data source can still be opened.
    ''' </summary>
    Public Sub ResetControlStates()
        ' Menu items and toolbar buttons are switched in pairs, and code that enables a command
        ' must switch both. Save As has only a menu item, so it is the one entry without a button.
        Me.mnuFile_NewWin.Enabled = False
        Me.tbMain_New.Enabled = False
        Me.mnuFile_Close.Enabled = False
        Me.tbMain_Close.Enabled = False
        Me.mnuFile_Open.Enabled = False
        Me.tbMain_Open.Enabled = False
        Me.mnuFile_Save.Enabled = False
        Me.tbMain_Save.Enabled = False
        Me.mnuFile_SaveAs.Enabled = False
        Me.mnuFile_Print.Enabled = False
        Me.tbMain_Print.Enabled = False
        Me.mnuTools_RunQuery.Enabled = False
        Me.tbMain_Run.Enabled = False
        Me.mnuTools_StopQuery.Enabled = False
        Me.tbMain_Stop.Enabled = False
        Me.mnuFile_Export.Enabled = False
        Me.tbMain_Export.Enabled = False
        Me.mnuTools_Find.Enabled = False
        Me.tbMain_Search.Enabled = False
    End Sub

    Public Sub AgentThreadStart()

    End Sub

End Class
