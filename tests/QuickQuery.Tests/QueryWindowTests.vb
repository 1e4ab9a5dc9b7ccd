''' <summary>
''' File > Open Data Source and the query window: run, stop and new window, on the stubs/ data source.
''' </summary>
Public Class QueryWindowTests

    ''' <summary>
    ''' Run Query on the main menu acts on the active query window. Pumping until the worker thread
    ''' ends, and once more after that, lets the labels take the results posted back.
    ''' </summary>
    Private Sub RunAndWait(ByVal window As fQueryWindow)
        Kernel.MainForm.mnuTools_RunQuery.PerformClick()
        Sample.PumpUntil(Function() Not window.DSOThread.IsAlive)
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ConnectOpensAQueryWindowAndKeepsTheCredentials()
        Using New AppRegistryScope
            Sample.FreshSource()
            Sample.OpenMainWindow()
            Dim Login As New fOpenDB
            Login.Show(Kernel.MainForm)
            ' Choosing Local fills the list from the user's ODBC data sources. FreshSource ran the
            ' setup script for the test DSN, so that DSN is expected among them.
            Login.rbtnLocal.PerformClick()
            Assert.Contains(Sample.DSN, Login.cboDataSource.Items.Cast(Of String))
            Login.cboDataSource.SelectedItem = Sample.DSN
            Login.txtUserName.Text = "alice"
            Login.txtPassword.Text = "secret"
            Login.cmdConnect.PerformClick()

            Dim Window As fQueryWindow = Kernel.MainForm.MdiChildren.Single()
            Assert.Equal("DSN - " & Sample.DSN, Window.Text)
            ' The user name and password typed into the form go into the connection string as UID
            ' and PWD.
            Assert.Equal("DSN=" & Sample.DSN & ";UID=alice;PWD=secret", DirectCast(Window.DSOThread.DSO, OdbcDB).ConnectionString)
            ' With the settings key emptied, the timeout is 60, unlike the 30 read from the key
            ' when one is stored.
            Assert.Equal(60, DirectCast(Window.DSOThread.DSO, OdbcDB).TimeOut)

            ' The Local choice is remembered for the next time.
            Dim Again As New fOpenDB
            Again.Show(Kernel.MainForm)
            Assert.True(Again.rbtnLocal.Checked)
            Again.Dispose()
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub FailedConnectionShowsTheDriversMessage()
        Using New AppRegistryScope
            ' A made-up name is added to the user's ODBC data source list so the combo box offers
            ' it. Finally removes it, because the settings scope only restores the application's
            ' own key.
            Dim ListPath As String = OdbcDB.ODBCRegistryPath & "ODBC Data Sources"
            WelmeRo.Tools.Registry.SetUserRegPath(ListPath)
            WelmeRo.Tools.Registry.SetUserRegValue(ListPath, "QuickQueryNoSuchDSN", "SQLite3")
            Try
                Sample.OpenMainWindow()
                Dim Login As New fOpenDB
                Login.Show(Kernel.MainForm)
                Login.rbtnLocal.PerformClick()
                Login.cboDataSource.SelectedItem = "QuickQueryNoSuchDSN"
                Dim Box As New DialogAnswer("Quick Query II", DialogResult.OK)
                Login.cmdConnect.PerformClick()
                Assert.True(Box.WasShown())
                ' The message opens with "Could Not Connect." and carries the driver's IM002 text,
                ' and no query window is opened.
                Assert.StartsWith("Could Not Connect.", Box.Message)
                Assert.Contains("IM002", Box.Message)
                Assert.Empty(Kernel.MainForm.MdiChildren)

                ' A name typed into the box, not one of the list's.
                Login.cboDataSource.SelectedIndex = -1
                ' The selection is cleared first so that Connect takes the text typed into the
                ' box.
                Login.cboDataSource.Text = "QuickQueryTypedDSN"
                Box = New DialogAnswer("Quick Query II", DialogResult.OK)
                Login.cmdConnect.PerformClick()
                Assert.True(Box.WasShown())
                Assert.Contains("IM002", Box.Message)
                Login.Dispose()
                Kernel.MainForm.Dispose()
            Finally
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ListPath, True).DeleteValue("QuickQueryNoSuchDSN")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ConnectIsDisabledWhenNoDataSourceIsListed()
        Dim Saved As String = OdbcDB.ODBCRegistryPath
        ' The ODBC path is shared, so it is pointed at a key with no data sources and restored in
        ' Finally for the other tests.
        OdbcDB.ODBCRegistryPath = "Software\QuickQueryTests\Nothing\"
        Try
            Using New AppRegistryScope
                Dim Login As New fOpenDB
                Login.Show()
                ' With nothing in the list, Connect stays disabled.
                Assert.False(Login.cmdConnect.Enabled)
                Login.Dispose()
            End Using
        Finally
            OdbcDB.ODBCRegistryPath = Saved
        End Try
    End Sub

    <Fact>
    Public Sub RunQueryFillsTheGridWithTheFirstTenRowsWhenUnregistered()
        Using New AppRegistryScope
            Dim Window As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            Window.QueryText = "SELECT * FROM Customers"
            RunAndWait(Window)
            ' The label counts all 25 rows of Customers, while only the first 10 reach the grid.
            Assert.Equal("25 Row(s) Returned", Window.lblRowCount.Text)
            Assert.Equal(10, DirectCast(Window.dgvResults.DataSource, DataTable).Rows.Count)
            ' Tab index 1, the one holding the grid, is brought forward, and the status goes to
            ' Stopped once the run ends.
            Assert.Equal(1, Window.tabMain.SelectedIndex)
            Assert.Equal("Stopped", Window.lblStatus.Text)
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ASelectionRunsAlone()
        Using New AppRegistryScope
            Dim Window As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            Window.QueryText = "SELECT * FROM Customers WHERE Id < 3 and this is not SQL"
            ' The first 36 characters are exactly "SELECT * FROM Customers WHERE Id < 3". So only
            ' the selection runs, the trailing text is ignored, and Ids 1 and 2 come back.
            Window.txtQuery.Select(0, 36)
            RunAndWait(Window)
            Assert.Equal("2 Row(s) Returned", Window.lblRowCount.Text)
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub EmptyQueryIsRefused()
        Using New AppRegistryScope
            Dim Window As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            Dim Box As New DialogAnswer("Quick Query II", DialogResult.OK)
            Window.ExecuteCurrentQuery()
            Assert.True(Box.WasShown())
            ' The empty query is refused before any worker thread starts.
            Assert.Equal("You cannot run a empty query.", Box.Message)
            Assert.False(Window.DSOThread.IsAlive)
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub FailingQueryShowsQueryErrorAndGoesBackToReady()
        Using New AppRegistryScope
            Dim Window As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            Window.QueryText = "SELECT * FROM NoSuchTable"
            Dim StatusOnError As String = Nothing
            ' This records the status label at the moment ErrorFound is raised, to show that the
            ' window reads Ready again by then.
            AddHandler Window.DSOThread.StatusChanged, Sub(status) If status = DSOThread.DSOThreadStatus.ErrorFound Then StatusOnError = Window.lblStatus.Text
            Dim Box As New DialogAnswer("Query Error", DialogResult.OK)
            RunAndWait(Window)
            Assert.True(Box.WasShown())
            Assert.Contains("no such table: NoSuchTable", Box.Message)
            Assert.Equal("Ready", StatusOnError)
            Assert.Equal("0 Row(s) Returned", Window.lblRowCount.Text)
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub StopQueryStopsARunningQuery()
        Using New AppRegistryScope
            Dim Window As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            ' Counting to 30 million keeps the query busy long enough to stop it midway.
            Window.QueryText = "WITH RECURSIVE c(x) AS (SELECT 1 UNION ALL SELECT x + 1 FROM c WHERE x < 30000000) SELECT count(*) FROM c"
            Kernel.MainForm.mnuTools_RunQuery.PerformClick()
            ' Waiting for this status makes sure the worker is inside the query before Stop is
            ' clicked.
            Sample.PumpUntil(Function() Window.lblStatus.Text = "Retrieving Data...")
            Kernel.MainForm.mnuTools_StopQuery.PerformClick()
            ' Stop sets the label at once. After the worker ends, the label still says Stopped and
            ' no rows are counted, so the ending thread does not overwrite it.
            Assert.Equal("Stopped", Window.lblStatus.Text)
            Sample.PumpUntil(Function() Not Window.DSOThread.IsAlive)
            Application.DoEvents()
            Assert.Equal("Stopped", Window.lblStatus.Text)
            Assert.Equal("0 Row(s) Returned", Window.lblRowCount.Text)
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub NewWindowOpensASiblingOnTheSameSource()
        Using New AppRegistryScope
            Dim Window As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            Window.QueryText = "SELECT Name FROM Customers"
            Kernel.MainForm.mnuFile_NewWin.PerformClick()
            Assert.Equal(2, Kernel.MainForm.MdiChildren.Length)
            Dim Sibling As fQueryWindow = Kernel.MainForm.MdiChildren.Cast(Of fQueryWindow).Single(Function(w) w IsNot Window)
            ' The new window shares the same data source object, takes over the query text and
            ' gets the same title.
            Assert.Same(Window.DSOThread.DSO, Sibling.DSOThread.DSO)
            Assert.Equal("SELECT Name FROM Customers", Sibling.QueryText)
            Assert.Equal("DSN - " & Sample.DSN, Sibling.Text)
            Kernel.MainForm.Dispose()
        End Using
    End Sub

End Class
