Imports System.Windows.Forms

Namespace Tools
    ''' <summary>
    ''' A collection of tools to simplify dealing with Clipboard access.
    ''' </summary>
    ''' <remarks>Useful for all things clipboard.</remarks>
    Public NotInheritable Class Clipboard
        ''' <summary>
        ''' Private constructor. The class holds only shared members.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Sets the clipboard data to a string value.
        ''' </summary>
        ''' <param name="data">String value to be used to fill the clipboard. Any leftover data in the clipboard is overwritten.</param>
        ''' <remarks></remarks>
        Public Shared Sub SetClipboardText(ByVal data As String)
            ' Clipboard calls need an STA thread and throw ThreadStateException otherwise. Without
            ' copy set to True, the text does not stay on the clipboard after this application
            ' exits.
            System.Windows.Forms.Clipboard.SetDataObject(data)
        End Sub

        ''' <summary>
        ''' Clears all data currently in the clipboard for use plain-text strings. Use carefully -- don't piss of the user by clearing something they want.
        ''' </summary>
        ''' <remarks>CLears all data currently in the clipboard for use plain-text strings. Use carefully -- don't piss of the user by clearing something they want.</remarks>
        Public Shared Sub ClearClipboard()
            Dim oData As IDataObject = System.Windows.Forms.Clipboard.GetDataObject
            ' An empty DataObject replaces everything on the clipboard, in every format, not only
            ' text.
            System.Windows.Forms.Clipboard.SetDataObject(New DataObject)
        End Sub

        ''' <summary>
        ''' Gets the current clipboard text (anything that was previously set as a text value via the SetClipboardText method).
        ''' </summary>
        ''' <returns>String value - the text within the clipboard.</returns>
        ''' <remarks></remarks>
        Public Shared Function GetClipboardText() As String
            Dim oData As IDataObject = System.Windows.Forms.Clipboard.GetDataObject
            ' Returns Nothing when the clipboard holds no text. Text placed by any program is
            ' returned, not only text set through SetClipboardText.
            ' Mono gives no data object at all for a cleared clipboard.
            If oData Is Nothing Then Return Nothing
            Return CStr(oData.GetData(DataFormats.Text))
        End Function

    End Class
End Namespace
