<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fFind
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents txtFind As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
	 <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		  Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(fFind))
		  Me.txtFind = New System.Windows.Forms.TextBox
		  Me.Label1 = New System.Windows.Forms.Label
		  Me.cmdFind = New System.Windows.Forms.Button
		  Me.cmdClose = New System.Windows.Forms.Button
		  Me.SuspendLayout()
		  '
		  'txtFind
		  '
		  Me.txtFind.Location = New System.Drawing.Point(90, 19)
		  Me.txtFind.Name = "txtFind"
		  Me.txtFind.Size = New System.Drawing.Size(232, 20)
		  Me.txtFind.TabIndex = 0
		  Me.txtFind.Text = ""
		  '
		  'Label1
		  '
		  Me.Label1.Location = New System.Drawing.Point(6, 22)
		  Me.Label1.Name = "Label1"
		  Me.Label1.Size = New System.Drawing.Size(98, 16)
		  Me.Label1.TabIndex = 1
		  Me.Label1.Text = "Find what:"
		  '
		  'cmdFind
		  '
		  Me.cmdFind.FlatStyle = System.Windows.Forms.FlatStyle.System
		  Me.cmdFind.Location = New System.Drawing.Point(328, 6)
		  Me.cmdFind.Name = "cmdFind"
		  Me.cmdFind.TabIndex = 2
		  Me.cmdFind.Text = "&Find Next"
		  '
		  'cmdClose
		  '
		  Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.System
		  Me.cmdClose.Location = New System.Drawing.Point(328, 34)
		  Me.cmdClose.Name = "cmdClose"
		  Me.cmdClose.TabIndex = 3
		  Me.cmdClose.Text = "&Close"
		  '
		  'fFind
		  '
		  Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		  Me.ClientSize = New System.Drawing.Size(408, 61)
		  Me.Controls.Add(Me.cmdClose)
		  Me.Controls.Add(Me.cmdFind)
		  Me.Controls.Add(Me.txtFind)
		  Me.Controls.Add(Me.Label1)
		  Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		  Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		  Me.MaximizeBox = False
		  Me.MinimizeBox = False
		  Me.Name = "fFind"
		  Me.ShowInTaskbar = False
		  Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		  Me.Text = "Find"
		  Me.ResumeLayout(False)

	 End Sub
End Class
