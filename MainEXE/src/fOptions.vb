''' <summary>
''' Options dialog that loads display, registration and startup settings from the user's registry
''' under the path passed to the constructor, lets the user edit them, and writes them back on OK.
''' Load calls GetRegInfo and then DataRefresh, so the three TextInformation holders and the other
''' controls are filled before the form is shown. Each font or colour button edits one holder
''' through ShowFontDialog or ShowColorDialog, and DataRefresh then updates the sample label and
''' list view. OK saves everything through SetRegInfo, closes the form and only then raises Changed,
''' while Cancel closes without writing, so edits made in the dialogs are discarded.
''' </summary>
Public Class fOptions

    ''' <summary>
    ''' Raised only by the OK button, after the registry has been written, so a handler that rereads
    ''' the registry sees the new values.
    ''' </summary>
    Public Event Changed()

    ''' <summary>
    ''' The registry path can only be supplied here, and it must be set before Load runs, because
    ''' GetRegInfo and SetRegInfo read and write every value under it.
    ''' </summary>
    Public Sub New(ByVal RegistryPath As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        strRegistryPath = RegistryPath
    End Sub

    ''' <summary>
    ''' Holds the font, text colour and background colour for one display area. ForeColor and
    ''' BackColor start as Color.Empty and the font starts as 9-point sans serif, but GetRegInfo
    ''' replaces all three before the form is shown.
    ''' </summary>
    Private Class TextInformation
        Public Font As New Font(FontFamily.GenericSansSerif, 9, FontStyle.Regular)
        Public ForeColor As New Color
        Public BackColor As New Color
    End Class

    ''' <summary>
    ''' One holder each for the query text box, the results list and the results list's item rows.
    ''' These holders are the working copy that the dialogs edit and that SetRegInfo saves.
    ''' </summary>
    Private clsQueryWindowTextInfo As New TextInformation
    Private clsResultsTabTextInfo As New TextInformation
    Private clsResultsTabColumnInfo As New TextInformation

    Private strRegistryPath As String

    ''' <summary>
    ''' Copies each holder onto its sample control. The item-row settings go to lvSample.Items(0),
    ''' so the sample list must contain at least one item or this throws.
    ''' </summary>
    Private Sub DataRefresh()
        lblFontName.Text = clsQueryWindowTextInfo.Font.Name
        lblSample.Font = clsQueryWindowTextInfo.Font
        lblSample.ForeColor = clsQueryWindowTextInfo.ForeColor
        lblSample.BackColor = clsQueryWindowTextInfo.BackColor

        lbllvFontName.Text = clsResultsTabTextInfo.Font.Name
        lvSample.Font = clsResultsTabTextInfo.Font
        lvSample.BackColor = clsResultsTabTextInfo.BackColor
        lvSample.ForeColor = clsResultsTabTextInfo.ForeColor

        lbllvColFontName.Text = clsResultsTabColumnInfo.Font.Name
        lvSample.Items(0).Font = clsResultsTabColumnInfo.Font
        lvSample.Items(0).BackColor = clsResultsTabColumnInfo.BackColor
        lvSample.Items(0).ForeColor = clsResultsTabColumnInfo.ForeColor
    End Sub

    ''' <summary>
    ''' Each value falls back to the default passed to GetUserRegValue when it is missing. Font
    ''' styles are stored as integer flags, so Bold plus Italic is saved as 3 and is cast back to
    ''' FontStyle here. Colours round-trip as ARGB integers through ToArgb and Color.FromArgb.
    ''' </summary>
    Public Sub GetRegInfo()
        clsQueryWindowTextInfo.Font = New Font( _
            CStr(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.txtQuery.Font.FamilyName", "Microsoft Sans Serif")), _
                CSng(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.txtQuery.Font.Size", 8.25)), _
                CType(CInt(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.txtQuery.Font.Style", FontStyle.Regular)), FontStyle))
        clsQueryWindowTextInfo.BackColor = Color.FromArgb( _
                CInt(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.txtQuery.BackColor", SystemColors.Window.ToArgb)))
        clsQueryWindowTextInfo.ForeColor = Color.FromArgb( _
                CInt(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.txtQuery.ForeColor", SystemColors.ControlText.ToArgb)))

        clsResultsTabTextInfo.Font = New Font( _
            CStr(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Font.FamilyName", "Microsoft Sans Serif")), _
                CSng(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Font.Size", 8.25)), _
                CType(CInt(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Font.Style", FontStyle.Regular)), FontStyle))
        clsResultsTabTextInfo.BackColor = Color.FromArgb( _
                CInt(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.BackColor", SystemColors.Window.ToArgb)))
        clsResultsTabTextInfo.ForeColor = Color.FromArgb( _
                CInt(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.ForeColor", SystemColors.ControlText.ToArgb)))

        clsResultsTabColumnInfo.Font = New Font( _
            CStr(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Items.Font.FamilyName", "Microsoft Sans Serif")), _
                CSng(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Items.Font.Size", 8.25)), _
                CType(CInt(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Items.Font.Style", FontStyle.Regular)), FontStyle))
        clsResultsTabColumnInfo.BackColor = Color.FromArgb( _
                CInt(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Items.BackColor", SystemColors.Window.ToArgb)))
        clsResultsTabColumnInfo.ForeColor = Color.FromArgb( _
                CInt(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Items.ForeColor", SystemColors.ControlText.ToArgb)))

        ' The stored serial is split on hyphens into four boxes. If fewer than four parts exist,
        ' the indexing throws partway through. For example, "A-B-C" fills the first three boxes,
        ' then throws on index 3 and leaves txtVerNum as it was. The catch swallows that error,
        ' and it also skips any boxes not yet filled.
        Try
            txtName.Text = CStr(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "Name", ""))
            txtCompany.Text = CStr(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "Company", ""))

            txtZT.Text = Me.GetSeparatedProductKey(CStr(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "SerialNum", "")))(0)
            txtProductID.Text = GetSeparatedProductKey(CStr(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "SerialNum", "")))(1)
            txtCustID.Text = GetSeparatedProductKey(CStr(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "SerialNum", "")))(2)
            txtVerNum.Text = GetSeparatedProductKey(CStr(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "SerialNum", "")))(3)
        Catch
        End Try

        chkShowAssistant.Checked = CBool(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "ShowAssistantAtStartup", True))
        ' A NumericUpDown rejects values outside its Minimum and Maximum, so the stored timeout
        ' must lie within the control's range.
        nudTimeOut.Value = CDec(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "TimeOut", 60))
        ' Only 0 checks the option. Any other stored value unchecks it, so SetRegInfo leaves that
        ' direction as it was.
        optDoNotSnap.Checked = (CInt(WelmeRo.Tools.Registry.GetUserRegValue(strRegistryPath, "SnapAssistantDirection", 0)) = 0)
    End Sub

    ''' <summary>
    ''' Writes every setting from the holders and controls, mirroring the keys read in GetRegInfo.
    ''' Nothing is validated here, so whatever the dialogs accepted is stored as it is.
    ''' </summary>
    Public Sub SetRegInfo()
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.txtQuery.Font.FamilyName", clsQueryWindowTextInfo.Font.Name)
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.txtQuery.Font.Size", clsQueryWindowTextInfo.Font.Size)
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.txtQuery.Font.Style", CInt(clsQueryWindowTextInfo.Font.Style))

        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.txtQuery.ForeColor", clsQueryWindowTextInfo.ForeColor.ToArgb)
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.txtQuery.BackColor", clsQueryWindowTextInfo.BackColor.ToArgb)

        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Font.FamilyName", clsResultsTabTextInfo.Font.Name)
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Font.Size", clsResultsTabTextInfo.Font.Size)
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Font.Style", CInt(clsResultsTabTextInfo.Font.Style))

        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.ForeColor", clsResultsTabTextInfo.ForeColor.ToArgb)
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.BackColor", clsResultsTabTextInfo.BackColor.ToArgb)

        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Items.Font.FamilyName", clsResultsTabColumnInfo.Font.Name)
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Items.Font.Size", clsResultsTabColumnInfo.Font.Size)
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Items.Font.Style", CInt(clsResultsTabColumnInfo.Font.Style))

        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Items.ForeColor", clsResultsTabColumnInfo.ForeColor.ToArgb)
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "fQueryWindow.lvResults.Items.BackColor", clsResultsTabColumnInfo.BackColor.ToArgb)

        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "Name", txtName.Text)
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "Company", txtCompany.Text)
        ' The four parts are joined with hyphens. A part that itself contains a hyphen would split
        ' into extra pieces on the next load and shift the later boxes.
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "SerialNum", txtZT.Text & "-" & txtProductID.Text & "-" & txtCustID.Text & "-" & txtVerNum.Text)

        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "ShowAssistantAtStartup", chkShowAssistant.Checked)
        WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "TimeOut", nudTimeOut.Value)
        If optDoNotSnap.Checked Then
            WelmeRo.Tools.Registry.SetUserRegValue(strRegistryPath, "SnapAssistantDirection", 0)
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The settings are saved before the form closes, and Changed is raised last so that listeners
    ''' only react once the values are stored.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        SetRegInfo()
        Me.Close()
        RaiseEvent Changed()
    End Sub

    Private Sub fOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetRegInfo()
        DataRefresh()
    End Sub

    Private Sub cmdFontOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFontOpen.Click
        ShowFontDialog(clsQueryWindowTextInfo)
    End Sub

    Private Sub cmdBackColorOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackColorOpen.Click
        ShowColorDialog(clsQueryWindowTextInfo)
    End Sub

    Private Sub cmdlvFontOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlvFontOpen.Click
        ShowFontDialog(clsResultsTabTextInfo)
    End Sub

    Private Sub cmdlvBackColorOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlvBackColorOpen.Click
        ShowColorDialog(clsResultsTabTextInfo)
    End Sub

    Private Sub cmdlvcolFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlvcolFont.Click
        ShowFontDialog(clsResultsTabColumnInfo)
    End Sub

    Private Sub cmdlvcolBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlvcolBackgroundColor.Click
        ShowColorDialog(clsResultsTabColumnInfo)
    End Sub

    ''' <summary>
    ''' Opens a font dialog showing the holder's current font and text colour, and copies both back
    ''' only when the user presses OK. If showing the dialog or applying the result throws, the
    ''' message is displayed and the loop reopens the dialog with the stored values. The loop ends
    ''' only after a pass with no exception, whether or not the user pressed OK.
    ''' </summary>
    Private Sub ShowFontDialog(ByRef InTextInformation As TextInformation)
        Dim FontDialog1 As New FontDialog
        Do
            FontDialog1.Font = InTextInformation.Font
            FontDialog1.Color = InTextInformation.ForeColor
            FontDialog1.ShowColor = True

            Try
                If FontDialog1.ShowDialog(Me) = DialogResult.OK Then
                    InTextInformation.Font = FontDialog1.Font
                    InTextInformation.ForeColor = FontDialog1.Color
                End If
                DataRefresh()

                Exit Do
            Catch ex As Exception
                MessageBox.Show(ex.Message, _
                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Only the background colour is edited here, because the text colour comes from the font
    ''' dialog's colour choice. The sample is refreshed even when the user cancels, which leaves the
    ''' display unchanged.
    ''' </summary>
    Private Sub ShowColorDialog(ByRef InTextInformation As TextInformation)
        Dim ColorDialog1 As New ColorDialog
        ColorDialog1.Color = InTextInformation.BackColor

        If ColorDialog1.ShowDialog(Me) = DialogResult.OK Then
            InTextInformation.BackColor = ColorDialog1.Color
        End If

        DataRefresh()
    End Sub

    ''' <summary>
    ''' Starts the browser on the registration page. Any failure to start the process is ignored, so
    ''' the click then does nothing visible.
    ''' </summary>
    Private Sub lnklblRegistration_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblRegistration.LinkClicked
        Try
            Process.Start("IExplorer.exe", "Http://www.vendor.example")
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Splits on every hyphen and keeps empty parts, so "A--B" yields three elements with an empty
    ''' middle one, and an empty string yields a single empty element.
    ''' </summary>
    Private Function GetSeparatedProductKey(ByVal ProductKey As String) As String()
        Return ProductKey.Split(New Char() {"-"c})
    End Function

End Class
