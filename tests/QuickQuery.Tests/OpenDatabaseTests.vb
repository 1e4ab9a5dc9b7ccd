''' <summary>
''' fOpenDatabase, opened from the main window's toolbar, and the OLE DB data sources'
''' connection strings. The OLE DB providers can't be had under Mono.
''' </summary>
Public Class OpenDatabaseTests

    ''' <summary>
    ''' Each field is named "txt" plus a constructor parameter name, so the caller passes that name,
    ''' and the value is typed in before Open is clicked.
    ''' </summary>
    Private Sub Open(ByVal dialog As fOpenDatabase, ByVal field As String, ByVal value As String)
        dialog.GroupBox2.Controls("txt" & field).Text = value
        dialog.cmdOpen.PerformClick()
    End Sub

    <Fact>
    Public Sub OdbcOpensAQueryWindowInsideTheMainWindow()
        Using New AppRegistryScope
            Sample.FreshSource()
            Dim Window As fQueryWindow = Nothing
            ' The answer is set up before the click because the dialog is modal and the click does
            ' not return until it closes. The action fills the DSN, clicks Open, takes the one
            ' query window and then closes the dialog.
            Dim Answer As New DialogAnswer("Open Database", Sub(dialog)
                                                                Open(dialog, "dsn", Sample.DSN)
                                                                Window = Kernel.MainForm.MdiChildren.Single()
                                                                dialog.Close()
                                                            End Sub)
            Sample.OpenMainWindow()
            ' This is set after the main window exists but before the dialog opens, and the new
            ' source reports 30, so the timeout is read when a source is opened.
            WelmeRo.Tools.Registry.SetUserRegValue(Kernel.RegistryPath, "TimeOut", 30)
            ' The button is expected at index 14, the fifteenth place on the toolbar.
            Assert.Equal(14, Kernel.MainForm.tbMain.Buttons.IndexOf(Kernel.MainForm.tbMain_OpenDatabase))
            Sample.ClickButton(Kernel.MainForm.tbMain_OpenDatabase)
            Assert.True(Answer.WasShown())
            Assert.Same(Kernel.MainForm, Window.MdiParent)
            Assert.Equal(30, DirectCast(Window.DSOThread.DSO, OdbcDB).TimeOut)
            Window.QueryText = "SELECT * FROM Regions"
            Window.ExecuteCurrentQuery()
            ' The query runs on the source's worker thread. Messages are pumped until that thread
            ' ends and once more, so the row count posted back to the window is shown.
            Sample.PumpUntil(Function() Not Window.DSOThread.IsAlive)
            Application.DoEvents()
            Assert.Equal("2 Row(s) Returned", Window.lblRowCount.Text)
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub EachTypeGetsOneFieldPerConstructorParameter()
        Dim Dialog As New fOpenDatabase
        ' Labels are dropped and the controls are read again on each call, so the list follows
        ' whichever radio button was just checked.
        Dim Fields = Function() Dialog.GroupBox2.Controls.Cast(Of Control).Where(Function(c) Not TypeOf c Is Label).Select(Function(c) c.Name).ToArray()
        Dialog.Show()
        ' Names follow the constructor parameters in order. For example, SqlServerDB below takes
        ' "db1", "sa", "pw", "Sales" as serverAddress, userName, password and defaultDatabase.
        Assert.Equal(New String() {"txtdsn", "txtuserName", "txtpassword", "chkfiledsn"}, Fields())
        Dialog.rbtnMsAccess.Checked = True
        Assert.Equal(New String() {"txtfilePath", "txtuserName", "txtpassword"}, Fields())
        Dialog.rbtnFoxPro.Checked = True
        Assert.Equal(New String() {"txtfilePath"}, Fields())
        Dialog.rbtnSQLServer.Checked = True
        Assert.Equal(New String() {"txtserverAddress", "txtuserName", "txtpassword", "txtdefaultDatabase"}, Fields())
        Dialog.rbtnUserSpec.Checked = True
        Assert.Equal(New String() {"txtconnectionString"}, Fields())
        Dialog.Dispose()
    End Sub

    <Fact>
    Public Sub AnOleDbQueryEndsInTheQueryErrorBox()
        Using New AppRegistryScope
            Sample.OpenMainWindow()
            Dim Dialog As New fOpenDatabase
            Dialog.Show(Kernel.MainForm)
            Dialog.rbtnMsAccess.Checked = True
            Open(Dialog, "filePath", "/tmp/any.mdb")
            Dim Window As fQueryWindow = Kernel.MainForm.MdiChildren.Single()
            ' The window title keeps the "DSN - " prefix even for an Access file path.
            Assert.Equal("DSN - /tmp/any.mdb", Window.Text)
            Window.QueryText = "SELECT * FROM Customers"
            ' The answer is created before the run so it is already watching when the Query Error
            ' box appears. The failure also stays in LastException.
            Dim Box As New DialogAnswer("Query Error", DialogResult.OK)
            Window.ExecuteCurrentQuery()
            Sample.PumpUntil(Function() Not Window.DSOThread.IsAlive)
            Assert.True(Box.WasShown())
            Assert.NotNull(Window.DSOThread.DSO.LastException)
            Dialog.Dispose()
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub OleDbConnectionStringsLeaveOutBlankCredentials()
        Assert.Equal("Provider=sqloledb;Data Source=db1;Database=Sales;User Id=sa;Password=pw", New SqlServerDB("db1", "sa", "pw", "Sales").ConnectionString)
        ' A blank user name and a Nothing password are both dropped, leaving only the provider and
        ' the data source.
        Assert.Equal("Provider=sqloledb;Data Source=db1", New SqlServerDB("db1", " ", Nothing).ConnectionString)
        ' An empty password is left out as well. The Access keys are spelt "user id" and "PWD",
        ' unlike the SQL Server ones.
        Assert.Equal("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=a.mdb;user id=u", New MSAccessDB("a.mdb", "u", "").ConnectionString)
        Assert.Equal("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=a.mdb;PWD=pw", New MSAccessDB("a.mdb", Nothing, "pw").ConnectionString)
        Assert.Equal("Provider=vfpoledb;Data Source=/data", New FoxProDB("/data").ConnectionString)
        ' The text given is passed through unchanged.
        Assert.Equal("Provider=X;Data Source=Y", New GenericOleDB("Provider=X;Data Source=Y").ConnectionString)
    End Sub

End Class
