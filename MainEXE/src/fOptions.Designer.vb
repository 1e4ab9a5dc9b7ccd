Partial Class fOptions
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
    Friend WithEvents tbpgQueryWindow As System.Windows.Forms.TabPage
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdFontOpen As System.Windows.Forms.Button
    Friend WithEvents grpFont As System.Windows.Forms.GroupBox
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents lblColorName As System.Windows.Forms.Label
    Friend WithEvents lblSample As System.Windows.Forms.Label
    Friend WithEvents grpTextSample As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpListViewSample As System.Windows.Forms.GroupBox
    Friend WithEvents lvSample As System.Windows.Forms.ListView
    Friend WithEvents lvcolSample As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdBackColorOpen As System.Windows.Forms.Button
    Friend WithEvents cmdlvBackColorOpen As System.Windows.Forms.Button
    Friend WithEvents lbllvBackgroundColor As System.Windows.Forms.Label
    Friend WithEvents cmdlvFontOpen As System.Windows.Forms.Button
    Friend WithEvents lbllvFontName As System.Windows.Forms.Label
    Friend WithEvents cmdlvcolFont As System.Windows.Forms.Button
    Friend WithEvents cmdlvcolBackgroundColor As System.Windows.Forms.Button
    Friend WithEvents lbllvcolBackgroundColor As System.Windows.Forms.Label
    Friend WithEvents lbllvColFontName As System.Windows.Forms.Label
    Friend WithEvents tbpgRegistration As System.Windows.Forms.TabPage
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtCompany As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtZT As System.Windows.Forms.TextBox
    Friend WithEvents txtProductID As System.Windows.Forms.TextBox
    Friend WithEvents txtCustID As System.Windows.Forms.TextBox
    Friend WithEvents lnklblRegistration As System.Windows.Forms.LinkLabel
    Friend WithEvents lblInformation As System.Windows.Forms.Label
    Friend WithEvents txtVerNum As System.Windows.Forms.TextBox
    Friend WithEvents tbpgOther As System.Windows.Forms.TabPage
    Friend WithEvents chkShowAssistant As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optDoNotSnap As System.Windows.Forms.RadioButton
    Friend WithEvents nudTimeOut As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblTimeOut As System.Windows.Forms.Label
    Friend WithEvents lblTimeOutSecs As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Sample Item"}, -1, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte)))
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.tbpgQueryWindow = New System.Windows.Forms.TabPage
        Me.grpListViewSample = New System.Windows.Forms.GroupBox
        Me.lvSample = New System.Windows.Forms.ListView
        Me.lvcolSample = New System.Windows.Forms.ColumnHeader
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdlvcolBackgroundColor = New System.Windows.Forms.Button
        Me.lbllvcolBackgroundColor = New System.Windows.Forms.Label
        Me.cmdlvcolFont = New System.Windows.Forms.Button
        Me.lbllvColFontName = New System.Windows.Forms.Label
        Me.cmdlvBackColorOpen = New System.Windows.Forms.Button
        Me.lbllvBackgroundColor = New System.Windows.Forms.Label
        Me.cmdlvFontOpen = New System.Windows.Forms.Button
        Me.lbllvFontName = New System.Windows.Forms.Label
        Me.grpTextSample = New System.Windows.Forms.GroupBox
        Me.lblSample = New System.Windows.Forms.Label
        Me.grpFont = New System.Windows.Forms.GroupBox
        Me.cmdBackColorOpen = New System.Windows.Forms.Button
        Me.lblColorName = New System.Windows.Forms.Label
        Me.cmdFontOpen = New System.Windows.Forms.Button
        Me.lblFontName = New System.Windows.Forms.Label
        Me.tbpgRegistration = New System.Windows.Forms.TabPage
        Me.lnklblRegistration = New System.Windows.Forms.LinkLabel
        Me.lblInformation = New System.Windows.Forms.Label
        Me.txtVerNum = New System.Windows.Forms.TextBox
        Me.txtCustID = New System.Windows.Forms.TextBox
        Me.txtProductID = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtZT = New System.Windows.Forms.TextBox
        Me.txtCompany = New System.Windows.Forms.TextBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.tbpgOther = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optDoNotSnap = New System.Windows.Forms.RadioButton
        Me.chkShowAssistant = New System.Windows.Forms.CheckBox
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.nudTimeOut = New System.Windows.Forms.NumericUpDown
        Me.lblTimeOut = New System.Windows.Forms.Label
        Me.lblTimeOutSecs = New System.Windows.Forms.Label
        Me.tabMain.SuspendLayout()
        Me.tbpgQueryWindow.SuspendLayout()
        Me.grpListViewSample.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpTextSample.SuspendLayout()
        Me.grpFont.SuspendLayout()
        Me.tbpgRegistration.SuspendLayout()
        Me.tbpgOther.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudTimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.tbpgQueryWindow)
        Me.tabMain.Controls.Add(Me.tbpgRegistration)
        Me.tabMain.Controls.Add(Me.tbpgOther)
        Me.tabMain.Location = New System.Drawing.Point(4, 8)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(454, 214)
        Me.tabMain.TabIndex = 0
        '
        'tbpgQueryWindow
        '
        Me.tbpgQueryWindow.Controls.Add(Me.grpListViewSample)
        Me.tbpgQueryWindow.Controls.Add(Me.GroupBox2)
        Me.tbpgQueryWindow.Controls.Add(Me.grpTextSample)
        Me.tbpgQueryWindow.Controls.Add(Me.grpFont)
        Me.tbpgQueryWindow.Location = New System.Drawing.Point(4, 22)
        Me.tbpgQueryWindow.Name = "tbpgQueryWindow"
        Me.tbpgQueryWindow.Size = New System.Drawing.Size(446, 188)
        Me.tbpgQueryWindow.TabIndex = 0
        Me.tbpgQueryWindow.Text = "Query Editor"
        '
        'grpListViewSample
        '
        Me.grpListViewSample.Controls.Add(Me.lvSample)
        Me.grpListViewSample.Location = New System.Drawing.Point(234, 74)
        Me.grpListViewSample.Name = "grpListViewSample"
        Me.grpListViewSample.Size = New System.Drawing.Size(208, 110)
        Me.grpListViewSample.TabIndex = 4
        Me.grpListViewSample.TabStop = False
        Me.grpListViewSample.Text = "Sample"
        '
        'lvSample
        '
        Me.lvSample.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvcolSample})
        ListViewItem1.StateImageIndex = 0
        Me.lvSample.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1})
        Me.lvSample.Location = New System.Drawing.Point(6, 22)
        Me.lvSample.Name = "lvSample"
        Me.lvSample.Size = New System.Drawing.Size(196, 82)
        Me.lvSample.TabIndex = 0
        Me.lvSample.View = System.Windows.Forms.View.Details
        '
        'lvcolSample
        '
        Me.lvcolSample.Text = "Sample Header"
        Me.lvcolSample.Width = 175
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdlvcolBackgroundColor)
        Me.GroupBox2.Controls.Add(Me.lbllvcolBackgroundColor)
        Me.GroupBox2.Controls.Add(Me.cmdlvcolFont)
        Me.GroupBox2.Controls.Add(Me.lbllvColFontName)
        Me.GroupBox2.Controls.Add(Me.cmdlvBackColorOpen)
        Me.GroupBox2.Controls.Add(Me.lbllvBackgroundColor)
        Me.GroupBox2.Controls.Add(Me.cmdlvFontOpen)
        Me.GroupBox2.Controls.Add(Me.lbllvFontName)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 74)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(224, 112)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Result Set Font"
        '
        'cmdlvcolBackgroundColor
        '
        Me.cmdlvcolBackgroundColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdlvcolBackgroundColor.Location = New System.Drawing.Point(194, 83)
        Me.cmdlvcolBackgroundColor.Name = "cmdlvcolBackgroundColor"
        Me.cmdlvcolBackgroundColor.Size = New System.Drawing.Size(22, 20)
        Me.cmdlvcolBackgroundColor.TabIndex = 7
        Me.cmdlvcolBackgroundColor.Text = "..."
        '
        'lbllvcolBackgroundColor
        '
        Me.lbllvcolBackgroundColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbllvcolBackgroundColor.Location = New System.Drawing.Point(8, 89)
        Me.lbllvcolBackgroundColor.Name = "lbllvcolBackgroundColor"
        Me.lbllvcolBackgroundColor.Size = New System.Drawing.Size(176, 14)
        Me.lbllvcolBackgroundColor.TabIndex = 8
        Me.lbllvcolBackgroundColor.Text = "Column Background Color"
        '
        'cmdlvcolFont
        '
        Me.cmdlvcolFont.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdlvcolFont.Location = New System.Drawing.Point(194, 60)
        Me.cmdlvcolFont.Name = "cmdlvcolFont"
        Me.cmdlvcolFont.Size = New System.Drawing.Size(22, 20)
        Me.cmdlvcolFont.TabIndex = 5
        Me.cmdlvcolFont.Text = "..."
        '
        'lbllvColFontName
        '
        Me.lbllvColFontName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbllvColFontName.Location = New System.Drawing.Point(8, 66)
        Me.lbllvColFontName.Name = "lbllvColFontName"
        Me.lbllvColFontName.Size = New System.Drawing.Size(176, 14)
        Me.lbllvColFontName.TabIndex = 6
        Me.lbllvColFontName.Text = "Column Font"
        '
        'cmdlvBackColorOpen
        '
        Me.cmdlvBackColorOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdlvBackColorOpen.Location = New System.Drawing.Point(194, 37)
        Me.cmdlvBackColorOpen.Name = "cmdlvBackColorOpen"
        Me.cmdlvBackColorOpen.Size = New System.Drawing.Size(22, 20)
        Me.cmdlvBackColorOpen.TabIndex = 4
        Me.cmdlvBackColorOpen.Text = "..."
        '
        'lbllvBackgroundColor
        '
        Me.lbllvBackgroundColor.Location = New System.Drawing.Point(8, 42)
        Me.lbllvBackgroundColor.Name = "lbllvBackgroundColor"
        Me.lbllvBackgroundColor.Size = New System.Drawing.Size(172, 14)
        Me.lbllvBackgroundColor.TabIndex = 3
        Me.lbllvBackgroundColor.Text = "Background Color"
        Me.lbllvBackgroundColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdlvFontOpen
        '
        Me.cmdlvFontOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdlvFontOpen.Location = New System.Drawing.Point(194, 14)
        Me.cmdlvFontOpen.Name = "cmdlvFontOpen"
        Me.cmdlvFontOpen.Size = New System.Drawing.Size(22, 20)
        Me.cmdlvFontOpen.TabIndex = 0
        Me.cmdlvFontOpen.Text = "..."
        '
        'lbllvFontName
        '
        Me.lbllvFontName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbllvFontName.Location = New System.Drawing.Point(8, 20)
        Me.lbllvFontName.Name = "lbllvFontName"
        Me.lbllvFontName.Size = New System.Drawing.Size(176, 14)
        Me.lbllvFontName.TabIndex = 2
        Me.lbllvFontName.Text = "Font Name"
        '
        'grpTextSample
        '
        Me.grpTextSample.Controls.Add(Me.lblSample)
        Me.grpTextSample.Location = New System.Drawing.Point(234, 4)
        Me.grpTextSample.Name = "grpTextSample"
        Me.grpTextSample.Size = New System.Drawing.Size(208, 66)
        Me.grpTextSample.TabIndex = 2
        Me.grpTextSample.TabStop = False
        Me.grpTextSample.Text = "Sample"
        '
        'lblSample
        '
        Me.lblSample.Location = New System.Drawing.Point(20, 16)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.Size = New System.Drawing.Size(172, 40)
        Me.lblSample.TabIndex = 3
        Me.lblSample.Text = "Sample Text"
        Me.lblSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpFont
        '
        Me.grpFont.Controls.Add(Me.cmdBackColorOpen)
        Me.grpFont.Controls.Add(Me.lblColorName)
        Me.grpFont.Controls.Add(Me.cmdFontOpen)
        Me.grpFont.Controls.Add(Me.lblFontName)
        Me.grpFont.Location = New System.Drawing.Point(4, 4)
        Me.grpFont.Name = "grpFont"
        Me.grpFont.Size = New System.Drawing.Size(224, 66)
        Me.grpFont.TabIndex = 1
        Me.grpFont.TabStop = False
        Me.grpFont.Text = "Editor Font"
        '
        'cmdBackColorOpen
        '
        Me.cmdBackColorOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBackColorOpen.Location = New System.Drawing.Point(194, 37)
        Me.cmdBackColorOpen.Name = "cmdBackColorOpen"
        Me.cmdBackColorOpen.Size = New System.Drawing.Size(22, 20)
        Me.cmdBackColorOpen.TabIndex = 4
        Me.cmdBackColorOpen.Text = "..."
        '
        'lblColorName
        '
        Me.lblColorName.Location = New System.Drawing.Point(8, 42)
        Me.lblColorName.Name = "lblColorName"
        Me.lblColorName.Size = New System.Drawing.Size(172, 14)
        Me.lblColorName.TabIndex = 3
        Me.lblColorName.Text = "Background Color"
        Me.lblColorName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdFontOpen
        '
        Me.cmdFontOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFontOpen.Location = New System.Drawing.Point(194, 14)
        Me.cmdFontOpen.Name = "cmdFontOpen"
        Me.cmdFontOpen.Size = New System.Drawing.Size(22, 20)
        Me.cmdFontOpen.TabIndex = 0
        Me.cmdFontOpen.Text = "..."
        '
        'lblFontName
        '
        Me.lblFontName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFontName.Location = New System.Drawing.Point(8, 20)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(176, 14)
        Me.lblFontName.TabIndex = 2
        Me.lblFontName.Text = "Font Name"
        '
        'tbpgRegistration
        '
        Me.tbpgRegistration.Controls.Add(Me.lnklblRegistration)
        Me.tbpgRegistration.Controls.Add(Me.lblInformation)
        Me.tbpgRegistration.Controls.Add(Me.txtVerNum)
        Me.tbpgRegistration.Controls.Add(Me.txtCustID)
        Me.tbpgRegistration.Controls.Add(Me.txtProductID)
        Me.tbpgRegistration.Controls.Add(Me.Label3)
        Me.tbpgRegistration.Controls.Add(Me.Label2)
        Me.tbpgRegistration.Controls.Add(Me.Label1)
        Me.tbpgRegistration.Controls.Add(Me.txtZT)
        Me.tbpgRegistration.Controls.Add(Me.txtCompany)
        Me.tbpgRegistration.Controls.Add(Me.txtName)
        Me.tbpgRegistration.Location = New System.Drawing.Point(4, 22)
        Me.tbpgRegistration.Name = "tbpgRegistration"
        Me.tbpgRegistration.Size = New System.Drawing.Size(446, 188)
        Me.tbpgRegistration.TabIndex = 1
        Me.tbpgRegistration.Text = "Registration"
        '
        'lnklblRegistration
        '
        Me.lnklblRegistration.Location = New System.Drawing.Point(85, 83)
        Me.lnklblRegistration.Name = "lnklblRegistration"
        Me.lnklblRegistration.Size = New System.Drawing.Size(245, 14)
        Me.lnklblRegistration.TabIndex = 11
        Me.lnklblRegistration.TabStop = True
        Me.lnklblRegistration.Text = "If you don't have a Product Key (Click Here)"
        '
        'lblInformation
        '
        Me.lblInformation.Location = New System.Drawing.Point(14, 124)
        Me.lblInformation.Name = "lblInformation"
        Me.lblInformation.Size = New System.Drawing.Size(416, 46)
        Me.lblInformation.TabIndex = 10
        Me.lblInformation.Text = "NOTE: After filling out registration information you must restart the applicatio" & _
            "n."
        '
        'txtVerNum
        '
        Me.txtVerNum.Location = New System.Drawing.Point(278, 58)
        Me.txtVerNum.Name = "txtVerNum"
        Me.txtVerNum.Size = New System.Drawing.Size(35, 20)
        Me.txtVerNum.TabIndex = 5
        Me.txtVerNum.Text = ""
        '
        'txtCustID
        '
        Me.txtCustID.Location = New System.Drawing.Point(208, 58)
        Me.txtCustID.Name = "txtCustID"
        Me.txtCustID.Size = New System.Drawing.Size(64, 20)
        Me.txtCustID.TabIndex = 4
        Me.txtCustID.Text = ""
        '
        'txtProductID
        '
        Me.txtProductID.Location = New System.Drawing.Point(116, 58)
        Me.txtProductID.Name = "txtProductID"
        Me.txtProductID.Size = New System.Drawing.Size(86, 20)
        Me.txtProductID.TabIndex = 3
        Me.txtProductID.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 14)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Product Key:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 14)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Company:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 14)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Name:"
        '
        'txtZT
        '
        Me.txtZT.Location = New System.Drawing.Point(86, 58)
        Me.txtZT.Name = "txtZT"
        Me.txtZT.Size = New System.Drawing.Size(24, 20)
        Me.txtZT.TabIndex = 2
        Me.txtZT.Text = ""
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(86, 32)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(228, 20)
        Me.txtCompany.TabIndex = 1
        Me.txtCompany.Text = ""
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(86, 8)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(228, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.Text = ""
        '
        'tbpgOther
        '
        Me.tbpgOther.Controls.Add(Me.lblTimeOutSecs)
        Me.tbpgOther.Controls.Add(Me.lblTimeOut)
        Me.tbpgOther.Controls.Add(Me.nudTimeOut)
        Me.tbpgOther.Controls.Add(Me.GroupBox1)
        Me.tbpgOther.Controls.Add(Me.chkShowAssistant)
        Me.tbpgOther.Location = New System.Drawing.Point(4, 22)
        Me.tbpgOther.Name = "tbpgOther"
        Me.tbpgOther.Size = New System.Drawing.Size(446, 188)
        Me.tbpgOther.TabIndex = 2
        Me.tbpgOther.Text = "Other Options"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optDoNotSnap)
        Me.GroupBox1.Location = New System.Drawing.Point(225, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(216, 95)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Snap Assistant To:"
        '
        'optDoNotSnap
        '
        Me.optDoNotSnap.Checked = True
        Me.optDoNotSnap.Location = New System.Drawing.Point(15, 19)
        Me.optDoNotSnap.Name = "optDoNotSnap"
        Me.optDoNotSnap.Size = New System.Drawing.Size(160, 16)
        Me.optDoNotSnap.TabIndex = 0
        Me.optDoNotSnap.TabStop = True
        Me.optDoNotSnap.Text = "Do Not Snap"
        '
        'chkShowAssistant
        '
        Me.chkShowAssistant.Checked = True
        Me.chkShowAssistant.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowAssistant.Location = New System.Drawing.Point(10, 6)
        Me.chkShowAssistant.Name = "chkShowAssistant"
        Me.chkShowAssistant.Size = New System.Drawing.Size(165, 24)
        Me.chkShowAssistant.TabIndex = 0
        Me.chkShowAssistant.Text = "Show Assistant at Startup"
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Location = New System.Drawing.Point(382, 227)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.TabIndex = 1
        Me.cmdHelp.Text = "&Help"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(224, 227)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(303, 227)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'nudTimeOut
        '
        Me.nudTimeOut.Location = New System.Drawing.Point(128, 28)
        Me.nudTimeOut.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudTimeOut.Name = "nudTimeOut"
        Me.nudTimeOut.Size = New System.Drawing.Size(43, 20)
        Me.nudTimeOut.TabIndex = 2
        '
        'lblTimeOut
        '
        Me.lblTimeOut.Location = New System.Drawing.Point(9, 31)
        Me.lblTimeOut.Name = "lblTimeOut"
        Me.lblTimeOut.Size = New System.Drawing.Size(118, 14)
        Me.lblTimeOut.TabIndex = 3
        Me.lblTimeOut.Text = "Time Out Query After:"
        '
        'lblTimeOutSecs
        '
        Me.lblTimeOutSecs.Location = New System.Drawing.Point(175, 31)
        Me.lblTimeOutSecs.Name = "lblTimeOutSecs"
        Me.lblTimeOutSecs.Size = New System.Drawing.Size(32, 14)
        Me.lblTimeOutSecs.TabIndex = 4
        Me.lblTimeOutSecs.Text = "Secs."
        '
        'fOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(462, 255)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.tabMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fOptions"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.tabMain.ResumeLayout(False)
        Me.tbpgQueryWindow.ResumeLayout(False)
        Me.grpListViewSample.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.grpTextSample.ResumeLayout(False)
        Me.grpFont.ResumeLayout(False)
        Me.tbpgRegistration.ResumeLayout(False)
        Me.tbpgOther.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.nudTimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
