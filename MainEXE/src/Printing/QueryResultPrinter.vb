Namespace Printing
''' <summary>
''' Prints a query result as fixed-width text pages. Each page repeats the SQL text and the column
''' names in its header.
''' </summary>
Public Class QueryResultPrinter
    Inherits WelmeRo.Printing.SimpleTextReport

    Private _Result As WelmeRo.DatabaseAccess.DOResult
    Private _DSO As WelmeRo.DatabaseAccess.IDO

    Private _LocRM As New Resources.ResourceManager(GetType(QueryResultPrinter))
    Private _Widths() As Integer

    Public Sub New(ByVal OwnerForm As Form, ByVal DSO As WelmeRo.DatabaseAccess.IDO)
        MyBase.New(OwnerForm, Nothing)

        _DSO = DSO

        WelmeRo.Printing.SimpleTextReport.Page.HeaderEndLine = 10
        WelmeRo.Printing.SimpleTextReport.Page.BodyStartLine = 11
        WelmeRo.Printing.SimpleTextReport.Page.BodyEndLine = 68
    End Sub

    Public Overloads Sub Print(ByVal SQLString As String)
        Dim CurrentLine, PageCount, CurrentRow As Integer
        Dim MaxLines As Integer = WelmeRo.Printing.SimpleTextReport.Page.MaxBodyLines
        Dim NewBodyPage, NewHeaderPage As PageSection

        _Result = _DSO.GetData(SQLString)

        ' A Nothing result prints nothing and adds no page.
        If _Result Is Nothing Then Exit Sub
        SetColumnWidths()

        ' PageCount doubles as the loop flag. Setting it to -1 ends the loop once the current page
        ' has been added.
        While PageCount <> -1
            PageCount += 1

            NewHeaderPage = CreateHeader(PageCount, SQLString)
            NewBodyPage = New PageSection

            ' CurrentRow carries over, so each page resumes after the last row printed. A page
            ' holds MaxLines + 1 rows because CurrentLine runs from 0 to MaxLines; with MaxLines
            ' 57 the first page holds rows 0 to 57. Once CurrentRow has passed the last row the
            ' report ends: a page that is exactly full is then the last one, and a result with no
            ' rows gets one page with its header only.
            For CurrentRow = CurrentRow To _Result.RowCount - 1
                NewBodyPage.AddLine(CreateBodyLine(_Result, CurrentRow))

                If CurrentLine = MaxLines Then
                    CurrentRow += 1

                    CurrentLine = 0

                    Exit For
                Else
                    CurrentLine += 1
                End If
            Next
            If CurrentRow >= _Result.RowCount Then PageCount = -1
            MyBase.AddPage(NewBodyPage, NewHeaderPage, Nothing)
        End While

        ' All pages are built first; printing happens once at the end.
        MyBase.Print(True)
    End Sub

    Public Overloads Sub PrintSQL()

    End Sub

    Private Function CreateHeader(ByVal PageNumber As Integer, ByVal SQLString As String) As PageSection
        Dim NewPage As New PageSection
        Dim CurrentField, SQLIndex, CurrentSQLLine As Integer
        Dim SQLSubString As String = ""
        Dim HeaderFields As String = ""

        With NewPage
            .AddLine(_LocRM.GetString("1") & New String(" "c, 45) & _LocRM.GetString("6") & " " & PageNumber)
            .AddLine(New String("-"c, 85))
            .AddLine(_LocRM.GetString("2") & ":")

            ' The SQL text is wrapped at 84 characters per line. Wrapping stops once the header
            ' holds MaxHeaderLines - 1 lines, and the rest of the SQL is dropped.
            For SQLIndex = 0 To SQLString.Length - 1
                SQLSubString &= SQLString.Substring(SQLIndex, 1)

                CurrentSQLLine += 1

                If (CurrentSQLLine > 83) Or (SQLIndex = SQLString.Length - 1) Then
                    .AddLine(SQLSubString)
                    SQLSubString = ""
                    CurrentSQLLine = 0
                End If

                If .Count >= Page.MaxHeaderLines - 1 Then Exit For
            Next

            .AddLine(New String("-"c, 85))
        End With

        HeaderFields = ""
        For CurrentField = 0 To _Result.FieldCount - 1
            ' Each name is padded to its column's width plus one space, the same widths
            ' CreateBodyLine uses, so the columns line up.
            HeaderFields &= _Result.FieldName(CurrentField).PadRight(_Widths(CurrentField)) & " "
        Next
        NewPage.AddLine(HeaderFields)

        Return NewPage
    End Function

    Private Function CreateBodyLine(ByVal result As WelmeRo.DatabaseAccess.DOResult, ByVal CurrentRow As Integer) As String
        Dim CurrentField As Integer
        Dim NewLine As String


        ' DBNull prints as blanks. Field 0 is built here because the loop starts at field 1.
        NewLine = CStr(IIf(result.GetValue(CurrentRow, CurrentField) Is System.DBNull.Value, _
                    "", _
                    result.GetValue(CurrentRow, CurrentField))).PadRight(_Widths(CurrentField)) & " "
        For CurrentField = 1 To result.FieldCount - 1
            NewLine = NewLine & CStr(IIf(result.GetValue(CurrentRow, CurrentField) Is System.DBNull.Value, _
                                         "", _
                                         result.GetValue(CurrentRow, CurrentField))).PadRight(_Widths(CurrentField)) & " "
        Next

        Return NewLine
    End Function

    ''' <summary>
    ''' One width per column for the header and the body: the longest of the column's name, its
    ''' values and its FieldSize, which is -1 when no length is set.
    ''' </summary>
    Private Sub SetColumnWidths()
        Dim Field, Row As Integer
        ReDim _Widths(_Result.FieldCount - 1)
        For Field = 0 To _Result.FieldCount - 1
            _Widths(Field) = Math.Max(_Result.FieldSize(Field), _Result.FieldName(Field).Length)
            For Row = 0 To _Result.RowCount - 1
                _Widths(Field) = Math.Max(_Widths(Field), CStr(IIf(_Result.GetValue(Row, Field) Is System.DBNull.Value, "", _Result.GetValue(Row, Field))).Length)
            Next
        Next
    End Sub

End Class
End Namespace
