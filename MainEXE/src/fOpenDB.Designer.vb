Imports WelmeRo.DatabaseAccess
Imports System.Resources

Partial Class fOpenDB
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fOpenDB))
        Me.lblDescription = New System.Windows.Forms.Label
        Me.picGoldKey = New System.Windows.Forms.PictureBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.cboDataSource = New System.Windows.Forms.ComboBox
        Me.lblDataSource = New System.Windows.Forms.Label
        Me.cmdConnect = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.rbtnSystem = New System.Windows.Forms.RadioButton
        Me.rbtnLocal = New System.Windows.Forms.RadioButton
        CType(Me.picGoldKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDescription.Location = New System.Drawing.Point(54, 7)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(270, 32)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "Please enter your data source Login information."
        '
        'picGoldKey
        '
        Me.picGoldKey.Image = CType(resources.GetObject("picGoldKey.Image"), System.Drawing.Image)
        Me.picGoldKey.Location = New System.Drawing.Point(6, 8)
        Me.picGoldKey.Name = "picGoldKey"
        Me.picGoldKey.Size = New System.Drawing.Size(32, 32)
        Me.picGoldKey.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picGoldKey.TabIndex = 1
        Me.picGoldKey.TabStop = False
        '
        'lblUserName
        '
        Me.lblUserName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblUserName.Location = New System.Drawing.Point(4, 51)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(100, 16)
        Me.lblUserName.TabIndex = 2
        Me.lblUserName.Text = "User ID:"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(112, 49)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(202, 20)
        Me.txtUserName.TabIndex = 0
        '
        'txtPassword
        '
        Me.txtPassword.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtPassword.Location = New System.Drawing.Point(112, 74)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(108)
        Me.txtPassword.Size = New System.Drawing.Size(202, 20)
        Me.txtPassword.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPassword.Location = New System.Drawing.Point(4, 76)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(100, 16)
        Me.lblPassword.TabIndex = 4
        Me.lblPassword.Text = "Password:"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDataSource
        '
        Me.cboDataSource.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboDataSource.Location = New System.Drawing.Point(112, 99)
        Me.cboDataSource.Name = "cboDataSource"
        Me.cboDataSource.Size = New System.Drawing.Size(202, 21)
        Me.cboDataSource.TabIndex = 2
        Me.cboDataSource.Text = "ComboBox1"
        '
        'lblDataSource
        '
        Me.lblDataSource.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDataSource.Location = New System.Drawing.Point(4, 101)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(100, 16)
        Me.lblDataSource.TabIndex = 7
        Me.lblDataSource.Text = "Data Source:"
        Me.lblDataSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdConnect
        '
        Me.cmdConnect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdConnect.Location = New System.Drawing.Point(158, 145)
        Me.cmdConnect.Name = "cmdConnect"
        Me.cmdConnect.Size = New System.Drawing.Size(75, 23)
        Me.cmdConnect.TabIndex = 3
        Me.cmdConnect.Text = "C&onnect"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(240, 145)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'rbtnSystem
        '
        Me.rbtnSystem.Checked = True
        Me.rbtnSystem.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtnSystem.Location = New System.Drawing.Point(112, 124)
        Me.rbtnSystem.Name = "rbtnSystem"
        Me.rbtnSystem.Size = New System.Drawing.Size(104, 16)
        Me.rbtnSystem.TabIndex = 8
        Me.rbtnSystem.TabStop = True
        Me.rbtnSystem.Text = "&System"
        '
        'rbtnLocal
        '
        Me.rbtnLocal.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtnLocal.Location = New System.Drawing.Point(210, 124)
        Me.rbtnLocal.Name = "rbtnLocal"
        Me.rbtnLocal.Size = New System.Drawing.Size(104, 16)
        Me.rbtnLocal.TabIndex = 9
        Me.rbtnLocal.Text = "&Local"
        '
        'fOpenDB
        '
        Me.AcceptButton = Me.cmdConnect
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(320, 173)
        Me.Controls.Add(Me.rbtnLocal)
        Me.Controls.Add(Me.rbtnSystem)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdConnect)
        Me.Controls.Add(Me.cboDataSource)
        Me.Controls.Add(Me.lblDataSource)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.picGoldKey)
        Me.Controls.Add(Me.lblDescription)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.ControlBox = False
        Me.Name = "fOpenDB"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Open Data Source"
        CType(Me.picGoldKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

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

    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents picGoldKey As System.Windows.Forms.PictureBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents cboDataSource As System.Windows.Forms.ComboBox
    Friend WithEvents lblDataSource As System.Windows.Forms.Label
    Friend WithEvents cmdConnect As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents rbtnSystem As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnLocal As System.Windows.Forms.RadioButton

End Class
