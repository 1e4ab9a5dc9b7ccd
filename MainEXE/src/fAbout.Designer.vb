Partial Class fAbout
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

#Region " Windows Form Designer generated code "

    Friend WithEvents picAppGraphic As System.Windows.Forms.PictureBox
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdSysInfo As System.Windows.Forms.Button
    Friend WithEvents lblAppDesc As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents lblRegCompany As System.Windows.Forms.Label
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblSerialNumText As System.Windows.Forms.Label
    Friend WithEvents lblAPPName As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fAbout))
        Me.picAppGraphic = New System.Windows.Forms.PictureBox
        Me.lblCompany = New System.Windows.Forms.Label
        Me.lblWarning = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdSysInfo = New System.Windows.Forms.Button
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblAppDesc = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblSerialNumber = New System.Windows.Forms.Label
        Me.lblSerialNumText = New System.Windows.Forms.Label
        Me.lblRegCompany = New System.Windows.Forms.Label
        Me.lblCustomer = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblAPPName = New System.Windows.Forms.Label
        CType(Me.picAppGraphic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picAppGraphic
        '
        Me.picAppGraphic.BackColor = System.Drawing.Color.White
        Me.picAppGraphic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picAppGraphic.Image = CType(resources.GetObject("picAppGraphic.Image"), System.Drawing.Image)
        Me.picAppGraphic.Location = New System.Drawing.Point(8, 8)
        Me.picAppGraphic.Name = "picAppGraphic"
        Me.picAppGraphic.Size = New System.Drawing.Size(128, 224)
        Me.picAppGraphic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAppGraphic.TabIndex = 0
        Me.picAppGraphic.TabStop = False
        '
        'lblCompany
        '
        Me.lblCompany.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.Location = New System.Drawing.Point(152, 8)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(304, 24)
        Me.lblCompany.TabIndex = 1
        Me.lblCompany.Text = "Fabrikam Software Co."
        '
        'lblWarning
        '
        Me.lblWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.Location = New System.Drawing.Point(8, 248)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(342, 64)
        Me.lblWarning.TabIndex = 5
        Me.lblWarning.Text = resources.GetString("lblWarning.Text")
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(361, 256)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(98, 24)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "&OK"
        '
        'cmdSysInfo
        '
        Me.cmdSysInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSysInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSysInfo.Location = New System.Drawing.Point(361, 288)
        Me.cmdSysInfo.Name = "cmdSysInfo"
        Me.cmdSysInfo.Size = New System.Drawing.Size(98, 24)
        Me.cmdSysInfo.TabIndex = 7
        Me.cmdSysInfo.Text = "&System Info."
        '
        'lblCopyright
        '
        Me.lblCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCopyright.Location = New System.Drawing.Point(152, 115)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(319, 16)
        Me.lblCopyright.TabIndex = 8
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(152, 83)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(319, 16)
        Me.lblVersion.TabIndex = 12
        Me.lblVersion.Text = "Version  "
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAppDesc
        '
        Me.lblAppDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppDesc.Location = New System.Drawing.Point(152, 99)
        Me.lblAppDesc.Name = "lblAppDesc"
        Me.lblAppDesc.Size = New System.Drawing.Size(319, 16)
        Me.lblAppDesc.TabIndex = 13
        Me.lblAppDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblSerialNumber)
        Me.Panel1.Controls.Add(Me.lblSerialNumText)
        Me.Panel1.Controls.Add(Me.lblRegCompany)
        Me.Panel1.Controls.Add(Me.lblCustomer)
        Me.Panel1.Location = New System.Drawing.Point(152, 168)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(306, 64)
        Me.Panel1.TabIndex = 19
        '
        'lblSerialNumber
        '
        Me.lblSerialNumber.Location = New System.Drawing.Point(96, 41)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        Me.lblSerialNumber.Size = New System.Drawing.Size(192, 16)
        Me.lblSerialNumber.TabIndex = 22
        Me.lblSerialNumber.Text = "Evaluation"
        '
        'lblSerialNumText
        '
        Me.lblSerialNumText.Location = New System.Drawing.Point(16, 40)
        Me.lblSerialNumText.Name = "lblSerialNumText"
        Me.lblSerialNumText.Size = New System.Drawing.Size(82, 16)
        Me.lblSerialNumText.TabIndex = 21
        Me.lblSerialNumText.Text = "Serial Number:"
        '
        'lblRegCompany
        '
        Me.lblRegCompany.Location = New System.Drawing.Point(16, 24)
        Me.lblRegCompany.Name = "lblRegCompany"
        Me.lblRegCompany.Size = New System.Drawing.Size(276, 16)
        Me.lblRegCompany.TabIndex = 20
        Me.lblRegCompany.Text = "Unregistered Company"
        '
        'lblCustomer
        '
        Me.lblCustomer.Location = New System.Drawing.Point(16, 8)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(280, 16)
        Me.lblCustomer.TabIndex = 19
        Me.lblCustomer.Text = "Unregistered"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(152, 153)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(319, 16)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "This Product is Licensed To:"
        '
        'lblAPPName
        '
        Me.lblAPPName.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblAPPName.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblAPPName.Location = New System.Drawing.Point(150, 32)
        Me.lblAPPName.Name = "lblAPPName"
        Me.lblAPPName.Size = New System.Drawing.Size(304, 34)
        Me.lblAPPName.TabIndex = 25
        Me.lblAPPName.Text = "Quick Query™"
        Me.lblAPPName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fAbout
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(466, 320)
        Me.Controls.Add(Me.lblAPPName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblAppDesc)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.cmdSysInfo)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.picAppGraphic)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fAbout"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        CType(Me.picAppGraphic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
