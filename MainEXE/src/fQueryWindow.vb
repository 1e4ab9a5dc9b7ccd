''' <summary>
''' Query window tied to one DSOThread, which runs the query and raises status events that this form
''' turns into labels, icons and grid data. _PromptSave tracks unsaved edits to the script.
''' </summary>
Public Class fQueryWindow
    Inherits System.Windows.Forms.Form

#Region "Private Variables and Delegates"
    ' ------------------------------------------------------------------------
    ' V A R I A B L E S ----------------------------------------------------
    ' ------------------------------------------------------------------------
    Private WithEvents _DSOThread As DSOThread
    Private _PromptSave As Boolean
    Private _StatusExportImage As Image
    Private _StatusExportImageIsAnimating As Boolean
    Private _StatusImage As Image
    Private _StatusImageIsAnimating As Boolean
    Private _FilePath As String

    Private Delegate Sub RefreshData()

#End Region

#Region " Windows Form Designer generated code "

    Public Sub New(ByVal dso As WelmeRo.DatabaseAccess.IDO, ByVal connectionName As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' Mono's TextBox has a ContextMenu of its own that wins over cmsQuery; .NET has none.
        txtQuery.ContextMenu = Nothing
        _DSOThread = New DSOThread(dso, connectionName)

        ' initialize animation variables
        AnimationStop()
        ' Both calls load the status images that Paint draws, so they must run before the form is
        ' first shown. They also set both status labels to their ready text, replacing the
        ' designer text.
        ExportAnimationStop()

        ' allows the program to set and remove the focus from controls
        ' that are being accessed by multiple threads
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False

        ' ResizeRedraw repaints the whole client area on resize. Paint needs this because the
        ' icons are drawn at a fixed offset from the bottom edge.
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub

#End Region

#Region "Public Properties"
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Read-only reference to the DSOThread object.
    '
    ' Parameters:
    ' None.
    '
    ' Returns:
    ' Read-only reference to the DSOThread object.
    '
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Public ReadOnly Property [DSOThread]() As DSOThread
        Get
            [DSOThread] = _DSOThread
        End Get
    End Property
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Read-only property that stores the window's current file path.
    '
    ' Parameters:
    ' None.
    '
    ' Returns:
    ' Read-only property that stores the window's current file path.
    '
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Public ReadOnly Property CurrentFilePath() As String
        Get
            CurrentFilePath = _FilePath
        End Get
    End Property
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Gets the SQL string of the query window.
    '
    ' Parameters:
    ' SQLString: SQL statement that needs to queried.
    '
    ' Returns:
    ' None.
    '
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Public Property SQLString() As String
        Get
            SQLString = txtQuery.Text
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Gets or sets to window's query textboxs text.
    '
    ' Parameters:
    ' QueryString: this property sets the text of the active query window and
    ' the textbox gets the text of the active query window.
    '
    ' Returns:
    ' None.
    '
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Public Property QueryText() As String
        Get
            QueryText = txtQuery.Text
        End Get
        Set(ByVal Value As String)
            txtQuery.Text = Value
        End Set
    End Property
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Gets or set the current query text's font.
    '
    ' Parameters:
    ' QueryString: if the font is set the active query windows font sets to the
    ' new font.
    '
    ' Returns:
    ' None.
    '
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Public Property QueryTextFont() As Font
        Get
            QueryTextFont = txtQuery.Font
        End Get
        Set(ByVal Value As Font)
            txtQuery.Font = Value
        End Set
    End Property
    ' --------------------------------------------------------------------------
    ' Summary:
    ' This property gets the selected text from the active window.
    '
    ' Parameters:
    ' None.
    '
    ' Returns:
    ' The selected text from the txtQuery.
    '
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Public ReadOnly Property SelectedQueryString() As String
        Get
            ' A selection of one character counts as no selection, so the whole text is returned.
            ' For example, selecting "SELECT" (six characters) returns only that word.
            If txtQuery.SelectionLength > 1 Then
                SelectedQueryString = txtQuery.Text.Substring(txtQuery.SelectionStart, txtQuery.SelectionLength)
            Else
                SelectedQueryString = txtQuery.Text
            End If
        End Get
    End Property
#End Region

#Region "Public/Private Methods"

    ' --------------------------------------------------------------------------
    ' Summary:
    ' This module setups up query window properties by retrieving values from 
    ' the registry.
    '
    ' Parameters:
    ' None.
    '
    ' Returns:
    ' None.
    '
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Friend Sub GetRegInfo()
        ' step one: set the fonts
        txtQuery.Font = New Font(CStr(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.txtQuery.Font.FamilyName", "Microsoft Sans Serif")), _
                                 CType(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.txtQuery.Font.Size", 8.25), Single), _
                                 CType(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.txtQuery.Font.Style", System.Drawing.FontStyle.Regular), FontStyle))

        ' step two: set some colors that the user might have chosen
        txtQuery.BackColor = Color.FromArgb(CInt(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.txtQuery.BackColor", System.Drawing.SystemColors.Window.ToArgb)))
        ' Colors are stored as ARGB integers, the form that ToArgb gives, and are rebuilt with
        ' Color.FromArgb.
        txtQuery.ForeColor = Color.FromArgb(CInt(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.txtQuery.ForeColor", System.Drawing.SystemColors.ControlText.ToArgb)))
        dgvResults.Font = New Font(CStr(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.Font.FamilyName", "Microsoft Sans Serif")), _
                                     CType(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.Font.Size", 8.25), Single), _
                                     CType(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.Font.Style", System.Drawing.FontStyle.Regular), FontStyle))

        ' step three: set some colors that the user might have chosen
        dgvResults.BackColor = Color.FromArgb(CInt(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.BackColor", System.Drawing.SystemColors.Window.ToArgb)))
        dgvResults.ForeColor = Color.FromArgb(CInt(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.ForeColor", System.Drawing.SystemColors.ControlText.ToArgb)))

        ' step four: set the listview font properites
        dgvResults.Font = New Font(CStr(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.Items.Font.FamilyName", "Microsoft Sans Serif")), _
                                     CType(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.Items.Font.Size", 8.25), Single), _
                                     CType(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.Items.Font.Style", System.Drawing.FontStyle.Regular), FontStyle))

        ' step five: set the listview colors
        dgvResults.BackgroundColor = Color.FromArgb(CInt(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.Items.BackColor", System.Drawing.SystemColors.Window.ToArgb)))
        ' This font and ForeColor replace the ones set in step two and step three. The
        ' lvResults.Items keys therefore decide the grid's final font and text color.
        dgvResults.ForeColor = Color.FromArgb(CInt(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.Items.ForeColor", System.Drawing.SystemColors.ControlText.ToArgb)))
        ' Mono's grid does not hand its Font and ForeColor on to the cells as .NET does.
        dgvResults.DefaultCellStyle.Font = dgvResults.Font
        dgvResults.DefaultCellStyle.ForeColor = dgvResults.ForeColor
        ' Mono draws no text in a row shorter than the font, so rows take the font's height.
        dgvResults.RowTemplate.Height = dgvResults.Font.Height + 9
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        ' stop any running query and close the form
        _DSOThread.StopQuery()
        ' The query is stopped before Close. If the save prompt then cancels the close, the query
        ' stays stopped.
        Me.Close()
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Sets the menu and toolbar of the main form when this form is activated.
    '
    ' Parameters:
    ' None
    ' 
    ' Returns:
    ' None
    ' 
    ' Remarks:
    ' This calls to this method should wrapped in a try catch block mark the
    ' line to resume next if and errors occurs,
    ' --------------------------------------------------------------------------
    Private Sub fQueryWindow_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        ' enable the new menu
        With Kernel.MainForm
            .mnuFile_NewWin.Enabled = True
            .tbMain_New.Enabled = True

            ' enable the close menus and toolbar buttons
            .mnuFile_Close.Enabled = True
            .tbMain_Close.Enabled = True

            ' enable the toolbar and menu button for open
            .mnuFile_Open.Enabled = True
            .tbMain_Open.Enabled = True

            ' enable the toolbar and menu button for save
            .mnuFile_Save.Enabled = True
            .tbMain_Save.Enabled = True

            ' enable the toolbar and menu button for save
            .mnuFile_SaveAs.Enabled = True
            .mnuFile_Print.Enabled = True
            .tbMain_Print.Enabled = True

            ' enable the menu and toolbar button for execute
            .mnuTools_RunQuery.Enabled = True
            .tbMain_Run.Enabled = True

            ' enables the menu and toolbar button for stop
            .mnuTools_StopQuery.Enabled = True
            .tbMain_Stop.Enabled = True

            'enable the tools export menu and toolbar button
            .mnuFile_Export.Enabled = True
            .tbMain_Export.Enabled = True

            ' enable the tools find menu and toolbar button
            .mnuTools_Find.Enabled = True
            .tbMain_Search.Enabled = True
        End With

        ' set the current form title
        Me.Text = "DSN - " & _DSOThread.ConnectionName
        ' The title shows the connection name, plus the file path once the script has been opened
        ' or saved.
        If _FilePath <> "" Then Me.Text = Me.Text & " - " & _FilePath
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Resets the control states and menu disable.
    '
    ' Parameters:
    ' None
    ' 
    ' Returns:
    ' None
    ' 
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Private Sub fQueryWindow_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Deactivate
        ' Deactivate resets the main form's menus and toolbar. Activated must therefore enable
        ' every command this window supports each time it gains focus.
        If Kernel.MainForm.ActiveMdiChild Is Nothing OrElse Kernel.MainForm.ActiveMdiChild Is Me Then Kernel.MainForm.ResetControlStates()
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Sets the application focus and loads the reg settings for the form.
    '
    ' Parameters:
    ' None
    ' 
    ' Returns:
    ' None
    ' 
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Private Sub fQueryWindow_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' sets the application focus so that the query text box
        ' gets the needed focus to keep the menu from being active.
        System.Windows.Forms.SendKeys.Send("{TAB}")

        ' Get any registry information that needs to be read in
        GetRegInfo()
    End Sub

    ''' <summary>
    ''' Draws the two status icons 32 pixels above the bottom edge, at x 5 and x 140, next to
    ''' lblStatus and lblExportStatus. UpdateFrames moves an animating image to its current frame
    ''' before it is drawn.
    ''' </summary>
    Private Sub fQueryWindow_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' paint the animated status icon
        ImageAnimator.UpdateFrames(_StatusImage)
        ImageAnimator.UpdateFrames(_StatusExportImage)

        ' draw the animated bitmap
        e.Graphics.DrawImage(_StatusImage, 5, Me.ClientSize.Height - 32)
        e.Graphics.DrawImage(_StatusExportImage, 140, Me.ClientSize.Height - 32)
    End Sub


    ' --------------------------------------------------------------------------
    ' Summary:
    ' Prompts the user to save changes if required and handles close form canceled.
    '
    ' Parameters:
    ' None
    ' 
    ' Returns:
    ' None
    ' 
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Private Sub fQueryWindow_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' only ask to save changes if the query has changed
        ' since it was loaded or saved
        If _PromptSave = True Then
            ' Cancel is the default button, so pressing Enter keeps the window open.
            Select Case MessageBox.Show("Do you want to save your changes?", _
                                        Application.ProductName & "-" & _DSOThread.ConnectionName, _
                                        MessageBoxButtons.YesNoCancel, _
                                        MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button3)

                ' Yes saves as File > Save does; a cancelled save dialog keeps the window open.
                Case DialogResult.Yes
                    SaveSQLFile()
                    e.Cancel = _PromptSave

                Case DialogResult.Cancel
                    e.Cancel = True

                ' Choosing No stops any running query and lets the close go on without saving.
                Case DialogResult.No
                    ' stops the query and exports
                    _DSOThread.StopQuery()
            End Select
        End If
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Sets the bool to true if the query textbox text changed otherwise keep 
    ' the prompt save value as false.
    '
    ' Parameters:
    ' None
    ' 
    ' Returns:
    ' None
    ' 
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Private Sub txtQuery_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtQuery.TextChanged
        ' Any text change marks the script as unsaved, including assigning QueryText.
        _PromptSave = True
    End Sub


    Private Sub RefreshData_Invoke()
        Dim newDataTable As DataTable
        Dim currentDataColumn As DataColumn
        Dim i As Integer

        ' The full table is bound first. For unregistered users it is replaced below by the
        ' ten-row copy.
        dgvResults.DataSource = _DSOThread.DataSet.Table

        ' Switches to the Results tab at index 1. Index 0 is the Query tab.
        tabMain.SelectedIndex = 1

        ' set the number columns and name to the select statement
        If _DSOThread.DataSet.RowCount = 0 Then
            lblRowCount.Text = _DSOThread.DataSet.RowCount & " Row(s) Returned"
            lblStatus.Text = "Ready"
        Else
            'set the row count
            lblRowCount.Text = _DSOThread.DataSet.RowCount & " Row(s) Returned"

            ' check to see if the user is using a registered version of the applicaiton
            ' if not only let them see the first ten rows of the dataset
            If Not Kernel.AppLicensed Then
                ' create a new datatable
                newDataTable = New DataTable("[Unregistered]")

                ' loop through each column in the current table
                For Each currentDataColumn In _DSOThread.DataSet.Table.Columns
                    ' add the column to the new data table
                    newDataTable.Columns.Add(New DataColumn(currentDataColumn.ColumnName, currentDataColumn.DataType))
                Next

                ' loop through the first ten records in the current table
                For i = 0 To Math.Min(9, _DSOThread.DataSet.Table.Rows.Count - 1)
                    ' Unregistered users get a copy holding the schema and at most the first ten
                    ' rows. For example, 25 rows copy indexes 0 to 9, and 4 rows copy 0 to 3,
                    ' because Math.Min keeps the bound inside the table.
                    newDataTable.ImportRow(_DSOThread.DataSet.Table.Rows.Item(i))
                Next

                ' The row count label keeps the full total, so an unregistered user can see "25
                ' Row(s) Returned" with only ten rows in the grid.
                dgvResults.DataSource = newDataTable
            End If

            lblStatus.Text = "Ready"
        End If
    End Sub

    ' --------------------------------------------------------------------------
    ' Summary:
    ' Opens the query file, sets the file path, and flags to prompt save.
    '
    ' Parameters:
    ' None
    ' 
    ' Returns:
    ' None
    ' 
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Public Sub OpenSQLFile()
        Dim reader As System.IO.StreamReader
        Dim dialog As New OpenFileDialog
        dialog.Filter = "SQL Script Files (*.sql)|*.sql|All files (*.*)|*.*"

        With dialog
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                reader = New System.IO.StreamReader(.FileName)
                txtQuery.Text = reader.ReadToEnd
                reader.Close()
                ' Setting txtQuery.Text above raises TextChanged, which sets _PromptSave to True,
                ' so the flag must be cleared after the text is loaded or every opened file would
                ' ask to be saved on close.
                _FilePath = .FileName

                ' reset the prompt save flag
                _PromptSave = False
            End If
        End With
        ' Activate runs whether or not a file was chosen, returning focus to this window after the
        ' dialog.
        Activate()
        ' Mono raises no Activated for a window that is already active, so the title is set here too.
        OnActivated(EventArgs.Empty)
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Saves query to a file, sets the file path, and flags to prompt save.
    '
    ' Parameters:
    ' None
    ' 
    ' Returns:
    ' None
    ' 
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Public Sub SaveSQLFile()
        Dim writer As System.IO.StreamWriter
        Dim dialog As New SaveFileDialog
        dialog.Filter = "SQL Script Files (*.sql)|*.sql|All files (*.*)|*.*"

        With dialog
            If .ShowDialog(Me) = DialogResult.OK Then
                writer = New System.IO.StreamWriter(.FileName)
                writer.Write(txtQuery.Text)
                writer.Close()
                ' After a save, the path shows in the title on the next activation.
                _FilePath = .FileName

                ' reset the prompt save flag
                _PromptSave = False
            End If
        End With
        Activate()
        OnActivated(EventArgs.Empty)
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Looks for the specified text in the query text box.
    '
    ' Parameters:
    ' Text as String - the query text to look for
    '
    ' Returns:
    ' True  - if query text if found
    ' False - otherwise
    '
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Public Function FindQueryText(ByVal Text As String, Optional ByVal CaseSensitive As Boolean = False) As Boolean
        ' index into the query text to begin searching at
        Dim SearchIndex As Integer
        Dim FoundAt As Integer

        ' The search begins at the end of the selection, so Find Next passes the current match.
        ' When that is the end of the text it begins at the start instead, so a find from the end
        ' wraps to the top.
        SearchIndex = txtQuery.SelectionStart + txtQuery.SelectionLength
        ' reset the selection start point if its at the end of the document
        If SearchIndex = txtQuery.Text.Length Then SearchIndex = 0

        ' Case Insensitive find. Convert to lowercase before comparing
        If Not CaseSensitive Then
            ' Both sides are lowered so the comparison ignores case. The index found in the
            ' lowered copy is then used as a position in the original text.
            FoundAt = txtQuery.Text.ToLower.IndexOf(Text.ToLower, SearchIndex)
        Else
            FoundAt = txtQuery.Text.IndexOf(Text, SearchIndex)
        End If

        ' When nothing is found, the selection is left as it was and the function returns False,
        ' the Boolean default.
        If FoundAt > -1 Then
            txtQuery.SelectionStart = FoundAt
            txtQuery.SelectionLength = Text.Length
            ' A match switches back to the Query tab and activates the window so the selection can
            ' be seen.
            tabMain.SelectedIndex = 0
            Activate()
            txtQuery.Focus()
            FindQueryText = True
        End If
    End Function
    Public Sub Print(ByVal OwnerForm As Form)
        Dim printer As Printing.QueryResultPrinter
        printer = New Printing.QueryResultPrinter _
            (OwnerForm, _DSOThread.DSO)

        If txtQuery.Text = "" Then
            MessageBox.Show("You cannot run a empty query.", Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Printing always uses the whole query text. Unlike running a query, a selection is
        ' ignored here.
        printer.Print(txtQuery.Text)
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Executes the query from the active query window.
    '
    ' Parameters:
    ' None.
    '
    ' Returns:
    ' None.
    '
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Public Sub ExecuteCurrentQuery()
        If txtQuery.Text = "" Then
            MessageBox.Show("You cannot run a empty query.", Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' set the sqlstring to either the whole text, or jsut the selected text
        If txtQuery.SelectionLength > 1 Then
            ' Uses the same rule as SelectedQueryString: only a selection longer than one
            ' character runs on its own.
            _DSOThread.QueryString = txtQuery.Text.Substring(txtQuery.SelectionStart, txtQuery.SelectionLength)
        Else
            _DSOThread.QueryString = txtQuery.Text
        End If

        ' set the export flag to no export
        _DSOThread.ExportTo = DSOThread.ExportDirection.NoExport

        ' Begin Query Thread
        _DSOThread.StartQuery()
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Stops the query from the active query window.
    '
    ' Parameters:
    ' None.
    '
    ' Returns:
    ' None.
    '
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Public Sub StopCurrentQuery()
        lblRowCount.Text = 0 & " Row(s) Returned"
        _DSOThread.ExportTo = DSOThread.ExportDirection.NoExport
        _DSOThread.StopQuery()
    End Sub


#End Region

#Region "DSOThread Code"
#Region "Private DSOThread Methods"
    ''' <summary>
    ''' Maps each DSOThread status to the status label and the animated icon. Only DataReturned
    ''' rebinds the grid. ErrorFound resets the row count to zero and leaves the grid as it was.
    ''' </summary>
    Private Sub _DSOThread_StatusChanged(ByVal status As DSOThread.DSOThreadStatus) Handles _DSOThread.StatusChanged
        Select Case status
            Case DSOThread.DSOThreadStatus.Stopped
                AnimationStop()
                lblStatus.Text = "Stopped"
            Case DSOThread.DSOThreadStatus.Started
                AnimationStart()
                lblStatus.Text = "Retrieving Data..."
            Case DSOThread.DSOThreadStatus.ErrorFound
                AnimationStop()
                lblRowCount.Text = 0 & " Row(s) Returned"
                lblStatus.Text = "Ready"
            Case DSOThread.DSOThreadStatus.DataReturned
                lblStatus.Text = "Loading Data..."
                ' Invoke runs RefreshData_Invoke on the thread that owns the form, and this
                ' handler waits until the grid is bound. The other cases set their labels
                ' directly.
                Me.Invoke(New RefreshData(AddressOf RefreshData_Invoke))
        End Select
    End Sub

    ''' <summary>
    ''' Only Started and Stopped change the export label and icon. Other statuses are ignored here.
    ''' </summary>
    Private Sub _DSOThread_ExportStatusChanged(ByVal direction As DSOThread.ExportDirection, ByVal status As DSOThread.DSOThreadStatus) Handles _DSOThread.ExportStatusChanged
        Select Case status
            Case DSOThread.DSOThreadStatus.Started
                lblExportStatus.Text = "Exporting Data..."
                ExportAnimationStart()
            Case DSOThread.DSOThreadStatus.Stopped
                lblExportStatus.Text = "Export Ready"
                ExportAnimationStop()
        End Select
    End Sub

#End Region

#Region "Public DSOThread Methods"
    ' --------------------------------------------------------------------------
    ' Summary:
    ' Exports the query from the active query window.
    '
    ' Parameters:
    ' None.
    '
    ' Returns:
    ' None.
    '
    ' Remarks:
    ' None.
    ' --------------------------------------------------------------------------
    Public Sub ExportData()
        ' Only registered users can export. If a query is running the user is asked first, and
        ' answering No leaves it running and exports nothing. The query text follows the same
        ' rules as execution, and fExportTo does the export itself.
        Dim exportTo As New fExportTo(_DSOThread)

        ' check to see if the user is using a registered version of the application
        ' if not, don' let them export any data
        If Not Kernel.AppLicensed Then
            MessageBox.Show("You must be registered to use this feature.", Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            If _DSOThread.IsAlive Then
                If MessageBox.Show("Would you like to stop the current query?", Application.ProductName, _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Sub
                End If
            End If

            ' set the sql execute string
            If txtQuery.Text = "" Then
                MessageBox.Show("You cannot run a empty query.", Application.ProductName, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            ElseIf txtQuery.SelectionLength > 1 Then
                ' Export takes its query text by the same selection rule as ExecuteCurrentQuery.
                _DSOThread.QueryString = txtQuery.Text.Substring(txtQuery.SelectionStart, txtQuery.SelectionLength)
            Else
                _DSOThread.QueryString = txtQuery.Text
            End If

            exportTo.ShowDialog(Owner)
        End If
    End Sub

#End Region

#Region "Private DSOThread Helper Methods"

    ' --------------------------------------------------------------------------
    ' Summary:
    ' This method starts the executing icon animation.
    '
    ' Parameters:
    ' none
    '
    ' Returns:
    ' none
    '
    ' Remarks:
    ' none
    ' --------------------------------------------------------------------------
    Private Sub AnimationStart()
        _StatusImageIsAnimating = True
        ImageAnimator.Animate(_StatusImage, AddressOf OnFrameChanged)
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' This method stops the executing icon animation.
    '
    ' Parameters:
    ' none
    '
    ' Returns:
    ' none
    '
    ' Remarks:
    ' none
    ' --------------------------------------------------------------------------
    Private Sub AnimationStop()
        _StatusImageIsAnimating = False
        ImageAnimator.StopAnimate(_StatusImage, AddressOf OnFrameChanged)
        lblStatus.Text = "Ready"
        ' A freshly loaded image is swapped in after StopAnimate, so a stopped icon shows its
        ' first frame. AnimationStart then animates this same instance, because ImageAnimator
        ' matches Animate and StopAnimate by image.
        _StatusImage = WelmeRo.Tools.ResourceHandling.GetResourceImage("MainEXE.QueryAnimation.gif", GetType(fQueryWindow).Assembly)
        Me.Invalidate()
    End Sub
    Private Sub ExportAnimationStart()
        _StatusExportImageIsAnimating = True
        ImageAnimator.Animate(_StatusExportImage, AddressOf OnFrameChanged)
    End Sub
    Private Sub ExportAnimationStop()
        _StatusExportImageIsAnimating = False
        ImageAnimator.StopAnimate(_StatusExportImage, AddressOf OnFrameChanged)
        lblExportStatus.Text = "Export Ready"
        _StatusExportImage = WelmeRo.Tools.ResourceHandling.GetResourceImage("MainEXE.ExportingAnimation.gif", GetType(fQueryWindow).Assembly)
        Me.Invalidate()
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' This method invalidates the form and is used by the animation icon.
    '
    ' Parameters:
    ' none
    '
    ' Returns:
    ' none
    '
    ' Remarks:
    ' none
    ' --------------------------------------------------------------------------
    Private Sub OnFrameChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Each frame change invalidates the form, and the resulting Paint calls UpdateFrames to
        ' advance the icon.
        Me.Invalidate()
    End Sub

#End Region


#End Region

    ' --------------------------------------------------------------------------
    ' Summary:
    ' This method is called when the execute query menu is selected. It then 
    ' calls the execute current query.
    '
    ' Parameters:
    ' Sender        (input) - The sender of the message.
    ' e             (input) - Event arguements for the message.
    '
    ' Returns:
    ' none
    '
    ' Remarks:
    ' none
    ' --------------------------------------------------------------------------
    Private Sub ExecuteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExecuteToolStripMenuItem.Click
        ExecuteCurrentQuery()
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' This method is called when the cut menu is selected. It then cut the text
    ' from the query window. 
    '
    ' Parameters:
    ' Sender        (input) - The sender of the message.
    ' e             (input) - Event arguements for the message.
    '
    ' Returns:
    ' none
    '
    ' Remarks:
    ' none
    ' --------------------------------------------------------------------------
    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        txtQuery.Cut()
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' This method is called when the copy menu is selected. It then copies the
    ' text from the query window.
    '
    ' Parameters:
    ' Sender        (input) - The sender of the message.
    ' e             (input) - Event arguements for the message.
    '
    ' Returns:
    ' none
    '
    ' Remarks:
    ' none
    ' --------------------------------------------------------------------------
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        txtQuery.Copy()
    End Sub
    ' --------------------------------------------------------------------------
    ' Summary:
    ' This method is called when the paste menu is selected. It then pastes
    ' the text to the query window.
    '
    ' Parameters:
    ' Sender        (input) - The sender of the message.
    ' e             (input) - Event arguements for the message.
    '
    ' Returns:
    ' none
    '
    ' Remarks:
    ' none
    ' --------------------------------------------------------------------------
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        txtQuery.Paste()
    End Sub

    Private Sub CopyColumnNamesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyColumnNamesToolStripMenuItem.Click
        Dim sb As New System.Text.StringBuilder
        Dim i As Integer

        ' Column names come from the DSO data set, not from the grid. They are joined with commas
        ' and no quoting, so three fields give text like "Id,Name,City".
        If _DSOThread.DataSet.FieldCount = 0 Then Exit Sub

        For i = 0 To _DSOThread.DataSet.FieldCount - 1
            sb.Append(_DSOThread.DataSet.FieldName(i))

            If i <> _DSOThread.DataSet.FieldCount - 1 Then
                sb.Append(",")
            End If
        Next

        WelmeRo.Tools.Clipboard.SetClipboardText(sb.ToString)
    End Sub

    Private Sub CopyRowDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyRowDataToolStripMenuItem.Click
        Dim i As Integer
        Dim sb As New System.Text.StringBuilder

        If _DSOThread.DataSet Is Nothing Then Exit Sub
        ' Full-row selection makes SelectedRows hold whole rows. Only the first selected row is
        ' copied, using each cell's formatted value and joined with commas.
        If dgvResults.SelectedRows.Count = 0 Then Exit Sub

        ' loop through each column in the selected row and copy that data
        ' into a string builder
        For i = 0 To dgvResults.SelectedRows(0).Cells.Count - 1
            sb.Append(dgvResults.SelectedRows(0).Cells.Item(i).FormattedValue.ToString)

            If i <> dgvResults.SelectedRows(0).Cells.Count - 1 Then
                sb.Append(",")
            End If
        Next

        WelmeRo.Tools.Clipboard.SetClipboardText(sb.ToString)
    End Sub

End Class
