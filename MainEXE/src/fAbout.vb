Imports System.IO
Imports System.Reflection
Imports WelmeRo

Public Class fAbout

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

#Region " Windows Form Code"

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub cmdSysInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSysInfo.Click
        Try
            ' The path is wrapped in quotes so its spaces survive. Starting with a backslash makes
            ' it rooted at the current drive.
            Diagnostics.Process.Start("""\Program Files\Common Files\Microsoft Shared\MSInfo\msinfo32.exe""")
        Catch
            ' The system information tool could not be started. We'll ignore this event
        End Try
    End Sub

    Private Sub FAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim info As FileVersionInfo
        Dim ver As String

        ' Get appl file version info.
        info = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location())

        ' Product Name
        Me.Text = Me.Text & " " & info.ProductName

        ' Get and show version
        ver = info.FileMajorPart & "." & _
                  info.FileMinorPart & "." & _
                  info.FileBuildPart & "." & _
                  info.FilePrivatePart
        lblVersion.Text &= ver

        ' Get description
        lblAppDesc.Text = info.Comments

        ' Copyright
        lblCopyright.Text = info.LegalCopyright

        GetRegInfo()

    End Sub

    Private Sub FAbout_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Draw a gray line between top and bottom frames

        Dim penMidGray As Pen
        Dim penLightGray As Pen

        penLightGray = New Pen(System.Drawing.SystemColors.ControlLightLight, 1)
        penMidGray = New Pen(System.Drawing.SystemColors.ControlDark, 1)

        ' A dark line at y=240 over a light line at y=241 gives an etched look. The pixel
        ' coordinates are fixed, so moving the frames means changing these numbers.
        e.Graphics.DrawLine(penMidGray, 8, 240, 456, 240)
        e.Graphics.DrawLine(penLightGray, 8, 241, 456, 241)
        ' A new pair of pens is made on every Paint, so both are disposed here each time.
        penMidGray.Dispose()
        penLightGray.Dispose()

    End Sub

    Sub GetRegInfo()

        lblCustomer.Text = Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "Name", "Unregistered")
        lblRegCompany.Text = Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "Company", "Unregistered Company")
        lblSerialNumber.Text = Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "SerialNum", "Evaluation")

    End Sub

    Private Sub lblAPPName_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblAPPName.Paint
        ' The text is drawn over the label's own painting, starting a quarter of the label's width
        ' from the left.
        Dim blueBrush As New SolidBrush(Color.Blue)

        ' write the string with desired brush, font at desired location 
        e.Graphics.DrawString(lblAPPName.Text, lblAPPName.Font, blueBrush, _
             lblAPPName.Width / 4, 0)
        blueBrush.Dispose()

    End Sub
#End Region

End Class
