Imports System.Diagnostics
Imports WelmeRo.Printing

''' <summary>
''' Print: a query's result laid out as fixed-width text pages and previewed.
''' </summary>
Public Class PrintTests

    <Fact>
    Public Sub SeventyRowsPrintOnTwoPagesWithTitleSqlAndColumnNames()
        ' The recursive query yields 70 rows, N from 1 to 70 and Label "Row N". The statement is
        ' longer than 84 characters, so it wraps onto a second SQL line.
        Dim Sql As String = "WITH RECURSIVE c(x) AS (SELECT 1 UNION ALL SELECT x + 1 FROM c WHERE x < 70) SELECT x AS N, 'Row ' || x AS Label FROM c"
        Dim Owner As New Form
        Dim Printer As New Printing.QueryResultPrinter(Owner, Sample.FreshSource())
        ' The preview is cancelled once it is shown, so Print returns without printing while the
        ' laid-out pages stay readable through LayOutPage.
        Dim Preview As New DialogAnswer("PrintPreviewDialog", DialogResult.Cancel)
        Printer.Print(Sql)
        Assert.True(Preview.WasShown())

        Assert.Equal(2, Printer.PageCount)
        Dim First() As String = Printer.LayOutPage(0)
        Dim Second() As String = Printer.LayOutPage(1)
        ' The title is on the left and the page number on the right, 45 spaces apart.
        Assert.Equal("Query Results" & New String(" "c, 45) & "Page 1", First(0))
        Assert.Equal("SQL:", First(2))
        Assert.Equal(Sql.Substring(0, 84), First(3))
        ' Each column is padded to its widest text plus one space. "Row 70" has six characters, so
        ' Label takes seven, and "70" makes N three wide.
        Assert.Equal("N  Label  ", First(6))
        Assert.Equal("1  Row 1  ", First(11))
        Assert.Equal("58 Row 58 ", First(68))
        ' The page has 69 lines, indexed 0 to 68, with nothing after the last row.
        Assert.Equal(69, First.Length)
        Assert.Equal("Query Results" & New String(" "c, 45) & "Page 2", Second(0))
        Assert.Equal("N  Label  ", Second(6))
        Assert.Equal("59 Row 59 ", Second(11))
        Assert.Equal("70 Row 70 ", Second(22))
        Owner.Dispose()
    End Sub

    <Fact>
    Public Sub AnExactlyFullPageOrNoRowsPrintOnePage()
        Dim Owner As New Form
        Dim Source As OdbcDB = Sample.FreshSource()
        Dim Printer As New Printing.QueryResultPrinter(Owner, Source)
        Dim Preview As New DialogAnswer("PrintPreviewDialog", DialogResult.Cancel)
        Printer.Print("WITH RECURSIVE c(x) AS (SELECT 1 UNION ALL SELECT x + 1 FROM c WHERE x < 58) SELECT x AS N FROM c")
        Assert.True(Preview.WasShown())
        Assert.Equal(1, Printer.PageCount)
        Assert.Equal("58 ", Printer.LayOutPage(0)(68))

        Printer = New Printing.QueryResultPrinter(Owner, Source)
        Preview = New DialogAnswer("PrintPreviewDialog", DialogResult.Cancel)
        Printer.Print("SELECT * FROM Customers WHERE Id < 0")
        Assert.True(Preview.WasShown())
        Assert.Equal(1, Printer.PageCount)
        Dim Page() As String = Printer.LayOutPage(0)
        Assert.Equal(6, Page.Length)
        Assert.Equal("Id Name City ", Page(5))
        Owner.Dispose()
    End Sub

    <Fact>
    Public Sub ReportPlacesHeaderBodyAndFooterOnTheirLines()
        ' The line positions are shared settings, so they are saved and put back in Finally. The
        ' assembly also runs its tests one at a time.
        Dim Saved() As Integer = {SimpleTextReport.Page.HeaderEndLine, SimpleTextReport.Page.BodyStartLine, SimpleTextReport.Page.BodyEndLine}
        SimpleTextReport.Page.HeaderEndLine = 2
        SimpleTextReport.Page.BodyStartLine = 4
        SimpleTextReport.Page.BodyEndLine = 6
        Try
            Assert.Equal(2, SimpleTextReport.Page.MaxBodyLines)
            Assert.Equal(2, SimpleTextReport.Page.MaxHeaderLines)
            Dim Report As New SimpleTextReport(Nothing, Nothing)
            Dim Header As New SimpleTextReport.PageSection
            Dim Body As New SimpleTextReport.PageSection
            Dim Footer As New SimpleTextReport.PageSection
            Header.AddLine("h1")
            Header.AddLine("h2")
            Body.AddLine("b1")
            Body.AddLine("b2")
            Footer.AddLine("f1")
            Report.AddPage(Body, Header, Footer)
            Report.AddPage(Body, Header, Nothing)
            Assert.Equal(New String() {"h1", "h2", Nothing, Nothing, "b1", "b2", Nothing, "f1"}, Report.LayOutPage(0))
            ' Without a footer, the page ends after the body's last line.
            Assert.Equal(New String() {"h1", "h2", Nothing, Nothing, "b1", "b2"}, Report.LayOutPage(1))
        Finally
            SimpleTextReport.Page.HeaderEndLine = Saved(0)
            SimpleTextReport.Page.BodyStartLine = Saved(1)
            SimpleTextReport.Page.BodyEndLine = Saved(2)
        End Try
    End Sub

    <Fact>
    Public Sub PrintWithoutPreviewGoesToTheDefaultPrinter()
        ' The default printer here is CUPS-PDF (.ci/run), which writes each job to ~/PDF.
        Dim Output As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        IO.Directory.CreateDirectory(Output)
        ' Files are counted before printing so that a PDF already in the folder is not mistaken
        ' for this job.
        Dim Before As Integer = IO.Directory.GetFiles(Output, "*.pdf").Length
        Dim Report As New SimpleTextReport(Nothing, Nothing)
        Dim Body As New SimpleTextReport.PageSection
        Body.AddLine("SELECT 1")
        Report.AddPage(Body, New SimpleTextReport.PageSection, Nothing)
        Report.Print(False)
        Dim Clock As Stopwatch = Stopwatch.StartNew
        ' The job lands in the folder some time after Print returns, so the folder is polled every
        ' 200 ms for up to 30 seconds for one more file.
        While IO.Directory.GetFiles(Output, "*.pdf").Length = Before AndAlso Clock.ElapsedMilliseconds < 30000
            Threading.Thread.Sleep(200)
        End While
        Assert.Equal(Before + 1, IO.Directory.GetFiles(Output, "*.pdf").Length)
    End Sub

End Class
