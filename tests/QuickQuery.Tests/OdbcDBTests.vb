''' <summary>
''' OdbcDB against the stubs/ SQLite data source.
''' </summary>
Public Class OdbcDBTests

    <Fact>
    Public Sub GetDataReturnsTheRows()
        Dim Source As OdbcDB = Sample.FreshSource()
        ' GetValue takes a zero-based row and then a column, so (1, 1) is the Name of the second
        ' row, the customer with Id 2.
        Dim Result As DOResult = Source.GetData("SELECT Id, Name FROM Customers WHERE Id <= 3 ORDER BY Id")
        ' Failures are recorded in LastException rather than thrown, so Nothing here shows that
        ' the query ran.
        Assert.Null(Source.LastException)
        Assert.Equal(3, Result.RowCount)
        Assert.Equal("Customer 2", Result.GetValue(1, 1))
    End Sub

    <Fact>
    Public Sub ExecuteCommitsTheWholeBatch()
        Dim Source As OdbcDB = Sample.FreshSource()
        ' Both statements run as one batch. True means it committed, taking Statuses from two rows
        ' to three and renaming code 2.
        Assert.True(Source.Execute(New String() {"INSERT INTO Statuses VALUES (3, 'Held')", "UPDATE Statuses SET [Desc] = 'Shut' WHERE Code = 2"}))
        Assert.Equal(3, Source.GetData("SELECT * FROM Statuses").RowCount)
        Assert.Equal("Shut", Source.GetData("SELECT [Desc] FROM Statuses WHERE Code = 2").GetValue(0, 0))
    End Sub

    <Fact>
    Public Sub ExecuteRollsBackTheBatchWhenOneStatementFails()
        Dim Source As OdbcDB = Sample.FreshSource()
        Assert.False(Source.Execute(New String() {"INSERT INTO Statuses VALUES (3, 'Held')", "INSERT INTO NoSuchTable VALUES (1)"}))
        ' The failing second statement also undoes the first insert, leaving the two starting
        ' rows.
        Assert.Equal(2, Source.GetData("SELECT * FROM Statuses").RowCount)
    End Sub

    <Fact>
    Public Sub ConnectionValidGivesFalseWithTheDriversMessage()
        Dim Source As OdbcDB = Sample.FreshSource()
        Assert.True(Source.ConnectionValid())
        Dim Missing As New OdbcDB("QuickQueryNoSuchDSN", "user", "pw")
        Assert.Equal("DSN=QuickQueryNoSuchDSN;UID=user;PWD=pw", Missing.ConnectionString)
        ' With the fourth argument True the string is FILEDSN= and the path alone, and the
        ' password set afterwards does not appear in it.
        Dim FileSource As New OdbcDB("/tmp/sample.dsn", Nothing, Nothing, True)
        FileSource.Password = "pw"
        Assert.Equal("FILEDSN=/tmp/sample.dsn", FileSource.ConnectionString)
        Assert.False(Missing.ConnectionValid())
        Assert.Contains("IM002", Missing.LastException.Message)
    End Sub

End Class
