' Lets the user choose an ODBC data source, either from the list or by typing a name, then connect
' with an optional user name and password and open a query window on the connection. On load, the
' local and system radio buttons are restored from per-user registry values before the combo box
' is filled, because the refresh reads their checked states to decide which sources to list.
' Closing the form, by any route, saves those states back. _DSNList must stay in the same order as
' the combo items, since the connect handler indexes it by SelectedIndex.
Imports WelmeRo
Imports WelmeRo.DatabaseAccess
Imports System.Resources

Partial Public Class fOpenDB

#Region "Variables, Constants, & Event declarations"
    Private _LocRM As New ResourceManager("fOpenDBStrings", GetType(fOpenDB).Assembly)
    ''' <summary>
    ''' Data source names shown in cboDataSource, item for item; rebuilt by cboDataSourceRefresh
    ''' from the radio button states.
    ''' </summary>
    Private _DSNList As String()
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region " Sub New or Private Sub Dispose "
    'To implement Dispose, update the Overloads Sub Dispose in "Windows Form Designer generated code" Region
#End Region

#Region "Prototypes"
#End Region

#Region "Properties"
#End Region

#Region "Methods Grouped By Functional Area"

#Region "Registry Actions"
    Public Sub GetRegInfo()
        ' When nothing is stored yet, system sources start checked and local sources unchecked.
        rbtnLocal.Checked = CBool(WelmeRo.Tools.Registry.GetUserRegValue(MainEXE.Kernel.RegistryPath, "fOpenDB.rbtnLocal.Checked", False))
        rbtnSystem.Checked = CBool(WelmeRo.Tools.Registry.GetUserRegValue(MainEXE.Kernel.RegistryPath, "fOpenDB.rbtnSystem.Checked", True))
    End Sub
    ''' <summary>
    ''' Runs from the Closing handler, so the choice is saved whether the form closes after a
    ''' connection or is cancelled.
    ''' </summary>
    Public Sub SetRegInfo()
        WelmeRo.Tools.Registry.SetUserRegValue(MainEXE.Kernel.RegistryPath, "fOpenDB.rbtnLocal.Checked", rbtnLocal.Checked)
        WelmeRo.Tools.Registry.SetUserRegValue(MainEXE.Kernel.RegistryPath, "fOpenDB.rbtnSystem.Checked", rbtnSystem.Checked)
    End Sub
#End Region

#End Region

#Region "Functions Grouped By Functional Area"

#Region "Event Handlers"

    Private Sub fOpenDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetRegInfo()
        cboDataSourceRefresh()
    End Sub
    Private Sub fOpenDB_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        SetRegInfo()
    End Sub

#End Region

#Region " Control Event Handlers "
    Private Sub rbtnSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnSystem.Click
        ' cboDataSourceRefresh fetches the list again from the current radio states, so this value
        ' is replaced straight away.
        _DSNList = OdbcDB.GetDSNList(False, True)
        cboDataSourceRefresh()
    End Sub
    Private Sub rbtnLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnLocal.Click
        _DSNList = OdbcDB.GetDSNList(True, False)
        cboDataSourceRefresh()
    End Sub

    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        ' SelectedIndex is used as an index into _DSNList; a name typed into the box selects none
        ' and is used as it is.
        Dim Database As OdbcDB = New OdbcDB(If(Me.cboDataSource.SelectedIndex = -1, Me.cboDataSource.Text, _DSNList(Me.cboDataSource.SelectedIndex)), Me.txtUserName.Text, Me.txtPassword.Text)
        ' On failure the dialog stays open for another try, showing the exception message the
        ' connection kept.
        If Not Database.ConnectionValid Then
            MessageBox.Show("Could Not Connect." & ControlChars.Lf & ControlChars.Lf & _
            "Error Returned From Server Was:" & ControlChars.Lf & _
            Database.LastException.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Database.CatchExceptions = True
            ' Empty text boxes are stored as Nothing, not as empty strings.
            Database.UserName = IIf(Me.txtUserName.Text = "", Nothing, Me.txtUserName.Text)
            Database.Password = IIf(Me.txtPassword.Text = "", Nothing, Me.txtPassword.Text)
            ' Query timeout read from the registry, 60 when no value is stored.
            Database.TimeOut = CInt(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "TimeOut", 60))
            Dim Window As fQueryWindow = New fQueryWindow(Database, Database.DSN)
            Window.MdiParent = Kernel.MainForm
            Window.Show()
            ' Closing here also raises the Closing handler, which saves the radio button states.
            Me.Close()
        End If
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
#End Region

#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Clearing Text drops any typed name, and selecting item 0 makes the first source the default.
    ''' When the list is Nothing or empty, Connect is disabled, so a typed name cannot be used then.
    ''' </summary>
    Private Sub cboDataSourceRefresh()
        Me.cboDataSource.Items.Clear()
        _DSNList = OdbcDB.GetDSNList(rbtnLocal.Checked, rbtnSystem.Checked)
        If (Not _DSNList Is Nothing) Then
            For I As Integer = 0 To _DSNList.Length - 1
                Me.cboDataSource.Items.Add(_DSNList(I))
            Next
        End If
        Me.cboDataSource.Text = ""
        If Me.cboDataSource.Items.Count <> 0 Then
            Me.cboDataSource.SelectedIndex = 0
            Me.cmdConnect.Enabled = True
        Else
            Me.cmdConnect.Enabled = False
        End If
    End Sub
#End Region

End Class
