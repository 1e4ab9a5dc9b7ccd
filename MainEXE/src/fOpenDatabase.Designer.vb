<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fOpenDatabase
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbtnODBC = New System.Windows.Forms.RadioButton
        Me.rbtnSQLServer = New System.Windows.Forms.RadioButton
        Me.rbtnFoxPro = New System.Windows.Forms.RadioButton
        Me.rbtnUserSpec = New System.Windows.Forms.RadioButton
        Me.rbtnMsAccess = New System.Windows.Forms.RadioButton
        Me.cmdOpen = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbtnODBC)
        Me.GroupBox1.Controls.Add(Me.rbtnSQLServer)
        Me.GroupBox1.Controls.Add(Me.rbtnFoxPro)
        Me.GroupBox1.Controls.Add(Me.rbtnUserSpec)
        Me.GroupBox1.Controls.Add(Me.rbtnMsAccess)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(132, 144)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Database Type"
        '
        'rbtnODBC
        '
        Me.rbtnODBC.AutoSize = True
        Me.rbtnODBC.Checked = True
        Me.rbtnODBC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtnODBC.Location = New System.Drawing.Point(11, 21)
        Me.rbtnODBC.Name = "rbtnODBC"
        Me.rbtnODBC.Size = New System.Drawing.Size(61, 18)
        Me.rbtnODBC.TabIndex = 6
        Me.rbtnODBC.TabStop = True
        Me.rbtnODBC.Text = "ODBC"
        Me.rbtnODBC.UseVisualStyleBackColor = True
        '
        'rbtnSQLServer
        '
        Me.rbtnSQLServer.AutoSize = True
        Me.rbtnSQLServer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtnSQLServer.Location = New System.Drawing.Point(11, 90)
        Me.rbtnSQLServer.Name = "rbtnSQLServer"
        Me.rbtnSQLServer.Size = New System.Drawing.Size(86, 18)
        Me.rbtnSQLServer.TabIndex = 5
        Me.rbtnSQLServer.Text = "SQL Server"
        Me.rbtnSQLServer.UseVisualStyleBackColor = True
        '
        'rbtnFoxPro
        '
        Me.rbtnFoxPro.AutoSize = True
        Me.rbtnFoxPro.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtnFoxPro.Location = New System.Drawing.Point(11, 67)
        Me.rbtnFoxPro.Name = "rbtnFoxPro"
        Me.rbtnFoxPro.Size = New System.Drawing.Size(86, 18)
        Me.rbtnFoxPro.TabIndex = 4
        Me.rbtnFoxPro.Text = "MS Fox Pro"
        Me.rbtnFoxPro.UseVisualStyleBackColor = True
        '
        'rbtnUserSpec
        '
        Me.rbtnUserSpec.AutoSize = True
        Me.rbtnUserSpec.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtnUserSpec.Location = New System.Drawing.Point(11, 113)
        Me.rbtnUserSpec.Name = "rbtnUserSpec"
        Me.rbtnUserSpec.Size = New System.Drawing.Size(100, 18)
        Me.rbtnUserSpec.TabIndex = 2
        Me.rbtnUserSpec.Text = "User Specified"
        Me.rbtnUserSpec.UseVisualStyleBackColor = True
        '
        'rbtnMsAccess
        '
        Me.rbtnMsAccess.AutoSize = True
        Me.rbtnMsAccess.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtnMsAccess.Location = New System.Drawing.Point(11, 44)
        Me.rbtnMsAccess.Name = "rbtnMsAccess"
        Me.rbtnMsAccess.Size = New System.Drawing.Size(85, 18)
        Me.rbtnMsAccess.TabIndex = 0
        Me.rbtnMsAccess.Text = "MS Access"
        Me.rbtnMsAccess.UseVisualStyleBackColor = True
        '
        'cmdOpen
        '
        Me.cmdOpen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOpen.Location = New System.Drawing.Point(274, 162)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(75, 23)
        Me.cmdOpen.TabIndex = 1
        Me.cmdOpen.Text = "Open"
        Me.cmdOpen.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdClose.Location = New System.Drawing.Point(355, 162)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(150, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(280, 144)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Parameters"
        '
        'fOpenDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(442, 195)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fOpenDatabase"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Open Database"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnFoxPro As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnUserSpec As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnMsAccess As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents rbtnODBC As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSQLServer As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
End Class
