Imports System.ComponentModel

Namespace ExceptionHandling

Partial Class fErrorReport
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

    Private WithEvents lblText As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents cmdDontSend As System.Windows.Forms.Button
    Private WithEvents cmdSend As System.Windows.Forms.Button
    Private WithEvents txtErrorReport As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fErrorReport))
        Me.cmdDontSend = New System.Windows.Forms.Button
        Me.cmdSend = New System.Windows.Forms.Button
        Me.txtErrorReport = New System.Windows.Forms.TextBox
        Me.lblText = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdDontSend
        '
        Me.cmdDontSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDontSend.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdDontSend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDontSend.Location = New System.Drawing.Point(329, 254)
        Me.cmdDontSend.Name = "cmdDontSend"
        Me.cmdDontSend.Size = New System.Drawing.Size(75, 23)
        Me.cmdDontSend.TabIndex = 0
        Me.cmdDontSend.Text = "&Don't Send"
        '
        'cmdSend
        '
        Me.cmdSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSend.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdSend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSend.Location = New System.Drawing.Point(251, 254)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(75, 23)
        Me.cmdSend.TabIndex = 1
        Me.cmdSend.Text = "&Send"
        '
        'txtErrorReport
        '
        Me.txtErrorReport.AcceptsReturn = True
        Me.txtErrorReport.AcceptsTab = True
        Me.txtErrorReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtErrorReport.Location = New System.Drawing.Point(4, 72)
        Me.txtErrorReport.Multiline = True
        Me.txtErrorReport.Name = "txtErrorReport"
        Me.txtErrorReport.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtErrorReport.Size = New System.Drawing.Size(400, 176)
        Me.txtErrorReport.TabIndex = 2
        '
        'lblText
        '
        Me.lblText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblText.CausesValidation = False
        Me.lblText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblText.Location = New System.Drawing.Point(57, 2)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(347, 67)
        Me.lblText.TabIndex = 3
        Me.lblText.Text = resources.GetString("lblText.Text")
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(2, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 14)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "The Following Will Be Sent:"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'fErrorReport
        '
        Me.AcceptButton = Me.cmdSend
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdDontSend
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(408, 281)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.txtErrorReport)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.cmdDontSend)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fErrorReport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "View Error Report"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

End Namespace
