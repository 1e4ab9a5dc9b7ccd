Imports WelmeRo.DatabaseAccess.BasicTables
Imports WelmeRo.DatabaseAccess.TableStructures
Imports WelmeRo.Tools

''' <summary>
''' DOResult, the DSN helpers and StaticCodeDesc through OdbcDB on the stubs/ data source, as a caller of the library uses them.
''' </summary>
Public Class DataAccessTests

    <Fact>
    Public Sub DOResultDescribesAndHoldsTheRows()
        ' The query returns Ids 1 and 2 in that order, so row index 0 is Customer 1 and row index
        ' 1 is Customer 2; every row index asserted below depends on the ORDER BY.
        Dim Result As DOResult = Sample.FreshSource().GetData("SELECT Id, Name, City FROM Customers WHERE Id <= 2 ORDER BY Id")
        Assert.Equal(2, Result.RowCount)
        Assert.Equal(3, Result.FieldCount)
        Assert.Equal("City", Result.FieldName(2))
        ' The default indexer on DOResult gives the .NET type of a field, not a value: field 1 is
        ' Name, so the expected type is String.
        Assert.Equal(GetType(String), Result(1))
        Assert.Equal(-1, Result.FieldSize(1))
        Assert.Equal("Customer 2", Result.GetValue(1, "Name"))
        ' GetValue takes a row index plus either a field name or a field index; Austin is the City
        ' of row 1, and City is field index 2.
        Assert.Equal("Austin", Result.GetValue(1, 2))
        Assert.Same(Result.DataSet.Tables(0), Result.Table)
        ' ToArray puts the field index first and the row index second, so GetLength(0) counts the
        ' three fields (upper bound 2) and GetValue(1, 0) is the Name of the first row.
        Dim Values As Array = Result.ToArray()
        Assert.Equal(2, Values.GetLength(0) - 1)
        Assert.Equal("Customer 1", Values.GetValue(1, 0))
        Assert.Equal("Austin", Values.GetValue(2, 1))
        ' A query with no rows makes ToArray return Nothing rather than an empty array.
        Assert.Null(Sample.FreshSource().GetData("SELECT Id FROM Customers WHERE Id = 0").ToArray())
    End Sub

    <Fact>
    Public Sub DsnHelpersWriteAndListDataSources()
        ' ODBCRegistryPath is shared on OdbcDB, so it is saved here and restored in Finally to
        ' keep other tests on their normal path.
        Dim Saved As String = OdbcDB.ODBCRegistryPath
        Dim TestPath As String = "Software\QuickQueryTests\ODBC.INI\"
        OdbcDB.ODBCRegistryPath = TestPath
        Try
            ' Windows always has the machine's list; the helpers add to it.
            Registry.SetMachineRegPath(TestPath & "ODBC Data Sources")
            ' CreateMSAccessDSN writes the database path as DBQ under the DSN's own key, plus an
            ' Engines\Jet subkey whose MaxBufferSize is 2048.
            Assert.True(OdbcDB.CreateMSAccessDSN("AccessTest", "/data/orders.mdb"))
            Assert.Equal("/data/orders.mdb", Registry.GetMachineRegValue(TestPath & "AccessTest", "DBQ", ""))
            Assert.Equal(2048, Registry.GetMachineRegValue(TestPath & "AccessTest\Engines\Jet", "MaxBufferSize", 0))
            Assert.True(OdbcDB.CreateSQLServerDSN("SqlTest", "dbhost", "Sales"))
            Assert.Equal("Sales", Registry.GetMachineRegValue(TestPath & "SqlTest", "Database", ""))
            Assert.Equal("Yes", Registry.GetMachineRegValue(TestPath & "SqlTest", "Trusted_Connection", ""))
            ' With no database argument no Database value is written, so the read falls back to
            ' its default "none".
            Assert.True(OdbcDB.CreateSQLServerDSN("SqlNoDatabase", "dbhost"))
            Assert.Equal("none", Registry.GetMachineRegValue(TestPath & "SqlNoDatabase", "Database", "none"))
            Registry.SetUserRegPath(TestPath & "ODBC Data Sources")
            ' One user-hive entry next to three machine-hive entries lets each flag of GetDSNList
            ' be told apart by its result.
            Registry.SetUserRegValue(TestPath & "ODBC Data Sources", "LocalTest", "SQLite3")

            Dim Machine() As String = OdbcDB.GetDSNList(False, True)
            ' The machine list is sorted before comparing because the order GetDSNList returns is
            ' not assumed.
            Assert.Equal(New String() {"AccessTest", "SqlNoDatabase", "SqlTest"}, Machine.OrderBy(Function(n) n).ToArray())
            Assert.Equal(New String() {"LocalTest"}, OdbcDB.GetDSNList(True, False))
            ' With both flags set, the user entries come first, followed by the machine entries in
            ' the order they came back alone.
            Assert.Equal(New String() {"LocalTest"}.Concat(Machine).ToArray(), OdbcDB.GetDSNList(True, True))
            ' Asking for neither hive gives Nothing, not an empty array.
            Assert.Null(OdbcDB.GetDSNList(False, False))
        Finally
            OdbcDB.ODBCRegistryPath = Saved
            ' The False argument skips the error for a missing tree, so cleanup also works when
            ' the test failed before writing anything.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\QuickQueryTests", False)
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("Software\QuickQueryTests", False)
        End Try
    End Sub

    <Fact>
    Public Sub StaticCodeDescKeepsNumericCodes()
        Dim Source As OdbcDB = Sample.FreshSource()
        ' True selects numeric codes; the Regions test passes False and works with text codes.
        Dim Statuses As New StaticCodeDesc(Source, "Statuses", True)
        Assert.Equal("Closed", Statuses.Items(1).Desc)
        Assert.Equal(2, Statuses.Count)
        ' IsDirty is False straight after loading, when the loaded codes and the table agree.
        Assert.False(Statuses.IsDirty())

        ' InsertCode appends, so after the two loaded codes at index 0 and 1 the new one sits at
        ' index 2.
        Statuses.InsertCode(New CodeDesc(3, "Held"))
        Assert.Equal("Held", Statuses.Items(2).Desc)
        ' UpdateCode has two forms: an old and new CodeDesc pair, or old code, new code and
        ' description, as on the line after next.
        Statuses.UpdateCode(New CodeDesc(3, "Held"), New CodeDesc(4, "On Hold"))
        Assert.Equal("On Hold", Statuses.GetDescription(4))
        Statuses.UpdateCode(4, 5, "Parked")
        Assert.Equal(5, CInt(Statuses.GetCode("Parked")))
        ' A description that is not in the list gives Nothing from GetCode.
        Assert.Null(Statuses.GetCode("Nothing like it"))
        ' GetArray puts descriptions in row 0 and codes in row 1, one column per item; column 2 is
        ' the item inserted above.
        Dim Values As Array = Statuses.GetArray()
        Assert.Equal("Parked", Values.GetValue(0, 2))
        Assert.Equal(5, CInt(Values.GetValue(1, 2)))

        ' A change made straight to the table, not through the object, makes IsDirty True.
        Source.Execute("UPDATE Statuses SET [Desc] = 'Shut' WHERE Code = 2")
        Assert.True(Statuses.IsDirty())

        ' Another user adds a row, or takes the last one away.
        Statuses.Refresh()
        ' Refresh first reloads the table so the earlier edit no longer counts; the new row alone
        ' then makes it dirty.
        Source.Execute("INSERT INTO Statuses VALUES (9, 'Late')")
        Assert.True(Statuses.IsDirty())
        Statuses.Refresh()
        ' After another Refresh, deleting that row is also seen, so a list that shrinks counts as
        ' a change.
        Source.Execute("DELETE FROM Statuses WHERE Code = 9")
        Assert.True(Statuses.IsDirty())
    End Sub

    <Fact>
    Public Sub StaticCodeDescKeepsTextCodesAndFillsAComboBox()
        ' False makes the codes text, so GetCode returns strings such as "D".
        Dim Regions As New StaticCodeDesc(Sample.FreshSource(), "Regions", False)
        ' The apostrophe checks that a description with a quote goes in and reads back unchanged.
        Regions.InsertCode(New CodeDesc("C", "East's"))
        Assert.Equal("East's", Regions.GetDescription("C"))
        Regions.UpdateCode("C", "D", "West")
        Assert.Equal("D", Regions.GetCode("West"))
        ' After the code is renamed from C to D, the old code has no description and gives
        ' Nothing.
        Assert.Null(Regions.GetDescription("C"))

        Dim Choices As New ComboBox
        ' PopulateComboBox fills the box with the descriptions and selects the first item.
        Regions.PopulateComboBox(Choices)
        Assert.Equal(New String() {"North", "South", "West"}, Choices.Items.Cast(Of String).ToArray())
        Assert.Equal(0, Choices.SelectedIndex)
        ' Edits made through the object keep it in step with the table, so it is still not dirty.
        Assert.False(Regions.IsDirty())
    End Sub

End Class
