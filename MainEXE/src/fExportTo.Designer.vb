<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fExportTo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents optXML As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optExcel As System.Windows.Forms.RadioButton
	 Friend WithEvents cmdClose As System.Windows.Forms.Button
	 Friend WithEvents cmdExport As System.Windows.Forms.Button
	 Friend WithEvents optCSV As System.Windows.Forms.RadioButton
	 ' NOTE: The following procedure is required by the Windows Form Designer
	 ' It can be modified using the Windows Form Designer.
	 ' Do not modify it using the code editor.
	 <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		  Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(fExportTo))
		  Me.optExcel = New System.Windows.Forms.RadioButton
		  Me.optCSV = New System.Windows.Forms.RadioButton
		  Me.optXML = New System.Windows.Forms.RadioButton
		  Me.GroupBox1 = New System.Windows.Forms.GroupBox
		  Me.cmdExport = New System.Windows.Forms.Button
		  Me.cmdClose = New System.Windows.Forms.Button
		  Me.GroupBox1.SuspendLayout()
		  Me.SuspendLayout()
		  '
		  'optExcel
		  '
		  Me.optExcel.FlatStyle = System.Windows.Forms.FlatStyle.System
		  Me.optExcel.Location = New System.Drawing.Point(12, 18)
		  Me.optExcel.Name = "optExcel"
		  Me.optExcel.Size = New System.Drawing.Size(104, 14)
		  Me.optExcel.TabIndex = 0
		  Me.optExcel.Text = "Excel"
		  '
		  'optCSV
		  '
		  Me.optCSV.FlatStyle = System.Windows.Forms.FlatStyle.System
		  Me.optCSV.Location = New System.Drawing.Point(12, 34)
		  Me.optCSV.Name = "optCSV"
		  Me.optCSV.Size = New System.Drawing.Size(164, 16)
		  Me.optCSV.TabIndex = 1
		  Me.optCSV.Text = "Comma Delimited Text File"
		  '
		  'optXML
		  '
		  Me.optXML.Checked = True
		  Me.optXML.FlatStyle = System.Windows.Forms.FlatStyle.System
		  Me.optXML.Location = New System.Drawing.Point(12, 52)
		  Me.optXML.Name = "optXML"
		  Me.optXML.Size = New System.Drawing.Size(174, 14)
		  Me.optXML.TabIndex = 2
		  Me.optXML.TabStop = True
		  Me.optXML.Text = "&XML File"
		  '
		  'GroupBox1
		  '
		  Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.optExcel, Me.optCSV, Me.optXML})
		  Me.GroupBox1.Location = New System.Drawing.Point(6, 5)
		  Me.GroupBox1.Name = "GroupBox1"
		  Me.GroupBox1.Size = New System.Drawing.Size(188, 74)
		  Me.GroupBox1.TabIndex = 4
		  Me.GroupBox1.TabStop = False
		  Me.GroupBox1.Text = "Export To:"
		  '
		  'cmdExport
		  '
		  Me.cmdExport.FlatStyle = System.Windows.Forms.FlatStyle.System
		  Me.cmdExport.Location = New System.Drawing.Point(198, 27)
		  Me.cmdExport.Name = "cmdExport"
		  Me.cmdExport.TabIndex = 5
		  Me.cmdExport.Text = "&Export"
		  '
		  'cmdClose
		  '
		  Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.System
		  Me.cmdClose.Location = New System.Drawing.Point(198, 55)
		  Me.cmdClose.Name = "cmdClose"
		  Me.cmdClose.TabIndex = 6
		  Me.cmdClose.Text = "&Close"
		  '
		  'fExportTo
		  '
		  Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		  Me.ClientSize = New System.Drawing.Size(278, 83)
		  Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdClose, Me.cmdExport, Me.GroupBox1})
		  Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		  Me.MaximizeBox = False
		  Me.MinimizeBox = False
		  Me.Name = "fExportTo"
		  Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		  Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		  Me.Text = "Export"
		  Me.GroupBox1.ResumeLayout(False)
		  Me.ResumeLayout(False)

	 End Sub
End Class
