' Runs one query through an IDO data source on a background thread. The result is either kept in
' DataSet or written to a CSV, XML or Excel file at FilePath. Callers set QueryString, ExportTo
' and, for exports, FilePath before StartQuery, because the worker reads these fields as it runs.
' The worker reports Started, then DataReturned or ErrorFound, then Stopped. It uses StatusChanged
' when ExportTo is NoExport and ExportStatusChanged otherwise. Errors are read from the data
' source's LastException rather than caught, and event handlers run on the worker thread.
Imports System.Threading
Imports System.Windows.Forms
Imports WelmeRo.DatabaseAccess

Public Class DSOThread
    Enum DSOThreadStatus
        Started
        DataReturned
        ErrorFound
        Stopped
    End Enum
    Enum ExportDirection
        NoExport
        ExportCSV
        ExportXML
        ExportExcel
    End Enum

    ''' <summary>
    ''' Raised from the worker thread, or from the caller's thread by StopQuery, so a handler runs
    ''' on whichever thread raised it.
    ''' </summary>
    Public Event StatusChanged(ByVal status As DSOThreadStatus)
    Public Event ExportStatusChanged(ByVal direction As ExportDirection, ByVal status As DSOThreadStatus)

    Private _ConnectionName As String
    Private _DataDirection As ExportDirection
    ''' <summary>
    ''' Filled only by a NoExport query; an export leaves the previous result in place.
    ''' </summary>
    Private _DataSet As DOResult
    Private _DSOExecutionThread As Thread
    Private _DSO As IDO
    Private _QueryString As String
    Private _ExportData As Boolean
    Private _ExportFilePath As String

    Public Sub New(ByVal dso As IDO, ByVal connectionName As String)
        _ConnectionName = connectionName

        _DSO = dso
    End Sub

    Public Property ExportTo() As ExportDirection
        Get
            Return _DataDirection
        End Get
        Set(ByVal value As ExportDirection)
            _DataDirection = value
        End Set
    End Property

    Public ReadOnly Property IsAlive() As Boolean
        Get
            ' False before the first StartQuery, since no thread exists yet.
            If _DSOExecutionThread Is Nothing Then Return False

            Return _DSOExecutionThread.IsAlive
        End Get
    End Property

    Public Property FilePath() As String
        Get
            Return _ExportFilePath
        End Get
        Set(ByVal Value As String)
            _ExportFilePath = Value
        End Set
    End Property

    Public Property QueryString() As String
        Get
            Return _QueryString
        End Get
        Set(ByVal value As String)
            _QueryString = value
        End Set
    End Property

    Public ReadOnly Property ConnectionName() As String
        Get
            Return _ConnectionName
        End Get
    End Property

    Public ReadOnly Property DataSet() As DOResult
        Get
            Return _DataSet
        End Get
    End Property

    Public ReadOnly Property DSO() As IDO
        Get
            Return _DSO
        End Get
    End Property

    Public Sub StartQuery()
        _DSOExecutionThread = New Thread(New ThreadStart(AddressOf QueryThread))
        _DSOExecutionThread.Priority = ThreadPriority.Lowest
        _DSOExecutionThread.Name = "QuickQuery - ExecutionThread"
        ' Background, so an unfinished query does not keep the process running after the main form
        ' closes.
        _DSOExecutionThread.IsBackground = True
        _DSOExecutionThread.Start()
    End Sub

    Public Sub StopQuery()
        ' Any exception from Abort is ignored. Stopped is raised on StatusChanged even when no
        ' thread was running or the query was an export.
        If Not _DSOExecutionThread Is Nothing Then
            If _DSOExecutionThread.IsAlive Then
                Try
                    _DSOExecutionThread.Abort()
                Catch
                Finally
                End Try
            End If
        End If

        RaiseEvent StatusChanged(DSOThreadStatus.Stopped)
    End Sub


    Private Sub QueryThread()
        If _DataDirection = ExportDirection.NoExport Then
            RaiseEvent StatusChanged(DSOThreadStatus.Started)
        Else
            RaiseEvent ExportStatusChanged(_DataDirection, DSOThreadStatus.Started)
        End If

        Select Case _DataDirection
            Case ExportDirection.NoExport
                _DataSet = _DSO.GetData(Me.QueryString)
            Case ExportDirection.ExportCSV
                _DSO.GetDataToCsv(Me.QueryString, _ExportFilePath)
            Case ExportDirection.ExportXML
                _DSO.GetDataToXml(_QueryString, _ExportFilePath, True)
            Case ExportDirection.ExportExcel
                ExcelExportThreadStart()
        End Select

        ' Checked for every direction, including Excel, whose writer returns early on a failed
        ' query so the error is reported here. The message box is shown before ErrorFound is
        ' raised.
        If Not _DSO.LastException Is Nothing Then
            MessageBox.Show(_DSO.LastException.Message, "Query Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            If _DataDirection = ExportDirection.NoExport Then
                RaiseEvent StatusChanged(DSOThreadStatus.ErrorFound)
            Else
                RaiseEvent ExportStatusChanged(_DataDirection, DSOThreadStatus.ErrorFound)
            End If
        Else
            If _DataDirection = ExportDirection.NoExport Then
                RaiseEvent StatusChanged(DSOThreadStatus.DataReturned)
            Else
                RaiseEvent ExportStatusChanged(_DataDirection, DSOThreadStatus.DataReturned)
            End If
        End If

        ' Stopped follows either outcome, so a handler can treat it as the last event of a run.
        If _DataDirection = ExportDirection.NoExport Then
            RaiseEvent StatusChanged(DSOThreadStatus.Stopped)
        Else
            RaiseEvent ExportStatusChanged(_DataDirection, DSOThreadStatus.Stopped)
        End If
    End Sub

    ''' <summary>
    ''' Writes the query's result to FilePath as an Excel workbook: one sheet, the column names in
    ''' the first row, then the rows. A failed query is left in the data source's LastException and
    ''' writes nothing.
    ''' </summary>
    Private Sub ExcelExportThreadStart()
        Dim Result As DOResult = _DSO.GetData(_QueryString)
        If Not _DSO.LastException Is Nothing Then Exit Sub

        ' HSSFWorkbook produces the older binary .xls format.
        Dim Book As New NPOI.HSSF.UserModel.HSSFWorkbook
        Dim Sheet As NPOI.SS.UserModel.ISheet = Book.CreateSheet("Results")
        Dim Row As NPOI.SS.UserModel.IRow = Sheet.CreateRow(0)
        Dim Value As Object
        Dim i, j As Integer

        ' Row 0 holds the column names, and result row i goes to sheet row i + 1, so result row 0
        ' lands on sheet row 1.
        For j = 0 To Result.FieldCount - 1
            Row.CreateCell(j).SetCellValue(Result.FieldName(j))
        Next
        For i = 0 To Result.RowCount - 1
            Row = Sheet.CreateRow(i + 1)
            For j = 0 To Result.FieldCount - 1
                Value = Result.GetValue(i, j)
                ' Numbers stay numbers; a database null leaves the cell empty.
                If TypeOf Value Is Decimal OrElse TypeOf Value Is Double OrElse TypeOf Value Is Single OrElse TypeOf Value Is Integer OrElse TypeOf Value Is Long OrElse TypeOf Value Is Short Then
                    ' Widened to Double so the cell holds a number; any other non-null value, such
                    ' as a date, becomes text via CStr.
                    Row.CreateCell(j).SetCellValue(CDbl(Value))
                ElseIf Not Value Is DBNull.Value Then
                    Row.CreateCell(j).SetCellValue(CStr(Value))
                End If
            Next
        Next

        ' FileMode.Create overwrites any existing file. The workbook is built fully in memory
        ' before the file is opened.
        Using Output As New System.IO.FileStream(_ExportFilePath, System.IO.FileMode.Create)
            Book.Write(Output)
        End Using
    End Sub
End Class
