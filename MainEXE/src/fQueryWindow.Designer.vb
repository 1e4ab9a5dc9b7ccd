Partial Class fQueryWindow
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tpagQuery As System.Windows.Forms.TabPage
    Friend WithEvents tpagResults As System.Windows.Forms.TabPage
    Friend WithEvents txtQuery As System.Windows.Forms.TextBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblRowCount As System.Windows.Forms.Label
    Friend WithEvents lblExportStatus As System.Windows.Forms.Label
    Friend WithEvents dgvResults As System.Windows.Forms.DataGridView
    Friend WithEvents cmsResults As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyColumnNamesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyRowDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsQuery As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExecuteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fQueryWindow))
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tpagQuery = New System.Windows.Forms.TabPage()
        Me.txtQuery = New System.Windows.Forms.TextBox()
        Me.cmsQuery = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExecuteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpagResults = New System.Windows.Forms.TabPage()
        Me.dgvResults = New System.Windows.Forms.DataGridView()
        Me.cmsResults = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyColumnNamesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyRowDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblRowCount = New System.Windows.Forms.Label()
        Me.lblExportStatus = New System.Windows.Forms.Label()
        Me.tabMain.SuspendLayout()
        Me.tpagQuery.SuspendLayout()
        Me.cmsQuery.SuspendLayout()
        Me.tpagResults.SuspendLayout()
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsResults.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.tpagQuery)
        Me.tabMain.Controls.Add(Me.tpagResults)
        Me.tabMain.HotTrack = True
        Me.tabMain.Location = New System.Drawing.Point(3, 6)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(507, 266)
        Me.tabMain.TabIndex = 0
        '
        'tpagQuery
        '
        Me.tpagQuery.Controls.Add(Me.txtQuery)
        Me.tpagQuery.Location = New System.Drawing.Point(4, 22)
        Me.tpagQuery.Name = "tpagQuery"
        Me.tpagQuery.Size = New System.Drawing.Size(499, 240)
        Me.tpagQuery.TabIndex = 0
        Me.tpagQuery.Text = "Query"
        '
        'txtQuery
        '
        Me.txtQuery.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuery.ContextMenuStrip = Me.cmsQuery
        Me.txtQuery.Location = New System.Drawing.Point(4, 6)
        Me.txtQuery.Multiline = True
        Me.txtQuery.Name = "txtQuery"
        Me.txtQuery.Size = New System.Drawing.Size(492, 232)
        Me.txtQuery.TabIndex = 0
        '
        'cmsQuery
        '
        Me.cmsQuery.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripMenuItem2, Me.ExecuteToolStripMenuItem})
        Me.cmsQuery.Name = "cmsQuery"
        Me.cmsQuery.Size = New System.Drawing.Size(115, 98)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(111, 6)
        '
        'ExecuteToolStripMenuItem
        '
        Me.ExecuteToolStripMenuItem.Name = "ExecuteToolStripMenuItem"
        Me.ExecuteToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.ExecuteToolStripMenuItem.Text = "Execute"
        '
        'tpagResults
        '
        Me.tpagResults.Controls.Add(Me.dgvResults)
        Me.tpagResults.Location = New System.Drawing.Point(4, 22)
        Me.tpagResults.Name = "tpagResults"
        Me.tpagResults.Size = New System.Drawing.Size(499, 240)
        Me.tpagResults.TabIndex = 1
        Me.tpagResults.Text = "Results"
        '
        'dgvResults
        '
        Me.dgvResults.AllowUserToAddRows = False
        Me.dgvResults.AllowUserToDeleteRows = False
        Me.dgvResults.AllowUserToResizeColumns = False
        Me.dgvResults.AllowUserToResizeRows = False
        Me.dgvResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvResults.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvResults.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResults.ContextMenuStrip = Me.cmsResults
        Me.dgvResults.Location = New System.Drawing.Point(4, 6)
        Me.dgvResults.Name = "dgvResults"
        Me.dgvResults.RowHeadersVisible = False
        Me.dgvResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvResults.Size = New System.Drawing.Size(492, 232)
        Me.dgvResults.TabIndex = 1
        '
        'cmsResults
        '
        Me.cmsResults.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyColumnNamesToolStripMenuItem, Me.ToolStripMenuItem1, Me.CopyRowDataToolStripMenuItem})
        Me.cmsResults.Name = "cmsResults"
        Me.cmsResults.Size = New System.Drawing.Size(189, 54)
        '
        'CopyColumnNamesToolStripMenuItem
        '
        Me.CopyColumnNamesToolStripMenuItem.Name = "CopyColumnNamesToolStripMenuItem"
        Me.CopyColumnNamesToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.CopyColumnNamesToolStripMenuItem.Text = "Copy Column Names"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(185, 6)
        '
        'CopyRowDataToolStripMenuItem
        '
        Me.CopyRowDataToolStripMenuItem.Name = "CopyRowDataToolStripMenuItem"
        Me.CopyRowDataToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.CopyRowDataToolStripMenuItem.Text = "Copy Row Data"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdClose.Location = New System.Drawing.Point(436, 276)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 28)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "&Close"
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStatus.Location = New System.Drawing.Point(41, 284)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(92, 16)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRowCount
        '
        Me.lblRowCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRowCount.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblRowCount.Location = New System.Drawing.Point(372, 7)
        Me.lblRowCount.Name = "lblRowCount"
        Me.lblRowCount.Size = New System.Drawing.Size(134, 14)
        Me.lblRowCount.TabIndex = 3
        Me.lblRowCount.Text = "0 Row(s) Returned"
        Me.lblRowCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblExportStatus
        '
        Me.lblExportStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblExportStatus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblExportStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblExportStatus.Location = New System.Drawing.Point(175, 282)
        Me.lblExportStatus.Name = "lblExportStatus"
        Me.lblExportStatus.Size = New System.Drawing.Size(92, 16)
        Me.lblExportStatus.TabIndex = 5
        Me.lblExportStatus.Text = "Export Status"
        Me.lblExportStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fQueryWindow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(514, 307)
        Me.Controls.Add(Me.lblExportStatus)
        Me.Controls.Add(Me.lblRowCount)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.tabMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fQueryWindow"
        Me.ShowInTaskbar = False
        Me.Text = "DSN Name Here"
        Me.tabMain.ResumeLayout(False)
        Me.tpagQuery.ResumeLayout(False)
        Me.tpagQuery.PerformLayout()
        Me.cmsQuery.ResumeLayout(False)
        Me.tpagResults.ResumeLayout(False)
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsResults.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
