Imports System.Collections.Generic
Imports System.Drawing.Printing

Namespace Printing

    ''' <summary>
    ''' A report of fixed-width text pages. Each page holds a header, a body and a footer section.
    ''' Print places the header from the top line, the body from Page.BodyStartLine and the footer
    ''' after Page.BodyEndLine, one line per font height.
    ''' </summary>
    Public Class SimpleTextReport

        ''' <summary>
        ''' The line numbers are shared by every page of every report.
        ''' </summary>
        Public Class Page
            Public Shared HeaderEndLine As Integer
            Public Shared BodyStartLine As Integer
            Public Shared BodyEndLine As Integer

            Friend Body, Header, Footer As PageSection

            Public Shared ReadOnly Property MaxBodyLines() As Integer
                Get
                    Return BodyEndLine - BodyStartLine
                End Get
            End Property

            Public Shared ReadOnly Property MaxHeaderLines() As Integer
                Get
                    Return HeaderEndLine
                End Get
            End Property
        End Class

        Public Class PageSection
            Friend Lines As New List(Of String)

            Public Sub AddLine(ByVal text As String)
                Lines.Add(text)
            End Sub

            Public ReadOnly Property Count() As Integer
                Get
                    Return Lines.Count
                End Get
            End Property
        End Class

        Private _OwnerForm As Form
        Private _Font As Font
        Private _Pages As New List(Of Page)
        Private _PrintIndex As Integer

        ''' <summary>
        ''' A reportFont of Nothing prints in an 8 point fixed-width font.
        ''' </summary>
        Public Sub New(ByVal ownerForm As Form, ByVal reportFont As Font)
            _OwnerForm = ownerForm
            _Font = reportFont
            If _Font Is Nothing Then _Font = New Font(FontFamily.GenericMonospace, 8)
        End Sub

        Public ReadOnly Property PageCount() As Integer
            Get
                Return _Pages.Count
            End Get
        End Property

        ''' <summary>
        ''' footer may be Nothing.
        ''' </summary>
        Public Sub AddPage(ByVal body As PageSection, ByVal header As PageSection, ByVal footer As PageSection)
            Dim NewPage As New Page
            NewPage.Body = body
            NewPage.Header = header
            NewPage.Footer = footer
            _Pages.Add(NewPage)
        End Sub

        ''' <summary>
        ''' The text of one page by line number, Nothing where no line is printed.
        ''' </summary>
        Public Function LayOutPage(ByVal index As Integer) As String()
            Dim Lines As New List(Of String)
            Dim Current As Page = _Pages(index)

            PlaceSection(Lines, Current.Header, 0)
            PlaceSection(Lines, Current.Body, Page.BodyStartLine)
            PlaceSection(Lines, Current.Footer, Page.BodyEndLine + 1)
            Return Lines.ToArray
        End Function

        Private Sub PlaceSection(ByVal lines As List(Of String), ByVal section As PageSection, ByVal startLine As Integer)
            Dim i As Integer
            If section Is Nothing Then Exit Sub
            For i = 0 To section.Count - 1
                While lines.Count <= startLine + i
                    lines.Add(Nothing)
                End While
                lines(startLine + i) = section.Lines(i)
            Next
        End Sub

        ''' <summary>
        ''' True shows a print preview owned by the owner form; False prints to the default printer.
        ''' </summary>
        Public Sub Print(ByVal preview As Boolean)
            Dim Document As New PrintDocument
            _PrintIndex = 0
            AddHandler Document.PrintPage, AddressOf PrintPage
            If preview Then
                Dim Dialog As New PrintPreviewDialog
                Dialog.Document = Document
                Dialog.ShowDialog(_OwnerForm)
            Else
                Document.Print()
            End If
        End Sub

        Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            Dim Lines() As String = LayOutPage(_PrintIndex)
            Dim LineHeight As Single = _Font.GetHeight(e.Graphics)
            Dim i As Integer

            For i = 0 To Lines.Length - 1
                If Lines(i) IsNot Nothing Then
                    e.Graphics.DrawString(Lines(i), _Font, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top + i * LineHeight)
                End If
            Next
            _PrintIndex += 1
            ' The preview prints the document again for each showing, so the index starts over.
            e.HasMorePages = _PrintIndex < _Pages.Count
            If Not e.HasMorePages Then _PrintIndex = 0
        End Sub

    End Class

End Namespace
