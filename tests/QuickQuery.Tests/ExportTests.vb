Imports System.IO
Imports NPOI.HSSF.UserModel

''' <summary>
''' Export and the data source's exports: fExportTo drives DSOThread as File > Export does, behind the registration
''' check; the data source writes XML and CSV, NPOI the .xls.
''' </summary>
Public Class ExportTests

    ''' <summary>
    ''' NULL AS Note adds a column holding only nulls, which each export must write as empty.
    ''' </summary>
    Private Const Query As String = "SELECT Id, NULL AS Note, Name FROM Customers WHERE Id <= 3 ORDER BY Id"

    Private Function ExportThrough(ByVal choose As Action(Of fExportTo), ByVal extension As String) As String
        Dim Source As OdbcDB = Sample.FreshSource()
        ' With CatchExceptions True the source keeps errors in LastException rather than throwing,
        ' so failures on the worker thread show in the check after the pump.
        Source.CatchExceptions = True
        Dim Thread As New DSOThread(Source, Sample.DSN)
        Thread.QueryString = Query
        Dim Target As String = Path.Combine(Path.GetTempPath(), "quickquery-" & Guid.NewGuid.ToString("N") & extension)
        ' fExportTo only sets the path and format on the thread and starts its query; the file is
        ' written by the thread.
        Dim Dialog As New fExportTo(Thread)
        Dialog.Show()
        choose(Dialog)
        ' The answer is created before cmdExport, whose click shows the save dialog.
        Dim SaveAs As New DialogAnswer("Save As", Target)
        Dialog.cmdExport.PerformClick()
        Assert.True(SaveAs.WasShown())
        ' The export runs on the thread, so messages are pumped until it ends before the file is
        ' read.
        Sample.PumpUntil(Function() Not Thread.IsAlive)
        Assert.Null(Source.LastException)
        Return Target
    End Function

    <Fact>
    Public Sub XmlExportWritesTheRowsAndTheSchema()
        Dim Target As String = ExportThrough(Sub(dialog) dialog.optXML.Checked = True, ".xml")
        Dim Written As New DataSet
        Written.ReadXml(Target)
        ' The XML export writes its schema inline with the rows.
        Assert.Contains("<xs:schema", File.ReadAllText(Target))
        Assert.Equal(3, Written.Tables(0).Rows.Count)
        Assert.Equal("Customer 3", Written.Tables(0).Rows(2)("Name"))
    End Sub

    <Fact>
    Public Sub CsvExportQuotesEachFieldAndLeavesNullsEmpty()
        Dim Target As String = ExportThrough(Sub(dialog) dialog.optCSV.Checked = True, ".csv")
        ' Every field is in double quotes, the null column is written as "", and no header row is
        ' written.
        Assert.Equal(New String() {"""1"","""",""Customer 1""", """2"","""",""Customer 2""", """3"","""",""Customer 3"""}, File.ReadAllLines(Target))
    End Sub

    <Fact>
    Public Sub ExcelExportWritesAWorkbookWithTheHeaderRow()
        Dim Target As String = ExportThrough(Sub(dialog) dialog.optExcel.Checked = True, ".xls")
        Using Input As New FileStream(Target, FileMode.Open)
            Dim Sheet = New HSSFWorkbook(Input).GetSheetAt(0)
            ' Three data rows with LastRowNum 3 means row 0 holds the field names.
            Assert.Equal(3, Sheet.LastRowNum)
            Assert.Equal("Id", Sheet.GetRow(0).GetCell(0).StringCellValue)
            Assert.Equal("Name", Sheet.GetRow(0).GetCell(2).StringCellValue)
            ' The Id column is written as numbers, not text.
            Assert.Equal(2.0, Sheet.GetRow(2).GetCell(0).NumericCellValue)
            ' A null value leaves no cell at all, so GetCell returns Nothing.
            Assert.Null(Sheet.GetRow(2).GetCell(1))
            Assert.Equal("Customer 2", Sheet.GetRow(2).GetCell(2).StringCellValue)
        End Using
    End Sub

    <Fact>
    Public Sub ExportsWriteTheirFilesWhenExceptionsAreNotCaught()
        Dim Source As OdbcDB = Sample.FreshSource()
        Dim Csv As String = Path.GetTempFileName()
        Dim Xml As String = Path.GetTempFileName()
        Assert.True(Source.GetDataToCsv("SELECT Id FROM Customers WHERE Id = 7", Csv))
        ' The last argument False leaves the schema out of the XML.
        Assert.True(Source.GetDataToXml("SELECT Id FROM Customers WHERE Id = 7", Xml, False))
        Assert.Equal("""7""", File.ReadAllText(Csv).Trim())
        Assert.DoesNotContain("<xs:schema", File.ReadAllText(Xml))
        Assert.Contains("<Id>7</Id>", File.ReadAllText(Xml))
        ' Without CatchExceptions, a failing query throws out of GetDataToCsv.
        Assert.ThrowsAny(Of Exception)(Function() Source.GetDataToCsv("SELECT * FROM NoSuchTable", Csv))
        ' A double quote inside a field is doubled.
        Assert.True(Source.GetDataToCsv("SELECT 'say ""hi""' AS Note, 2 AS Id", Csv))
        ' The numeric Id is quoted like any text field.
        Assert.Equal("""say """"hi"""""",""2""", File.ReadAllText(Csv).Trim())
    End Sub

    <Fact>
    Public Sub ExportIsRefusedWhenUnregistered()
        Using New AppRegistryScope
            Dim Window As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            Window.QueryText = "SELECT * FROM Customers"
            ' The refusal box has the product name as its title and is answered with OK.
            Dim Refusal As New DialogAnswer("Quick Query II", DialogResult.OK)
            Kernel.MainForm.mnuFile_Export.PerformClick()
            Assert.True(Refusal.WasShown())
            Assert.Equal("You must be registered to use this feature.", Refusal.Message)
            ' ExportTo is still NoExport, so the refusal comes before any export format is set on
            ' the thread.
            Assert.Equal(DSOThread.ExportDirection.NoExport, Window.DSOThread.ExportTo)
            Kernel.MainForm.Dispose()
        End Using
    End Sub

End Class
